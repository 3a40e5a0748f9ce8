' Computes the convection coefficients used in pipe heat transfer, along with helper results for
' the solver: ambient pressure at an elevation, pump runout flow, pump suction pressure, a
' closed-status code, temperature unit conversion and an inverse Chempak property lookup. For the
' inside film, hc_internal calls CalcInteriorNuPrAndThermCond, which gets the Prandtl number and
' conductivity from Calc_PrandtlNumber_and_ThermalCond and then picks or blends a Nusselt number
' by Reynolds number. For the outside film, hc_external picks one Churchill correlation, which
' gets ambient properties from CalcAmbientFluidProps and dimensionless numbers from the *_Amb
' helpers. Those correlations return conductivity times Nusselt number over a characteristic
' length. All methods read and write the shared PipeObj, JctObj and ComponentData state.
' hc_external with Update_h_FromCorrelation False only returns AmbientConvectionCoef, so that
' value must first be set by a call with True or come from the pipe data.
Option Explicit On

Partial Module SolveMod

  ''' <summary>
  ''' Returns NumberOfPureFluids when the system uses a Chempak fluid or a Refprop fluid, and zero
  ''' when it uses neither. Both branches return the same count, so a system that uses both
  ''' databases gets the same result.
  ''' </summary>
  Friend Function GetNumberOfPureChempakRefpropFluids() As Integer
    Dim TempNumberOfPureFluids As Integer = 0
    If IsAChempakFluidUsed(ComponentData.SystemData) Then
      TempNumberOfPureFluids = NumberOfPureFluids
    ElseIf IsARefpropFluidUsed(ComponentData.SystemData) Then
      'Chempak Pure fluids will be used for Ambient
      TempNumberOfPureFluids = NumberOfPureFluids

    Else
      TempNumberOfPureFluids = 0
    End If
    Return TempNumberOfPureFluids
  End Function

  ''' <summary>
  ''' Chempak property PropWanted at pressure P (psia) and at the temperature where property
  ''' PropKnown equals KnownValue. Concentrations must be set before the call. The temperature
  ''' (Rankine) is found by bisection between 1 R and 2340 R, the Chempak single-phase ceiling;
  ''' PropKnown rises with temperature (enthalpy, entropy), except density, which falls.
  ''' Temperature and pressure are returned directly, since Chempak types 0 and 1 are saturation
  ''' values.
  ''' </summary>
  Friend Function ChempakPropertyFromP_Any(ByVal PropWanted As Integer, ByVal PropKnown As Integer, ByVal P As Double, ByVal KnownValue As Double) As Double
    Dim ErrorFlag As Integer
    Dim TLow As Double = 1.0#
    Dim THigh As Double = 2340.0#
    Dim T As Double
    ' Density is the only known property treated as falling with temperature. Every other
    ' PropKnown is bisected as if it rises, so the direction test below flips only for density.
    Dim Rises As Boolean = (PropKnown <> ChempakConstants.CP_DENSITY)

    ' The loop runs at most 100 times. If KnownValue lies outside the range the property covers
    ' between 1 R and 2340 R, Diff keeps one sign and T moves toward that bound instead of
    ' failing.
    For Iter As Integer = 1 To 100
      T = 0.5 * (TLow + THigh)
      ' A positive Diff means the property at the trial temperature T is above the target value.
      Dim Diff As Double = Chempak.AFTGetChempakPropertyPT(PropKnown, P, T, 0, ErrorFlag) - KnownValue
      ' The stop test is relative to T. For a root near 500 R, the interval must fall below 0.0005
      ' R, and 2339/2^23 is about 0.00028, so about two dozen halvings are needed instead of the
      ' full 100.
      If Diff = 0.0# Or (THigh - TLow) < 0.000001 * T Then Exit For
      ' For a rising property, a value that is too high means T is too hot, so THigh drops to T.
      ' For density, a value that is too high means T is too cold, and the comparison with
      ' Rises=False sends it to TLow instead.
      If (Diff > 0.0#) = Rises Then
        THigh = T
      Else
        TLow = T
      End If
    Next

    Select Case PropWanted
      Case ChempakConstants.CP_TEMPERATURE
        Return T
      Case ChempakConstants.CP_PRESSURE
        Return P
    End Select
    ' Any other wanted property is evaluated at the converged temperature and the given pressure.
    ' Concentrations must still be set from before the call.
    Return Chempak.AFTGetChempakPropertyPT(PropWanted, P, T, 0, ErrorFlag)
  End Function

  Private Function SubmergenceMin(ByRef MassFlowRate As Single, ByRef Density As Single, ByRef PipeID As Single) As Single
    Dim RetVal As Single
    Return RetVal
  End Function

  ''' <summary>
  ''' Returns ambient pressure in psia at a pipe end or at an elevation. PAmbientAt first holds the
  ''' elevation in feet and is then turned into a pressure according to the system's ambient
  ''' variation mode.
  ''' </summary>
  Friend Function GetPAmbientAt(RefLocation As PressureAmbientLocationEnum, Optional PipeIndex As Integer = 0, Optional UpOrDown As Integer = 0, Optional ElevationFT As Single = 0, Optional ByVal UseOutputFromScenario As Integer = 0) As Single
    Dim PAmbientAt As Single

    ' Constant ambient pressure needs no elevation, so it returns before any pipe lookup when no
    ' scenario output is asked for.
    If ComponentData.SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure Then
      If UseOutputFromScenario = 0 Then
        Return ComponentData.SystemData.PAmbientPSIA
      End If
    End If

    Select Case RefLocation
      Case GlobalDeclarations.PressureAmbientLocationEnum.UsePipeIndex
        ' A PipeIndex of zero or less is treated as elevation zero. UpOrDown selects which pipe
        ' end's elevation is used.
        If PipeIndex > 0 Then
          PAmbientAt = PipeObj(PipeIndex).PipeElevationFeet(UpOrDown)
        Else
          PAmbientAt = 0.0!
        End If
      Case GlobalDeclarations.PressureAmbientLocationEnum.UseElevation
        PAmbientAt = ElevationFT
    End Select

    Select Case ComponentData.SystemData.AmbientPressureVariation
      Case GlobalDeclarations.AmbientPressureVariationEnum.ConstantPressure
        'Do Nothing
      Case GlobalDeclarations.AmbientPressureVariationEnum.SubZeroDensity
        ' In sub-zero-density mode, points at or above elevation zero all see the base ambient
        ' pressure. Only negative elevations gain a head.
        If PAmbientAt >= 0 Then
          If UseOutputFromScenario = 0 Then
            Return ComponentData.SystemData.PAmbientPSIA
          Else
          End If
        Else
          If UseOutputFromScenario = 0 Then
            ' The hydrostatic head is depth times density times 32.17404 times pCon, added to the
            ' base pressure. For example, at -10 ft the positive depth 10 is multiplied through,
            ' so deeper points get higher pressure.
            PAmbientAt = CSng(-PAmbientAt * ComponentData.SystemData.AmbientPressSubZeroDenity_Lbm_p_ft3 * 32.17404 * pCon)
            PAmbientAt = PAmbientAt + ComponentData.SystemData.PAmbientPSIA
          Else
          End If
        End If
      Case GlobalDeclarations.AmbientPressureVariationEnum.UseTable
        ' The table's solver-unit arrays are built on first use only. Later calls skip setup
        ' because DoesSolverDataExist is then true.
        If (Not ComponentData.SystemData.AmbientPressureTable.DoesSolverDataExist) Then ComponentData.SystemData.AmbientPressureTable.SetupArraysInSolverUnits(-1, -1, -1, False, -1)
        PAmbientAt = ComponentData.SystemData.AmbientPressureTable.GetInterpolatedValueSolverUnits(PAmbientAt, 1, True, 0, False, False, True)
    End Select

    Return PAmbientAt
  End Function

  ''' <summary>
  ''' If the pipe's upstream junction index is not positive, the two outputs are swapped. UpJct then
  ''' always holds the downstream index, and DownJct holds the non-positive upstream one.
  ''' </summary>
  Friend Sub GetPipeUpDownJcts(ByRef PipeIndex As Integer, ByRef UpJct As Integer, ByRef DownJct As Integer)
    With PipeObj(PipeIndex)
      If .UpstreamJctIndex > 0 Then
        UpJct = .UpstreamJctIndex
        DownJct = .DownstreamJctIndex
      Else
        UpJct = .DownstreamJctIndex
        DownJct = .UpstreamJctIndex
      End If
    End With
  End Sub

