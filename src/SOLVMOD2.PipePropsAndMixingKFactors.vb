Option Strict Off
Option Explicit On

Imports Arrow.PhysicalProperties_Mod
Imports Arrow.Units_Mod
Imports Arrow.Fluid_Mod
Imports Arrow.Chempak_Mods
Imports Arrow.COMMON_MOD
Imports Arrow.Cavitation_Mod
Imports Arrow.Engine_Mod
Imports Arrow.ASME97Steam_Mod
Imports Arrow.AflowBestGuess_Mod
Imports Arrow.MaximumFlowFinder_Mod
Imports Arrow.FlowVectorPlot_Mod
Imports Arrow.SystemTransientLOCA_Mod
Imports Arrow.GlobalDeclarations

Partial Module SOLVMOD2

#Region "Public Functions BugUp"

	''' <summary>
	''' Depth-first search from LegIndex for a leg whose far junction can set a reference pressure.
	''' Every leg that succeeds on the way back is moved from the outflow group to the inflow group.
	''' </summary>
	Private Function FindRefPressureAndSetFlowGroup(ByRef LegDone() As Integer, ByRef LegIndex As Integer, ByRef StartJctIndex As Integer) As Boolean
		If EXE_Mode Then On Error Resume Next

		' LegDone marks visited legs. A leg stays marked even when its search fails, so each leg
		' is tried at most once per LegDone array, which keeps loops from recursing forever.
		If LegDone(LegIndex) <> 0 Then Return False

		LegDone(LegIndex) = -1

		Dim JctIndex As Integer = SolverLegObj(LegIndex).FirstJctIndex
		' Walk to the leg's far end: whichever end is not the junction we arrived from.
		If JctIndex = StartJctIndex Then JctIndex = SolverLegObj(LegIndex).LastJctIndex

		If JctIndex = 0 Then Return False ' don't try to come in a closed leg, part of the loop


		' Success at the first junction found: the leg touching it becomes the reference.
		If JctCanSetLegPressure(LegIndex, JctIndex) Then
			If SolverLegObj(LegIndex).FlowGroup = SolverLegObject.leggroupEnum.leggroupOutflow Then SolverLegObj(LegIndex).FlowGroup = SolverLegObject.leggroupEnum.leggroupInflow ' change group so reference pressure can be for any leg touching the flow since we are in a difficult loop
			Return True
		End If

		Dim JctType As Integer = JctObj(JctIndex).JctType
		Dim NextLegIndex As Integer
		Dim NotValidRefAtAnyLeg As Boolean = False

		' The search stops at these junctions: non-PDCV check valves, flow-pump valves, exits and
		' full-lift relief valves. None can carry a reference through to the legs beyond.
		If JctType = JunctionRule.JunctionType.jTypeCheckValve And Not JctIsPDCV(JctIndex) Then
			NotValidRefAtAnyLeg = True
		ElseIf JctType = JunctionRule.JunctionType.jTypeValve And JctIsFlowPump(JctIndex) Then
			NotValidRefAtAnyLeg = True
		ElseIf Is_Exit_Type(JctIndex) Then
			NotValidRefAtAnyLeg = True
		ElseIf JctType = JunctionRule.JunctionType.jTypeReliefValve Then
			If JctObj(JctIndex).JReliefValve.ValveType = ReliefValveObj.ReliefValveEnum.ReliefValve_FullLift Then
				NotValidRefAtAnyLeg = True
			End If
		End If
		If NotValidRefAtAnyLeg Then Return False

		Dim LegOK As Boolean
		For i As Integer = 1 To JctObj(JctIndex).NumLegsAtJct
			NextLegIndex = JctObj(JctIndex).LegsAtJct(i)
			' Closed legs and the leg just walked are skipped. The first successful branch ends
			' the search, so the order in LegsAtJct decides which path is used.
			If (NextLegIndex <> LegIndex) And (SolverLegObj(NextLegIndex).LegType <> SolverLegObject.legtypeEnum.legtypeClosed) Then
				LegOK = FindRefPressureAndSetFlowGroup(LegDone, NextLegIndex, JctIndex)
				If LegOK Then
					' Also move this leg into the inflow group, so the reference can sit anywhere
					' along the successful path.
					If SolverLegObj(LegIndex).FlowGroup = SolverLegObject.leggroupEnum.leggroupOutflow Then SolverLegObj(LegIndex).FlowGroup = SolverLegObject.leggroupEnum.leggroupInflow ' change group so reference pressure can be here
					Return True
				End If
			End If
		Next

		Return False

	End Function '(FindRefPressureAndSetFlowGroup)

	''' <summary>
	''' return the area ("sonic" area) of the upstream branch following a boundary, used to output the area of a source or sink (rupture disk, relief valve, pressure source, etc)
	''' </summary>
	''' <param name="JctIndex"></param>
	''' <param name="Flow1">IF less than -1e29, ignore this value, otherwise, use it (value was passed from the calling routine before the flow values were combined in junctions (relief ValveObj, spray)</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function FindSonicAreaForOutput(ByRef JctIndex As Integer, Optional ByRef Flow1 As Single = -1.0E+30!) As Single
		Dim UpPipeIndex As Integer = 0
		Dim DownPipeIndex As Integer = 0
		Dim UpPipeEnd As Integer
		Dim DownPipeEnd As Integer
		Dim TestPipeIndex As Integer = 0
		Dim TestPipeEnd As Integer
		Dim GetNextUp As Boolean
		JctObj(JctIndex).GetUpDownPipesBasedOnFlow(UpPipeIndex, UpPipeEnd, DownPipeIndex, DownPipeEnd)
		Dim Flow As Double
		Dim VFlow1 As Single = 0.0F
		Dim Gamma As Double
		Dim Z As Double
		Dim R As Double
		Dim i As Integer
		If UpPipeIndex = 0 Then
			FindSonicAreaForOutput = GetSpecialOutputFlags(SolverErrorEnum.UpstreamBranchError, False)
			Exit Function
		End If
		With PipeObj(UpPipeIndex)
			Gamma = .OutputGamma(UpPipeEnd)
			Z = .OutputZ(UpPipeEnd)
			R = .OutputRg(UpPipeEnd)
			If .OutputPressureStag(UpPipeEnd) <= 0.0R Then
				FindSonicAreaForOutput = GetSpecialOutputFlags(SolverErrorEnum.UpstreamBranchError, False)
				Exit Function
			End If

			' Values below -1e29 mean the caller supplied no flow. Because Flow1 is ByRef, the
			' flow picked here is written back to the caller's variable.
			If Flow1 < -1.0E+29 Then
				If JctObj(JctIndex).JctType = JunctionRule.JunctionType.jTypeReliefValve Then
					' Simple relief valves and two-pipe sprays report their own discharge flow,
					' which can differ from the upstream pipe flow.
					If JctObj(JctIndex).JReliefValve.ValveType = ReliefValveObj.ReliefValveEnum.ReliefValve_Simple Then
						Flow1 = Math.Abs(JctObj(JctIndex).JReliefValve.MDotSpray)
					Else
						Flow1 = Math.Abs(.OutputFlowPipe)
					End If
				ElseIf JctObj(JctIndex).JctType = JunctionRule.JunctionType.jTypeSpray Then
					If JctObj(JctIndex).NumberOfPipes = 2 Then
						Flow1 = Math.Abs(JctObj(JctIndex).JSpray.FlowOut)
					Else
						Flow1 = Math.Abs(.OutputFlowPipe)
					End If
				Else
					Flow1 = Math.Abs(.OutputFlowPipe)
				End If
			End If
			' Flow times sqrt(T0) / P0 is the area-specific flow parameter. Dividing by its value
			' at Mach 1 (MachFunction(1, ...)) gives the sonic (choked) area that would pass this
			' flow at the upstream stagnation state.
			VFlow1 = CSng((Flow1 * Math.Sqrt(.OutputTemperatureStag(UpPipeEnd)) / .OutputPressureStag(UpPipeEnd)) / MachFunction(1.0R, Gamma, Z, R))
		End With
		Select Case JctObj(JctIndex).JctType
			Case 1, 2
				' An area is reported only for a single-pipe boundary with no net junction flow.
				' Otherwise the error flag value is returned.
				If JctObj(JctIndex).NumberOfPipes >= 2 Or Math.Abs(JctObj(JctIndex).FlowJct) > 1.0E-08 Then
					FindSonicAreaForOutput = GetSpecialOutputFlags(SolverErrorEnum.UpstreamBranchError, False)
				Else
					FindSonicAreaForOutput = VFlow1
				End If
			Case JunctionRule.JunctionType.jTypeSpray
				' For a sprayer with sparger holes the area is per hole. For example, 0.5 split
				' over 10 holes gives 0.05.
				If JctObj(JctIndex).JSpray.SprayType = SprayObject.SpraySprinklerTypeEnum.Sprayer And JctObj(JctIndex).JSpray.SpargerHoles > 0 Then
					FindSonicAreaForOutput = VFlow1 / JctObj(JctIndex).JSpray.SpargerHoles
				Else
					FindSonicAreaForOutput = VFlow1
				End If
			Case JunctionRule.JunctionType.jTypeNodeFill
				' Node-fill junctions never report a sonic area.
				FindSonicAreaForOutput = GetSpecialOutputFlags(SolverErrorEnum.UpstreamBranchError, False)
			Case Else
				FindSonicAreaForOutput = VFlow1
		End Select
	End Function

	Private Function fL_D_Adiabatic(ByRef M As Double, ByRef GAMMA As Double) As Double
		'##########################################################################
		'### COMPUTES LOG TERM OF DARCY FRICTION FACTOR, MULTIPLIED BY DIAMETER ###
		'### FOR ADIABATIC FLOW (Fanno line friction factor * diameter    
		If M = 0.0# Or GAMMA = 0.0R Then fL_D_Adiabatic = 0.0R : Exit Function
		Dim MSQ As Double = (M ^ 2)
		fL_D_Adiabatic = (1.0R - MSQ) / (GAMMA * MSQ) + (GAMMA + 1.0R) / (2.0R * GAMMA) * Math.Log((GAMMA + 1.0R) * MSQ / (2.0R * (1.0R + MSQ * (GAMMA - 1.0R) / 2.0R)))
	End Function

	Private Function fL_D_Adiabatic_dMSQ(ByRef M As Double, ByRef GAMMA As Double) As Double
		'#############################################################################
		'### COMPUTES d(4*f*L_D)/d(M^2), WHERE 4*f*L_D IS IN LOG TERM OF DARCY      ###
		'### FOR ADIABATIC FLOW (Fanno line friction factor * diameter)                  ###
		If M = 0.0# Or GAMMA = 0.0R Then fL_D_Adiabatic_dMSQ = 0.0R : Exit Function
		Dim MSQ As Double = (M ^ 2)
		Dim Term0 As Double = (GAMMA + 1.0R) / (2.0R * GAMMA)
		Dim Term1 As Double = (GAMMA - 1) / 2.0R
		' Derivative of the Fanno relation with respect to M^2, term by term. It must stay
		' consistent with fL_D_Adiabatic.
		fL_D_Adiabatic_dMSQ = -1.0R / (GAMMA * MSQ ^ 2) + Term0 / MSQ - Term0 * Term1 * (1.0R / (1.0R + Term1 * MSQ))
	End Function

	Private Function fL_D_Isothermal(ByRef M As Double, ByRef GAMMA As Double) As Double
		'#########################################################################
		'### COMPUTES LOG TERM OF DARCY FRICTION FACTOR, MULTIPLIED BY DIAMETER ###
		'### FOR ISOTHERMAL FLOW (Schapp line friction factor * diameter 
		If M = 0.0# Or GAMMA = 0.0R Then fL_D_Isothermal = 0.0R : Exit Function
		Dim MSQ As Double = (M ^ 2)
		' Isothermal relation. It is zero where GAMMA*M^2 = 1, for example M = 0.845 when GAMMA =
		' 1.4. That choke point is below Mach 1.
		fL_D_Isothermal = (1.0R - GAMMA * MSQ) / (GAMMA * MSQ) + Math.Log(GAMMA * MSQ)
	End Function

	Private Function fL_D_Isothermal_dMSQ(ByRef M As Double, ByRef GAMMA As Double) As Double
		'#############################################################################
		'### COMPUTES d(4*f*L_D)/d(M^2), WHERE 4*f*L_D IS IN LOG TERM OF DARCY      ###
		'### FOR ISOTHERMAL FLOW (Schapp line friction factor * diameter 
		If M = 0.0# Or GAMMA = 0.0R Then fL_D_Isothermal_dMSQ = 0.0R : Exit Function
		Dim MSQ As Double = (M ^ 2)
		Dim Term0 As Double = (GAMMA + 1.0R) / (2.0R * GAMMA)
		Dim Term1 As Double = (GAMMA - 1) / 2.0R
		' Derivative of fL_D_Isothermal with respect to M^2: -1/(GAMMA*MSQ^2) from the first term,
		' and 1/MSQ from the log.
		fL_D_Isothermal_dMSQ = -1.0R / (GAMMA * MSQ ^ 2) + 1.0R / MSQ
	End Function

	Private Function GetPipeSolution(ByRef PipeIndex As Integer, ByVal ParameterType As Integer, ByRef EndPoint As Integer, ByVal TargetUnits As String) As Single

		Dim JctIndex As Integer = PipeObj(PipeIndex).JctIndexAtPipeEnd(EndPoint)
		Select Case ParameterType
			Case SolverParameterEnum.SolverParameter_Velocity
				GetPipeSolution = VelocityInPipe(PipeIndex, 0) * Convert_From_FPS(TargetUnits)
			Case SolverParameterEnum.SolverParameter_Pressure
				Dim PipeEndPoint As Integer
				' EndPoint 1 selects the first-end extreme. Any other value selects the outlet
				' end.
				If EndPoint = 1 Then PipeEndPoint = PipeEndEnum.pipeEndPmin Else PipeEndPoint = PipeEndEnum.pipeEndPout
				GetPipeSolution = ConvertPressure(MaxMinPipePress(PipeIndex, PipeEndPoint, False, False, False), "", TargetUnits, -1)
			Case SolverParameterEnum.SolverParameter_MassFlow
				Dim PipeEndPoint As Integer
				If EndPoint = 1 Then PipeEndPoint = PipeEndEnum.pipeEndPmin Else PipeEndPoint = PipeEndEnum.pipeEndPout
				GetPipeSolution = ConvertPressure(MaxMinPipePress(PipeIndex, PipeEndPoint, False, False, False), "", TargetUnits, -1)
			Case SolverParameterEnum.SolverParameter_Temperature
				GetPipeSolution = ConvertTemperature(CSng(PipeObj(PipeIndex).OutputTemperatureStag(EndPoint)), "", TargetUnits)
		End Select
	End Function

	''' <summary>
	''' call various property routines to get the properties based on state and component
	''' NOTE:  thus ALL PROPERTY CALLS CAN BE TALLIED IN THIS ROUTINE!
	''' </summary>
	''' <param name="Pipe">Pipe component index</param>
	''' <param name="T">Temperature (deg R)</param>
	''' <param name="p">Pressure (psia)</param>
	''' <param name="cp1">Cp</param>
	''' <param name="GAMMA">Ratio of specific heats</param>
	''' <param name="ZValue">COmpressibility factor</param>
	''' <param name="ASonic">Speed of sound</param>
	''' <param name="ExtendedProps">optional parameter.  If true, return dynamic viscosity, Thermal conductivity</param>
	''' <param name="mdot">optional parameter, if present (>0), Reynolds Number is calculated and returned</param>
	''' <param name="Mu1">optional parameter, dynamic viscosity in Lbm/ft-sec</param>
	''' <param name="kt1">optional parameter, Thermal conductivity in lbf/sec-R</param>
	''' <param name="ReNum">optional parameter, if mdot > 0 and Re > 0 then Reynolds Number</param>
	''' <param name="TMeanSupplied">if true, then the supplied Temperature is already the "correct" Mean Temperature and no iteration is required for EES calculations for Reynold's Number</param>
	''' <remarks>future - make sure at low Temp conditions, a reasonable answer is always returned.  pipes in some models would have answer in 460F sometimes (chempak property driver puts 0 for no solution) but 
	''' CSL property didn't want to solve down there.  Thus, need to test this again IF Chempak get bad answers or if csl models are fixed.</remarks>
	Friend Sub GetProps_Cp_Gamma_Z_ASonic(ByVal Pipe As Integer, ByVal T As Double, ByVal p As Double, ByRef CP1 As Single, ByRef GAMMA As Double, ByRef ZValue As Double, _
ByRef ASonic As Double, Optional ByRef ExtendedProps As Boolean = False, Optional ByRef mdot As Double = 0, Optional ByRef Mu1 As Double = 0.0R, _
Optional ByRef kt1 As Double = 0.0R, Optional ByRef ReNum As Single = 0.0!, Optional ByRef TMeanSupplied As Boolean = False, Optional ByRef GetUncorrectedGamma As Boolean = False)

		Dim vals(6) As Double

		' Temperature and pressure are limited before any database call. They are ByVal, so the
		' caller's values are not changed.
		T = TemperatureLimit(T)
		p = PressureLimit(p)


		Dim Gamma2 As Double
		Dim Cp2 As Double
		Dim Rg3 As Double
		Dim Rho2 As Double
		If Pipe > 0 Then
			Rg3 = PipeObj(Pipe).OutputRg(1)
		Else
			' When Pipe <= 0, the gas constant of pipe 1 is used.
			Rg3 = PipeObj(1).OutputRg(1)
		End If
		If ComponentData.SystemData.DatabaseSource = DatabaseSourceEnum.dbsourceARROW Then
			cp1 = CSng(CP_Arrow(Pipe, T, p))
			ZValue = Z(CShort(Pipe), p, T, ZValue)
			GAMMA = GammaInPipe(Pipe, T, p, cp1, GetUncorrectedGamma)
			ASonic = a_sonic(Pipe, T, p, ZValue, GAMMA, Rg3)
			If ExtendedProps Then
				Mu1 = mu(Pipe, T, p)
				kt1 = kt(Pipe, T, p)
				Rho2 = rho(Pipe, p, T, Rg3, ZValue)
				ReNum = Re_Arrow(Pipe, mdot, T, p, TMeanSupplied, True, Rho2, GAMMA, ASonic, Mu1)
			End If
		ElseIf ComponentData.SystemData.DatabaseSource = DatabaseSourceEnum.dbSourceAFT Then
			' Mixture concentrations for this pipe must be set before any Chempak property call
			' below.
			Chempak.AFTSetConcentrations(NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)
			Dim VaporFlag As Integer
			cp1 = CSng(Chempak.AFTGetChempakPropertyPT(ChemPakPropertyEnum.CPPropertyCp, p, T, 0, VaporFlag, 0, True, 1))
			ZValue = Chempak.AFTGetChempakPropertyPT(ChemPakPropertyEnum.CPPropertyZ, p, T, 0, VaporFlag, 0, True, 1)
			' A nonzero vapor flag forces ideal-gas Z = 1. A non-positive Z also falls back to 1.
			If VaporFlag > 0 Then
				ZValue = 1.0#
			Else
				If ZValue <= 0.0# Then ZValue = 1
			End If
			' The user-specified gamma is used only when it is above 1. Otherwise the database
			' gamma is scaled by GammaCorrection.
			If ComponentData.SystemData.GammaSource = GammaSourceEnum.Gamma_UserSpecified And ComponentData.SystemData.GammaUser > 1.0R Then
				GAMMA = ComponentData.SystemData.GammaUser
			Else
				Dim CPCPPropGamma As Double = Chempak.AFTGetChempakPropertyPT(ChemPakPropertyEnum.CPPropertyGamma, p, T, 0, VaporFlag, 0, True, 1)
				GAMMA = GammaCorrection(Pipe, p, T, Rg3) * CPCPPropGamma
				' Corrected gamma is held within 0.0001 to 100. In the ARROW branch, gamma is not
				' limited here.
				If GAMMA <= 0.0R Then GAMMA = 0.0001R
				If GAMMA >= 100.0R Then GAMMA = 100.0R
			End If

			ASonic = a_sonic(Pipe, T, p, ZValue, GAMMA, Rg3)
			If ExtendedProps Then
				Mu1 = Chempak.AFTGetChempakPropertyPT(ChemPakPropertyEnum.CPPropertyViscosity, p, T, 0, VaporFlag, 0, True, 1)
				kt1 = Chempak.AFTGetChempakPropertyPT(ChemPakPropertyEnum.CPPropertyConductivity, p, T, 0, VaporFlag, 0, True, 1)
				Rho2 = Chempak.AFTGetChempakPropertyPT(ChemPakPropertyEnum.CPPropertyDensity, p, T, 0, VaporFlag, 0, True, 1)
				ReNum = Re_Arrow(Pipe, mdot, T, p, TMeanSupplied, False, Rho2, GAMMA, ASonic, Mu1)
			End If
		ElseIf ComponentData.SystemData.DatabaseSource = DatabaseSourceEnum.DBSourceASME97 Then
			Dim NumRequestedProperties As Integer = 4
			' Slots 1 to 4 are fixed. Viscosity and conductivity are appended as 5 and 6 only when
			' ExtendedProps is set, so the vals indices below must match this order.
			Dim PropertyIndex(6) As Integer
			PropertyIndex(1) = ASME97SteamAndWater.SteamAndWaterPropertiesEnum.Density
			PropertyIndex(2) = ASME97SteamAndWater.SteamAndWaterPropertiesEnum.Cp
			PropertyIndex(3) = ASME97SteamAndWater.SteamAndWaterPropertiesEnum.Gamma
			PropertyIndex(4) = ASME97SteamAndWater.SteamAndWaterPropertiesEnum.SonicVelocity
			If ExtendedProps Then
				PropertyIndex(NumRequestedProperties + 1) = ASME97SteamAndWater.SteamAndWaterPropertiesEnum.Viscosity
				PropertyIndex(NumRequestedProperties + 2) = ASME97SteamAndWater.SteamAndWaterPropertiesEnum.ThermalConductivity
				NumRequestedProperties = NumRequestedProperties + 2
			End If

			Dim VaporFlag As Integer
			' force solution to vapor based since coming across PS is rarely going to go into liquid region.  if JT, then liquid phase may be valid.
			Dim allowphase As Fluid_Mod.allowphaseEnum = Fluid_Mod.allowphaseEnum.allowphaseVaporOnly
			Call CalcASME97Props(1, p, "psia", 2, T, "deg. R", NumRequestedProperties, PropertyIndex, vals, allowphase, VaporFlag)
			' On a steam-table failure the solver error is set, and every output keeps the value
			' it came in with.
			If VaporFlag <> 0 Then
				SolverError = SolverErrorEnum.STMCALC_ERROR
			Else
				Rho2 = vals(1)
				cp1 = CSng(vals(2))
				Gamma2 = vals(3)
				ASonic = vals(4)
				If ExtendedProps Then
					Mu1 = vals(5)
					kt1 = vals(6)
				End If
				' Z = p / (rho * Rg * T), with unit factors applied. T is in deg R.
				ZValue = p / (((T) * Rho2 * Rg3 * 0.0069444438888889#) / 0.00128506746#) ' T is in deg. R here
				If ComponentData.SystemData.GammaSource = GammaSourceEnum.Gamma_UserSpecified And ComponentData.SystemData.GammaUser > 1.0R Then
					GAMMA = ComponentData.SystemData.GammaUser
				Else
					GAMMA = GammaCorrection(Pipe, p, T, Rg3) * Gamma2
				End If
				' In this branch the limits also apply to a user-specified gamma.
				If GAMMA <= 0.0R Then GAMMA = 0.0001R
				If GAMMA >= 100.0R Then GAMMA = 100.0R

				If ExtendedProps Then ReNum = Re_Arrow(Pipe, mdot, T, p, TMeanSupplied, True, Rho2, GAMMA, ASonic, Mu1)
			End If
		ElseIf ComponentData.SystemData.DatabaseSource = DatabaseSourceEnum.DBSourceCSLREFPROP Then
			' STP conditions are refreshed only for mixtures.
			If NumberOfPureFluids > 1 Then
				UpdateSTPConditions(CShort(Pipe), ComponentData.objtypesEnum.objtypePipe)
			End If
			Dim VaporFlag As Integer
			cp1 = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Cp, p, T, PipeObj(Pipe).FluidComposition, 1, False, False, ""))

			ZValue = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Z, p, T, PipeObj(Pipe).FluidComposition, 1, False, False, "")
			If VaporFlag > 0 Then
				ZValue = 1.0#
			Else
				If ZValue <= 0.0# Then ZValue = 1
			End If
			If ComponentData.SystemData.GammaSource = GammaSourceEnum.Gamma_UserSpecified And ComponentData.SystemData.GammaUser > 1.0R Then
				GAMMA = CDbl(ComponentData.SystemData.GammaUser)
			Else
				Dim ValSingle As Double = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Gamma, p, T, PipeObj(Pipe).FluidComposition, 1, False, False, "")
				GAMMA = GammaCorrection(Pipe, p, T, Rg3) * ValSingle
				If GAMMA <= 0.0R Then GAMMA = 0.0001R
				If GAMMA >= 100.0R Then GAMMA = 100.0R
			End If
			ASonic = a_sonic(Pipe, T, p, ZValue, GAMMA, Rg3)
			If ExtendedProps Then
				Mu1 = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Viscosity, p, T, PipeObj(Pipe).FluidComposition, 1, False, False, "")
				kt1 = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.ThermalConductivity, p, T, PipeObj(Pipe).FluidComposition, 1, False, False, "")
				Rho2 = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Density, p, T, PipeObj(Pipe).FluidComposition, 1, False, False, "")
				ReNum = Re_Arrow(Pipe, mdot, T, p, TMeanSupplied, False, Rho2, GAMMA, ASonic, Mu1)
			End If
		End If

	End Sub

	''' <summary>
	''' if in momentum mixing mode, if we are using reference pipe and all pipes, this K factor is a function of the angle of the pipe in question relative to the reference
	''' this routine uses conservation of energy with friction but ASCE uses conservation of momentum with same two requirements (should be same values)
	''' </summary>
	''' <param name="PipeIndex">SINGLE pipe index that we are matching angle with reference</param>
	''' <returns>special K factor for use near/in momentum mixing nodes.  used to be getksplitdown</returns>
	''' <remarks></remarks>
	Private Function GetKFactorForMomentumMixingUpstream(ByRef PipeIndex As Integer) As Single
		' Returns 0 unless a reference pipe is found and the reference and second flows and the
		' reference velocity are all positive.
		GetKFactorForMomentumMixingUpstream = 0.0
		Dim StaticBoundaryAngle As Single = PipeObj(PipeIndex).StaticBoundaryAngle
		Dim JctIndex As Integer
		' The mixing junction is at this pipe's upstream end: end 1 for zero or forward flow, end
		' 2 for reverse flow.
		If PipeObj(PipeIndex).OutputFlowPipe >= 0 Then JctIndex = PipeObj(PipeIndex).JctIndexAtPipeEnd(1) Else JctIndex = PipeObj(PipeIndex).JctIndexAtPipeEnd(2)

		Dim PipeEnd1 As Single = FindPipeEndpoint(PipeIndex, JctIndex)

		Dim RefPipe As Integer
		Dim SecondPipe As Integer
		Dim RefPipeEnd As Integer
		Dim SecondPipeEnd As Integer

		GetReferencePipesForPSM(2, PipeIndex, JctIndex, RefPipe, SecondPipe)
		If RefPipe > 0 Then
			RefPipeEnd = FindPipeEndpoint(RefPipe, JctIndex)

			Dim RefPipeArea As Single = PipeObj(RefPipe).Area(diaChangeEnum.diaSolverReduced)
			Dim RefFlow As Single
			Dim RefTime As Single
			Dim RefVelocity As Single
			Dim RefPres As Single
			Dim RefGamma As Single
			Dim RefMach As Single

			With PipeObj(RefPipe)
				RefPres = .OutputPressureStag(RefPipeEnd)
				RefFlow = Math.Abs(.OutputFlowPipe)
				RefTime = .OutputTemperatureStag(RefPipeEnd)
				RefVelocity = VelocityInPipe(RefPipe, RefPipeEnd)
				RefGamma = .OutputGamma(RefPipeEnd)
				RefMach = .OutputMachNumber(RefPipeEnd)
			End With

			Dim SecondFlow As Single
			Dim SecondTime As Single
			Dim SecondVelocity As Single
			If SecondPipe > 0 Then
				SecondPipeEnd = FindPipeEndpoint(SecondPipe, JctIndex)
				SecondFlow = Math.Abs(PipeObj(SecondPipe).OutputFlowPipe)
				SecondTime = PipeObj(SecondPipe).OutputTemperatureStag(SecondPipeEnd)
				SecondVelocity = VelocityInPipe(SecondPipe, SecondPipeEnd)
			Else
				SecondFlow = 0.0
				SecondTime = 0.0
				SecondVelocity = 0.0
				' With no single second pipe, all other pipes at the junction are lumped. Their
				' temperature and velocity are flow-weighted averages, sum(|m|*x) / sum(|m|).
				For i As Integer = 1 To JctObj(JctIndex).NumberOfPipes
					If JctObj(JctIndex).PipeIndex(i) = PipeIndex Then Continue For
					If JctObj(JctIndex).PipeIndex(i) = RefPipe Then Continue For
					SecondPipe = JctObj(JctIndex).PipeIndex(i)
					SecondPipeEnd = FindPipeEndpoint(SecondPipe, JctIndex)
					With PipeObj(SecondPipe)
						SecondFlow += Math.Abs(.OutputFlowPipe)
						SecondTime += Math.Abs(.OutputFlowPipe) * .OutputTemperatureStag(SecondPipeEnd)
						SecondVelocity += Math.Abs(.OutputFlowPipe) * VelocityInPipe(SecondPipe, SecondPipeEnd)
					End With
				Next i
				' If the other pipes carry no flow, this is 0/0, which gives NaN in Single rather
				' than an error. The SecondFlow > 0 test below then returns 0.
				SecondTime = SecondTime / SecondFlow
				SecondVelocity = SecondVelocity / SecondFlow
			End If
			If SecondFlow > 0.0 And RefFlow > 0.0 And RefVelocity > 0.0 Then
				Dim KFactor As Single
				' Angle is in degrees. With equal temperatures and velocities, the bracket is 0 at
				' 0 degrees and 2 at 90 degrees.
				KFactor = RefPres * (RefGamma * (RefMach ^ 2) / 2.0# * SecondFlow / RefFlow * (1.0! + (SecondTime / RefTime) - 2.0! * SecondVelocity / RefVelocity * Math.Cos(StaticBoundaryAngle * 3.1415927 / 180)))
				If UseAltMomentumMixing Then
					' Alternate form: (GAMMA - 1)/GAMMA replaces GAMMA/2, and the bracket is the
					' same.
					KFactor = RefPres * ((RefGamma - 1) / RefGamma) * (SecondFlow / RefFlow) * (RefMach ^ 2) * (1.0! + (SecondTime / RefTime) - 2.0! * SecondVelocity / RefVelocity * Math.Cos(StaticBoundaryAngle * 3.1415927 / 180))
				End If
				' Dividing by this pipe's dynamic pressure turns the pressure change into a K
				' factor.
				GetKFactorForMomentumMixingUpstream = KFactor / DynPressureInPipe_Arrow(JctIndex, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, False, True)
			End If
		End If
	End Function

	''' <summary>
	''' if in static mixing mode where PIPE is single going to multiple pipes, we are using the static pressure - static pressure downstream branch approach
	''' (NOT the normal junction as sink/source approach.)
	''' </summary>
	''' <param name="PipeIndex">index of single pipe flowing into the node.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function GetKFactorForStaticPressureDownstream(ByRef PipeIndex As Integer) As Single

		GetKFactorForStaticPressureDownstream = 0.0
		Dim StaticBoundaryAngle As Single = PipeObj(PipeIndex).StaticBoundaryAngleDownstream
		Dim JctIndex As Integer
		' The junction is at this pipe's downstream end, opposite to the upstream routines.
		If PipeObj(PipeIndex).OutputFlowPipe >= 0 Then JctIndex = PipeObj(PipeIndex).JctIndexAtPipeEnd(2) Else JctIndex = PipeObj(PipeIndex).JctIndexAtPipeEnd(1)

		Dim PipeEnd1 As Single = FindPipeEndpoint(PipeIndex, JctIndex)

		Dim RefPipe As Integer
		Dim SecondPipe As Integer 'not used here since we don't care.
		Dim RefPipeEnd As Integer

		GetReferencePipesForPSM(1, PipeIndex, JctIndex, RefPipe, SecondPipe)
		If RefPipe > 0 Then
			RefPipeEnd = FindPipeEndpoint(RefPipe, JctIndex)
			Dim RefPres As Single
			With PipeObj(RefPipe)
				Dim rStatic As Double
				Dim PSCF As Double
				' Up to 90 degrees, the reference pipe's stagnation-minus-static pressure is
				' scaled by sin^2 of the angle. For example, 30 degrees gives 0.25 and 90 degrees
				' gives 1, so the result meets the unscaled branch at 90.
				If StaticBoundaryAngle <= 90 Then
					PSCF = (Math.Sin(StaticBoundaryAngle * 3.1415927 / 180) ^ 2)
					rStatic = .OutputPressureStag(RefPipeEnd) _
					 - PStatic(RefPipe, .OutputPressureStag(RefPipeEnd), .OutputMachNumber(RefPipeEnd), .OutputGamma(RefPipeEnd), _
							   .OutputRg(RefPipeEnd), .OutputTemperatureStag(RefPipeEnd), .OutputTemperatureStatic(RefPipeEnd), -1)
					RefPres = PSCF * rStatic
				Else
					rStatic = .OutputPressureStag(RefPipeEnd) _
					 - PStatic(RefPipe, .OutputPressureStag(RefPipeEnd), .OutputMachNumber(RefPipeEnd), .OutputGamma(RefPipeEnd), _
							   .OutputRg(RefPipeEnd), .OutputTemperatureStag(RefPipeEnd), .OutputTemperatureStatic(RefPipeEnd), -1)
					RefPres = rStatic
				End If
			End With
			With PipeObj(PipeIndex)
				' K is set only for positive pipe flow. Reverse flow returns 0 even though the
				' junction was picked for it.
				If .OutputFlowPipe > 0.0 Then GetKFactorForStaticPressureDownstream = RefPres / DynPressureInPipe_Arrow(JctIndex, PipeIndex, .OutputFlowPipe, False, True)
			End With
		End If
	End Function

	''' <summary>
	''' if in static mixing mode where PIPE is multiple going to single pipe, we are using the static pressure - static pressure branch approach
	''' (NOT the normal junction as sink approach.)
	''' </summary>
	''' <param name="PipeIndex">index of single pipe flowing into the node.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function GetKFactorForStaticPressureUpstream(ByRef PipeIndex As Integer) As Single
		GetKFactorForStaticPressureUpstream = 0.0
		Dim StaticBoundaryAngle As Single = PipeObj(PipeIndex).StaticBoundaryAngle
		Dim JctIndex As Integer
		If PipeObj(PipeIndex).OutputFlowPipe >= 0 Then JctIndex = PipeObj(PipeIndex).JctIndexAtPipeEnd(1) Else JctIndex = PipeObj(PipeIndex).JctIndexAtPipeEnd(2)

		Dim PipeEnd1 As Single = FindPipeEndpoint(PipeIndex, JctIndex)

		Dim RefPipe As Integer
		Dim SecondPipe As Integer 'not used here since we don't care.
		Dim RefPipeEnd As Integer

		GetReferencePipesForPSM(1, PipeIndex, JctIndex, RefPipe, SecondPipe)
		If RefPipe > 0 Then
			RefPipeEnd = FindPipeEndpoint(RefPipe, JctIndex)
			Dim RefPres As Single
			With PipeObj(RefPipe)
				Dim PSCF As Double
				' Unlike the downstream case, sin^2 is applied at every angle, so 180 degrees
				' gives K = 0.
				PSCF = (Math.Sin(StaticBoundaryAngle * 3.1415927 / 180) ^ 2)
				Dim rStatic As Double = .OutputPressureStag(RefPipeEnd) _
				- PStatic(RefPipe, .OutputPressureStag(RefPipeEnd), .OutputMachNumber(RefPipeEnd), .OutputGamma(RefPipeEnd), _
						  .OutputRg(RefPipeEnd), .OutputTemperatureStag(RefPipeEnd), .OutputTemperatureStatic(RefPipeEnd), -1)
				RefPres = PSCF * rStatic
			End With
			With PipeObj(PipeIndex)
				' Only positive pipe flow gives a nonzero K.
				If .OutputFlowPipe > 0.0 Then GetKFactorForStaticPressureUpstream = RefPres / DynPressureInPipe_Arrow(JctIndex, PipeIndex, .OutputFlowPipe, False, True)
			End With
		End If

	End Function

#End Region

End Module