#Region " Heat Results "

  ''' <summary>
  ''' Converts a Rankine temperature to the unit given by TempType: 4 returns Rankine, 2 returns
  ''' Fahrenheit, 1 returns Celsius and 3 returns Kelvin. For example, 671.67 R gives 212, 100 or
  ''' 373.15. Any other TempType returns 0.
  ''' </summary>
  Friend Function GetTemperatureForProperty(ByVal Temperature As Single, ByRef TempType As Integer) As Single
    Dim RetValue As Single
    Select Case TempType
      Case 4
        RetValue = Temperature
      Case 2
        RetValue = CSng(Temperature - 459.67)
      Case 1
        RetValue = CSng(Temperature / 1.8 - 273.15)
      Case 3
        RetValue = CSng(Temperature / 1.8)
    End Select
    Return RetValue
  End Function

  Friend Function GetPumpSuctionPressure(ByVal jct As Integer, Optional ByVal ReturnStaticPressure As Boolean = False) As Single
    ' Purpose: To interpolate the suction conditions at a pump suction junction.
    '
    JctObj(jct).OutputPressureStag = PipeObj(JctObj(jct).PipeIndex(1)).OutputPressureStag(2)
    Dim PumpSuctionPressure As Single = CSng(PipeObj(JctObj(jct).PipeIndex(1)).OutputPressureStatic(2))
    If ReturnStaticPressure Then
      Return PumpSuctionPressure
    End If
    Return CSng(JctObj(jct).OutputPressureStag)
  End Function

#End Region


#Region " Pump Results "

  ''' <summary>
  ''' Calculates runout flow for pump at a given speed.
  ''' </summary>
  ''' <param name="JctIndex">Junction index</param>
  ''' <param name="SpeedDecimal">Pump speed ratio</param>
  ''' <returns>Pump runout flow rate</returns>
  ''' <remarks>Calculates runout for single or parallel pump</remarks>
  Friend Function GetRunoutFlow(ByRef JctIndex As Integer, Optional ByRef SpeedDecimal As Single = -1001) As Single
    Const LargeValue As Single = 1.0E+30F
    Dim RunOutFlow As Single = LargeValue
    Dim MassFlow As Single = 0
    Dim SpeedRatio As Single
    Dim LocalPipeIndex As Integer = JctObj(JctIndex).PipeIndex(1)
    With JctObj(JctIndex).JPump
      ' The default of -1001 acts as a flag. Any value below -1000 means the pump's current speed
      ' is fetched, and any other value is used as the speed ratio directly.
      If SpeedDecimal < -1000 Then
        SpeedRatio = GetPumpSpeed(JctIndex, False)
      Else
        SpeedRatio = SpeedDecimal
      End If
      With .PumpConfig(.CurrentConfig)

        ' Runout comes from one of three sources. A user value with units is scaled by speed.
        ' Failing that, a raw data set's maximum independent value is scaled by speed and impeller
        ' ratio. Otherwise the result is zero.
        If CommonStrings.UnitsExist(.RunoutFlowUnits) Then

          If .RunoutFlowType = pumpFlowTypeEnum.Volume Then
            ' A volumetric runout is turned into mass flow with the static density at the outlet
            ' end (index 2) of the pump's first pipe.
            MassFlow = SpeedRatio * .RunoutFlow *
                    PipeObj(LocalPipeIndex).OutputRhoStatic(2) * Convert_To_CFS((.RunoutFlowUnits))
          Else
            MassFlow = SpeedRatio * .RunoutFlow * Convert_To_lbm_s(.RunoutFlowUnits, -1, -1)
          End If
          RunOutFlow = MassFlow
        ElseIf Not CommonStrings.EmptyString(.RawDataFileName) Then
          ' The estimate is stored back on the pump configuration, so RunoutFlowEstimated is
          ' overwritten on each call that takes this branch. For FlowType 0 it is converted with
          ' the pipe density, and for FlowType 1 it is converted by mass units only.
          .RunoutFlowEstimated = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(.RawDataFileName)).GetIndependentAtMaxValue(0)
          If JctObj(JctIndex).JPump.FlowType = 0 Then
            .RunoutFlowEstimated *= Convert_To_CFS(JctObj(JctIndex).JPump.FlowUnits) * PipeObj(JctObj(JctIndex).PipeIndex(1)).rho
          ElseIf JctObj(JctIndex).JPump.FlowType = 1 Then
            .RunoutFlowEstimated *= Convert_To_lbm_s(JctObj(JctIndex).JPump.FlowUnits, -1, -1)
          End If
          RunOutFlow = SpeedRatio * .RunoutFlowEstimated * JctObj(JctIndex).JPump.ImpellerRatio
        Else
          RunOutFlow = 0
        End If
      End With
      ' The flow for one pump is multiplied by the number of pumps in parallel, whichever source
      ' gave it.
      RunOutFlow *= JctObj(JctIndex).JPump.NumberParallelPumps

    End With
    Return RunOutFlow
  End Function

#End Region

#Region " Tank Results "

  Public Function GetStatusFromClosedBy(ByRef ClosedByTag As String) As Integer

    Dim RetStatus As Integer


    ' A null or empty tag means nothing closed the element, so its status follows the flow.
    If String.IsNullOrEmpty(ClosedByTag) Then
      Return StatusClosedEnum.UseFlow
    End If

    Dim TempClosedByTag As String
    TempClosedByTag = ClosedByTag
    Dim StringFound As Integer
    ' IndexOf searches from index 1, so a letter in the first position is ignored. For example,
    ' "P12" has no J and no P after position 0 and gives ClosedByScenario, while "J5P3" finds the
    ' P at index 2 and gives ClosedByJunction.
    StringFound = TempClosedByTag.IndexOf("J", 1)
    If StringFound = -1 Then
      StringFound = TempClosedByTag.IndexOf("P", 1)
    End If

    If StringFound = -1 Then
      RetStatus = StatusClosedEnum.ClosedByScenario
    Else
      RetStatus = StatusClosedEnum.ClosedByJunction
    End If

    Return RetStatus

  End Function


#End Region

#Region "Heat Transfer Coefficient"


  Private Function hc_correlation_Gnielski_DEAD(ByVal ReynoldsNumber As Single,
                                           ByVal Visc As Single, ByVal SpecHeat As Single,
                             ByVal TCond As Single, ByVal diameter As Single, ByVal FricFactor As Single) As Single
    'This is the Gnielski correlation MOVED TO PIPE OBJ


  End Function

  ''' <summary>
  ''' Returns the bulk-fluid Prandtl number and passes the thermal conductivity back through
  ''' ThermalConductivity. For Chempak, concentrations are set before the properties are read. If
  ''' the property call reports STMCALC_ERROR, the function returns 0 and leaves ThermalConductivity
  ''' unchanged.
  ''' </summary>
  Private Function Calc_PrandtlNumber_and_ThermalCond(ByRef Pipe As Integer, ByVal T_Bulk As Double,
                                                    ByVal PStat As Double, ByVal MassFlow As Double, ByRef ThermalConductivity As Single) As Single

    Dim NuReynolds As Single
    Dim CPSingle, Kappa As Single
    Dim GammaStd As Integer
    Dim TSTPIndex As Integer
    Dim GammaDouble, CompFactor, VelSOnic As Double
    Dim Viscosity As Double
    Dim ThermalCondDouble As Double
    Dim pStagE As Double = 0.0
    Dim TStmC As Double = 0.0

    Select Case ComponentData.SystemData.DatabaseSource
      Case DataBaseSourceEnum.Chempak
        Chempak.AFTSetConcentrations(NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)
        ' For Chempak, the value returned here becomes a lower bound for T_Bulk below. For
        ' Refprop, the standard conditions are refreshed only for mixtures.
        TStmC = Chempak.AFTGetChempakPropertyPT(1, PStat, pStagE, -1, GammaStd, TSTPIndex, True, 1) 'this is a call for stagnation
      Case DataBaseSourceEnum.Refprop
        If NumberOfPureFluids > 1 Then
          Call SOLVMOD2.UpdateSTPConditions(CShort(Pipe), ComponentData.objtypesEnum.objtypePipe)
        End If
    End Select

    ' The bulk temperature is first raised to the Chempak floor, if any, and then passed through
    ' TemperatureLimit, so properties are never requested below either limit.
    If T_Bulk < TStmC Then
      T_Bulk = TStmC
    End If
    T_Bulk = TemperatureLimit(T_Bulk)


    NuReynolds = SOLVMOD2.Re_Arrow(Pipe, MassFlow, T_Bulk, PStat, False, False, 0, 0, 0, 0)

    Call SOLVMOD2.GetProps_Cp_Gamma_Z_ASonic(Pipe, T_Bulk, PStat, CPSingle, GammaDouble, CompFactor, VelSOnic, True, MassFlow, Viscosity, ThermalCondDouble, NuReynolds, True, False)

    If SolverError = SolverErrorEnum.STMCALC_ERROR Then
      Exit Function
    End If

    ' Viscosity and conductivity are narrowed to Single by formatting them as text and parsing
    ' them with CommonNumbers.CSingle, rather than by a direct cast.
    Kappa = CommonNumbers.CSingle(CStr(Viscosity), False, False)
    ThermalConductivity = CommonNumbers.CSingle(CStr(ThermalCondDouble), False, False)
    ' Pr = viscosity × Cp / k × 3600. The 3600 is the seconds-per-hour factor between the
    ' viscosity and conductivity units. Abs keeps the number positive.
    Calc_PrandtlNumber_and_ThermalCond = CSng(Math.Abs(Kappa * CPSingle / ThermalConductivity * 3600.0))

  End Function

  ''' <summary>
  ''' Computes the interior Nusselt number from the pipe's chosen correlation and its Reynolds
  ''' number. It also returns the Prandtl number and conductivity that the correlation used. If the
  ''' pipe's ConvectionCoeff matches neither correlation below, both candidate values stay 0 and the
  ''' Nusselt number is 0.
  ''' </summary>
  Private Sub CalcInteriorNuPrAndThermCond(ByRef Pipe As Integer, ByVal T_Bulk As Double, ByVal PStat As Double,
                                           ByVal MassFlow As Double, ByRef NusseltNumber As Single,
                                           ByRef PrandtlNumber As Single, ByRef ThermalConductivity As Single)
    PrandtlNumber = Calc_PrandtlNumber_and_ThermalCond(Pipe, T_Bulk, PStat, MassFlow, ThermalConductivity)

    Dim NuReynolds As Single = SOLVMOD2.Re_Arrow(Pipe, MassFlow, T_Bulk, PStat, False, False, 0, 0, 0, 0)
    Dim Fmod As Single
    Dim TAmb As Double
    Dim nAmb As Single
    Dim ReExpAmb As Single
    Dim mAmb As Single
    Dim NuLtransAmb As Single
    Dim NuLTurbAmb As Single
    ' The friction factor is used only by the Gnielski branch.
    Fmod = f_factor(Pipe, MassFlow, NuReynolds, False, -1, True, -1)

    Select Case CommonNumbers.NearInteger(PipeObj(Pipe).HTResistance(1).ConvectionCoeff, True)
      Case HTCorrelationEnum.DittuBoelter


        ' Usage 1 fixes Nu = 0.021·Re^0.8·Pr^0.5. The other setting uses 0.023·Re^0.8·Pr^n, with n
        ' chosen from the ambient-to-bulk temperature difference.
        If NusseltCorrelation = GlobalNusseltCorrelationEnum.Usage1 Then 'Usage 1
          mAmb = 0.021 : ReExpAmb = 0.8 : nAmb = 0.5
        Else
          TAmb = PipeObj(Pipe).AmbientTemperatureDegR
          If TAmb > (T_Bulk + 5) Then
            nAmb = CSng(0.4)
          ElseIf TAmb < (T_Bulk - 5) Then
            nAmb = CSng(0.3)
          Else
            ' Inside ±5 R, n moves linearly from 0.3 to 0.4. For example, ambient 2.5 R above the
            ' bulk gives 0.35 + 0.05·0.5 = 0.375.
            nAmb = CSng(0.35 + 0.05 * (TAmb - T_Bulk) / 5.0)
          End If
          mAmb = 0.023 : ReExpAmb = 0.8
        End If

        ' The correlation value is computed only above ReTransLam, and the constant 3.66 is set
        ' only below ReTransTurb. These are the only ranges where the blending below reads each
        ' value.
        If NuReynolds > ComponentData.SystemData.ReTransLam Then
          NuLtransAmb = CSng(mAmb * NuReynolds ^ ReExpAmb * PrandtlNumber ^ nAmb)
        End If
        If NuReynolds < ComponentData.SystemData.ReTransTurb Then
          NuLTurbAmb = 3.66!
        End If


      Case HTCorrelationEnum.Gnielski

        If NuReynolds > ComponentData.SystemData.ReTransLam Then
          ' Gnielski: Nu = (f/8)(Re−1000)Pr / (1 + 12.7·√(f/8)·(Pr^(2/3)−1)), with f from f_factor
          ' above.
          NuLtransAmb = CSng((Fmod / 8.0# * (NuReynolds - 1000.0#) * PrandtlNumber) /
            (1.0# + 12.7 * CommonNumbers.Sqrt(Fmod / 8.0#) * (PrandtlNumber ^ (2.0# / 3.0#) - 1.0#)))
        End If
        If NuReynolds < ComponentData.SystemData.ReTransTurb Then
          NuLTurbAmb = 3.66!
        End If

    End Select 'Heat transfer correlation

    ' Above ReTransTurb the correlation value is used, and below ReTransLam the constant 3.66 is
    ' used. Between the two limits, Interpolate_Y blends them by Reynolds number, from 3.66 at
    ' ReTransLam toward the correlation value at ReTransTurb.
    If NuReynolds > ComponentData.SystemData.ReTransTurb Then
      NusseltNumber = NuLtransAmb

    ElseIf NuReynolds < ComponentData.SystemData.ReTransLam Then
      NusseltNumber = NuLTurbAmb

    Else 'NUR is in between REL and RET

      NusseltNumber = CommonNumbers.Interpolate_Y(NuReynolds,
                     ComponentData.SystemData.ReTransLam,
                     ComponentData.SystemData.ReTransTurb, NuLTurbAmb, NuLtransAmb)

    End If

  End Sub


  ''' <summary>
  ''' Calculates the steady-state forced convection heat transfer coefficient.
  ''' </summary>
  ''' <param name="Pipe">Pipe index</param>
  ''' <param name="MassFlow">Pipe mass flow rate</param>
  ''' <param name="T_Bulk">Pipe bulk fluid temperature</param>
  ''' <param name="PStat">Pipe static pressure</param>
  ''' <returns>Steady-state heat transfer coefficient</returns>
  Public Function hc_internal(ByRef Pipe As Integer, ByVal MassFlow As Double,
                              ByVal T_Bulk As Double, ByVal PStat As Double) As Single

    'Purpose: Calculate steady State value of Liquid convection coefficient in Btu/h-ft^2-R.
    'Using Dittus-Boelter correlation, Churchill-Bernstein, Churchill-Chu correlation, or Gnielski Correlation used.

    'h_internal in BTU/hr-ft2-R
    'PrandtlNum is unitless
    'Re_SC is unitless
    'NuLTurb is unitless
    'NuLTrans is unitless
    'GnieFactor is unitless

    Dim NusseltNumber, PrandtlNumber, ThermalConductivity As Single

    ' Returns −1 when the inner convection resistance (index 1) is not applied, so callers can
    ' tell "no inside film" apart from a real coefficient.
    If PipeObj(Pipe).HTResistance(1).Applied Then

      If PipeObj(Pipe).HTResistance(1).ConductivitySourceType = HTConductivitySourceTypeEnum.UseConstantValue Then
        ' A user-given constant bypasses all property and correlation work. It is still scaled by
        ' the heat transfer design factor.
        Return CSng(PipeObj(Pipe).InternalConvectionCoefUser * PipeObj(Pipe).DesignFactorHeatTransfer)
      End If

      CalcInteriorNuPrAndThermCond(Pipe, T_Bulk, PStat, MassFlow, NusseltNumber, PrandtlNumber, ThermalConductivity)

      ' h = Nu·k / ID, using the reduced solver inner diameter in feet. For example, Nu 100, k
      ' 0.35 and ID 0.5 ft give 70 before the design factor.
      Return CSng(NusseltNumber * ThermalConductivity / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) * PipeObj(Pipe).DesignFactorHeatTransfer)
    Else
      Return -1
    End If


  End Function

  ''' <summary>
  ''' Returns the outside convection coefficient, or −1 when the outer resistance (index 6) is not
  ''' applied. T1 is passed to the correlations as the surface temperature, and the ambient
  ''' temperature comes from the pipe.
  ''' </summary>
  Public Function hc_external(ByRef Pipe As Integer, ByVal T1 As Double,
            ByRef Update_h_FromCorrelation As Boolean) As Single


    Dim CPipe As Pipe_Cls
    CPipe = PipeObj(Pipe)

    If CPipe.HTResistance(6).Applied = False Then
      Return -1.0!
    End If

    ' In constant mode, a non-positive stored coefficient returns 0. A positive one returns after
    ' scaling by the design factor.
    If CPipe.HTResistance(6).ConductivitySourceType = HTConductivitySourceTypeEnum.UseConstantValue Then
      If CPipe.AmbientConvectionCoef > 0 Then
        Return CSng(CPipe.AmbientConvectionCoef * CPipe.DesignFactorHeatTransfer)
      Else
        Return 0.0!
      End If
    End If
    If Update_h_FromCorrelation = True Then

      ' If ConvectionCoeff matches none of the three correlations, hc_external stays 0, and 0 is
      ' then stored as the coefficient.
      Select Case CommonNumbers.NearInteger(PipeObj(Pipe).HTResistance(6).ConvectionCoeff, True)
        Case HTCorrelationEnum.ChurchillBern
          hc_external = CSng(hc_correlation_ChurchillBerstein(Pipe, T1, CDbl(CPipe.AmbientTemperatureDegR)))
        Case HTCorrelationEnum.ChurchillChu_Horizontal
          hc_external = CSng(hc_correlation_ChurchillChu_Horizontal(Pipe, T1, CDbl(CPipe.AmbientTemperatureDegR)))
        Case HTCorrelationEnum.ChurchillChu_Vertical
          hc_external = CSng(hc_correlation_ChurchillChu_Vertical(Pipe, T1, CDbl(CPipe.AmbientTemperatureDegR)))
      End Select

      ' The stored coefficient already includes the design factor. The Else branch returns it as
      ' is, without scaling it a second time.
      hc_external = CType(hc_external * CPipe.DesignFactorHeatTransfer, Single)
      CPipe.AmbientConvectionCoef = hc_external

    Else
      'Use Stored value
      hc_external = CPipe.AmbientConvectionCoef
    End If

    CPipe = Nothing
  End Function

  ''' <summary>
  ''' Outer diameter for the ambient film: the reduced inner diameter plus twice the thickness of
  ''' each applied layer at positions 2 through 5 of HTResistanceOrder. For example, ID 0.5 ft plus
  ''' one applied 0.1 ft layer gives 0.7 ft.
  ''' </summary>
  Private Function Calc_ODAmb(ByRef LocalPipe As Pipe_Cls) As Single
    With LocalPipe
      'This function calculates the pipe OD.

      Dim Temp As Object = .IDFeet(diaChangeEnum.diaSolverReduced)
      Dim i As Integer
      For i = 2 To 5
        If .HTResistance(.HTResistanceOrder(i)).Applied Then
          Temp = Temp + (.HTResistance(.HTResistanceOrder(i)).ThicknessFeet(diaChangeEnum.diaSolver)) * 2.0#
        End If
      Next

      Calc_ODAmb = CSng(Temp)
    End With
  End Function

  ''' <summary>
  ''' Fills the ambient fluid properties at the given temperature and at the ambient pressure for
  ''' the pipe's beginning elevation. Only the Refprop branch assigns the outputs, so for RawDataSet
  ''' and Chempak the ByRef arguments keep whatever values the caller passed in.
  ''' </summary>
  Private Sub CalcAmbientFluidProps(ByRef Pipe As Integer, ByRef Temperature As Double, ByRef Density As Single,
                               ByRef Viscosity As Single, ByRef ThermalCond As Single,
                                ByRef SpecificHeat As Single, ByRef Beta As Single)
    'Calculates the ambient air conditions at either upstream or downstream end of pipe
    'AmbientAirTemperatureDegF and AmbientAirTemparatureDegR already set in PipeEdit Form
    Dim AmbientPress As Single

    'ambient pressure:

    AmbientPress = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0,
                                 PipeObj(Pipe).BeginElevFeet, 0)

    'Use Air properties
    Dim T As Double = Temperature
    ' Negative temperatures are raised to 0 before TemperatureLimit is applied, so the property
    ' calls never see a value below zero.
    If T < 0.0 Then
      T = 0.0#
    End If
    T = TemperatureLimit(T)

    Dim CompArray() As Double

    'Note: If compositions are updated when Ambient Fluids are changed then
    'compositions should be current. Otherwise compositions need to be set in SolveMod before calling AFT properties
    Select Case PipeObj(Pipe).AmbientFluidDB

      Case DataBaseSourceEnum.RawDataSet
        'raw data sets contain (mostly) air ideal gas properties, Beta  = 1/T
        'these are correct values for ideal gas regardless of pressure.


      Case DataBaseSourceEnum.Chempak


      Case DataBaseSourceEnum.Refprop
        ' A composition array for the single ambient fluid is built first, and all five property
        ' calls reuse it with the same pressure, temperature and phase.
        RefProp.ConfigCompositionArray_SingleFLuid(PipeObj(Pipe).AmbientFluidID, CompArray)
        Density = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Density, AmbientPress, T, CompArray,
                                                  PipeObj(Pipe).AmbientFluidPhase, False, False, ""))
        Viscosity = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Viscosity, AmbientPress, T, CompArray,
                                                    PipeObj(Pipe).AmbientFluidPhase, False, False, ""))
        SpecificHeat = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Cp, AmbientPress, T, CompArray,
                                                       PipeObj(Pipe).AmbientFluidPhase, False, False, ""))
        ThermalCond = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.ThermalConductivity, AmbientPress, T, CompArray,
                                                      PipeObj(Pipe).AmbientFluidPhase, False, False, ""))
        Beta = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.BETA, AmbientPress, T, CompArray,
                                               PipeObj(Pipe).AmbientFluidPhase, False, False, ""))

    End Select
  End Sub

  ''' <summary>
  ''' Calculates Churchill-Chu free convection h_external through pipe surface for VERT surface
  ''' </summary>
  ''' <param name="PipeIndex"></param>
  ''' <param name="TSurf"></param>
  ''' <param name="TAmb"></param>
  ''' <returns>h_external</returns>
  Private Function hc_correlation_ChurchillChu_Vertical(ByRef PipeIndex As Integer, ByRef TSurf As Double,
                                                        ByRef TAmb As Double)


    ' Properties are taken at the film temperature, the average of surface and ambient. The
    ' characteristic length is one wall section's length, the total length divided by NumSections.
    Dim Temperature As Single = CSng(CommonNumbers.Avg_D(TSurf, TAmb))
    Dim DynViscosity, Density, ThermalCond, NusseltNum,
        SpecificHeat, PrandtlNum, RayleighNum, GrashofNum, Beta As Single
    Dim CharacteristicLength As Single = (PipeObj(PipeIndex).LengthTotalFeet / (PipeObj(PipeIndex).PipeWallHT.NumSections))

    'Calculate Ambient properties at average of surf and amb temp
    CalcAmbientFluidProps(PipeIndex, Temperature, Density, DynViscosity, ThermalCond, SpecificHeat, Beta)

    GrashofNum = CalcGrashofNum_Amb(CharacteristicLength, DynViscosity, Density, Beta, TSurf, TAmb)

    PrandtlNum = CalcPrandtlNum_Amb(DynViscosity, SpecificHeat, ThermalCond)

    ' Rayleigh = Grashof × Prandtl. The vertical branch of CalcNusseltNum_Amb picks its form from
    ' this value.
    RayleighNum = GrashofNum * PrandtlNum

    'Update Free Convection Correlation
    NusseltNum = CalcNusseltNum_Amb(pipeExtConvectionEnum.FreeConvectionVert, 0.0!, PrandtlNum, RayleighNum)

    ' h = k·Nu / L, using the same section length that went into the Grashof number.
    Return CSng((ThermalCond * NusseltNum) / CharacteristicLength)
  End Function

  ''' <summary>
  ''' Calculates Churchill-Chu free convection h_external through pipe surface for Horiz surface
  ''' </summary>
  ''' <param name="PipeIndex"></param>
  ''' <param name="TSurf"></param>
  ''' <param name="TAmb"></param>
  ''' <returns>h_external</returns>
  Private Function hc_correlation_ChurchillChu_Horizontal(ByRef PipeIndex As Integer, ByRef TSurf As Double,
                                                          ByRef TAmb As Double)
    ' Properties are taken at the film temperature. The characteristic length is the outer
    ' diameter, including applied layers, rather than a section length.
    Dim Temperature As Single = CSng(CommonNumbers.Avg_D(TSurf, TAmb))
    Dim DynViscosity, Density, ThermalCond, NusseltNum,
        SpecificHeat, PrandtlNum, RayleighNum, GrashofNum, Beta As Single

    'calculate Ambient properties for average of amb and wall temp if heat is going from pipe to ambient
    CalcAmbientFluidProps(PipeIndex, Temperature, Density, DynViscosity, ThermalCond, SpecificHeat, Beta)

    'Update Characteristic length = pipe diameter
    Dim CharacteristicLength As Single = Calc_ODAmb(PipeObj(PipeIndex))

    GrashofNum = CalcGrashofNum_Amb(CharacteristicLength, DynViscosity, Density, Beta, TSurf, TAmb)

    PrandtlNum = CalcPrandtlNum_Amb(DynViscosity, SpecificHeat, ThermalCond)

    RayleighNum = GrashofNum * PrandtlNum

    'Update Free Convection Correlation
    NusseltNum = CalcNusseltNum_Amb(pipeExtConvectionEnum.FreeConvectionHoriz, 0.0!, PrandtlNum, RayleighNum)

    ' h = k·Nu / OD for free convection around a horizontal cylinder.
    Return CSng((ThermalCond * NusseltNum) / CharacteristicLength)
  End Function

  ''' <summary>
  ''' Calculates Churchil-Bernstein h_external through pipe surface
  ''' </summary>
  ''' <param name="PipeIndex"></param>
  ''' <param name="TSurf"></param>
  ''' <param name="TAmb"></param>
  ''' <returns>h_external</returns>
  Private Function hc_correlation_ChurchillBerstein(ByRef PipeIndex As Integer, ByRef TSurf As Double,
                                                    ByRef TAmb As Double)

    Dim Temperature As Single = CSng(CommonNumbers.Avg_D(TSurf, TAmb))
    Dim DynViscosity, Density, ThermalCond, NusseltNum, SpecificHeat,
        Velocity, PrandtlNum, ReynoldsNum, Beta As Single


    'calculate Ambient properties for average of amb and wall temp if heat is going from pipe to ambient
    CalcAmbientFluidProps(PipeIndex, Temperature, Density, DynViscosity, ThermalCond, SpecificHeat, Beta)


    'Ambient Velocity (ft/s) in converted units
    With PipeObj(PipeIndex)
      ' The ambient velocity is converted to ft/s so that it matches the foot-based diameter in
      ' the Reynolds number.
      Velocity = CSng(.AmbientFluidVelocity * Convert_to_FPS(.AmbientFluidVelocityUnits))
    End With

    'Update Characteristic length = pipe diameter
    Dim CharacteristicLength As Single = Calc_ODAmb(PipeObj(PipeIndex))

    PrandtlNum = CalcPrandtlNum_Amb(DynViscosity, SpecificHeat, ThermalCond)
    ' The Reynolds number is based on the outer diameter and the ambient properties at the film
    ' temperature. No Rayleigh number is needed for forced convection, so 0 is passed for it.
    ReynoldsNum = CSng(CalcReynoldsNum_Amb(Density, Velocity, CharacteristicLength, DynViscosity))

    'Update Forced Convection Correlation
    NusseltNum = CalcNusseltNum_Amb(pipeExtConvectionEnum.ForcedConvection,
                                           ReynoldsNum, PrandtlNum, 0.0!)

    Return CSng((ThermalCond * NusseltNum) / CharacteristicLength)


  End Function
#Region "Common Functions"
  ''' <summary>
  ''' Gr = ρ²·g·β·|Ts−Ta|·L³ / μ², with g = 32.17404 ft/s². The absolute difference makes the result
  ''' the same whether heat flows into or out of the pipe.
  ''' </summary>
  Private Function CalcGrashofNum_Amb(ByRef CharacteristicLength As Single, ByRef DynViscosity As Single,
                                      ByRef Density As Single, ByRef Beta As Single,
                                      ByRef SurfaceTemp As Single, ByRef AmbientTemp As Single) As Single
    'Calculates Grashof number, used to determine convection coefficient for "free" convection.

    'Update Grashof number for free convection

    Dim GrashofNum As Single = CSng(Density ^ 2.0! * 32.17404 * Beta * Math.Abs(SurfaceTemp - AmbientTemp) *
                                   CharacteristicLength ^ 3.0! / (DynViscosity ^ 2.0!))

    'ft-3  * ft-2 *  s-2 * R-1 * R  * ft3 / lbm2* s-2
    'lbm2/ft6 * ft-2 * R-1 * ft3 / lbm2
    Return GrashofNum

  End Function

  ''' <summary>
  ''' Returns the Nusselt number for the requested external mode. Forced convection reads only
  ''' Reynolds and Prandtl, free convection reads only Rayleigh and Prandtl, and any other mode
  ''' returns 0.
  ''' </summary>
  Private Function CalcNusseltNum_Amb(ByVal ExtConvectionType As pipeExtConvectionEnum, ByVal ReynoldsNum As Single,
                                      ByVal PrandtlNum As Single, ByVal RayleighNum As Single) As Single
    Dim NuVal As Single

    Select Case ExtConvectionType

      Case pipeExtConvectionEnum.ForcedConvection
        ' Churchill–Bernstein cross-flow form. The last factor, (1+(Re/282000)^(5/8))^(4/5),
        ' mainly raises Nu at high Reynolds numbers.
        NuVal = CSng(0.3 + (0.62 * ReynoldsNum ^ (1.0# / 2.0#) * PrandtlNum ^ (1.0# / 3.0#)) /
                   (1.0# + (0.4 / PrandtlNum) ^ (2.0# / 3.0#)) ^ (1.0# / 4.0#) *
                   ((1 + (ReynoldsNum / 282000.0#) ^ (5.0# / 8.0#)) ^ (4.0# / 5.0#)))

      Case pipeExtConvectionEnum.FreeConvectionHoriz
        ' Churchill–Chu horizontal cylinder: Nu = (0.6 + 0.387·Ra^(1/6) /
        ' (1+(0.559/Pr)^(9/16))^(8/27))².
        NuVal = CSng((0.6 + (0.387 * RayleighNum ^ (1.0# / 6.0#)) /
          ((1 + (0.559 / PrandtlNum) ^ (9.0# / 16.0#)) ^ (8.0# / 27.0#))) ^ 2)

      Case pipeExtConvectionEnum.FreeConvectionVert
        ' Below Ra 1e9 the laminar vertical form is used. For example, Ra 1e8 and Pr 0.7 give
        ' Ra^(1/4) = 100, a denominator of about 1.305 and Nu ≈ 0.68 + 51.3 ≈ 52.0. At 1e9 and
        ' above, the squared full-range form is used.
        If RayleighNum < 1000000000.0# Then
          NuVal = CSng((0.68 + (0.67 * (RayleighNum ^ (1.0# / 4.0#))) /
          ((1 + ((0.492 / PrandtlNum) ^ (9.0# / 16.0#))) ^ (4.0# / 9.0#))))
        Else
          NuVal = CSng((0.825 + (0.387 * (RayleighNum ^ (1.0# / 6.0#))) /
          ((1 + ((0.492 / PrandtlNum) ^ (9.0# / 16.0#))) ^ (8.0# / 27.0#))) ^ 2.0#)
        End If
    End Select
    Return NuVal
  End Function

  Private Function CalcPrandtlNum_Amb(ByRef DynViscosity As Single, ByRef SpecificHeat As Single,
                                      ByRef ThermalCond As Single) As Single
    ' Uses the same μ·Cp/k·3600 form as the interior Prandtl number, with Abs keeping it positive.
    Dim PrandtlNum As Single = CSng(Math.Abs(DynViscosity * SpecificHeat / ThermalCond * 3600.0))

    Return PrandtlNum
  End Function

  Private Function CalcReynoldsNum_Amb(ByRef Density As Single, ByRef Velocity As Single,
                                       ByRef PipeOD As Single, ByRef DynViscosity As Single)

    ' Re = ρ·V·D / μ, where D is the outer diameter passed by the caller.
    Dim ReynoldsNum As Single = (Density * Velocity * PipeOD / DynViscosity)
    Return ReynoldsNum
  End Function
#End Region

  Private Function hc_correlation_DEAD(ByRef ReynoldsNumber As Single,
                                   ByRef Visc As Single, ByRef SpecHeat As Single,
                             ByRef TCond As Single, ByRef diameter As Single, ByRef PrExponent As Single,
                             ByRef ReExponent As Single, ByRef NuConstant As Single) As Single


  End Function

  Friend Function HToP(ByRef PipeIndex As Integer, ByVal GPipe As Single, Optional ByRef OKZero As Boolean = True, Optional ByRef UsePartialPipe As Boolean = False) As Single


  End Function
#End Region

End Module 'SolveMod
