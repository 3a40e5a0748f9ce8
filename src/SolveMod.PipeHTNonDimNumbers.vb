' Computes heat-transfer dimensionless numbers for pipes and checks that compressor-map pumps run
' inside their maps, using solver results already stored on PipeObj and JctObj.
' UpdatePipeNonDimNumbersHT fills each open pipe's interior Prandtl and Nusselt numbers at both
' ends. For convection pipes whose ambient film uses an equation, it also fills exterior Reynolds,
' Prandtl, Nusselt and Grashof numbers from ambient fluid properties.
' CheckForDeadPipesWithHeatTransferInputs posts one message when a closed pipe still carries a
' heat-transfer model. ChkOperatingWithinCompressorMap reduces each compressor's flow and speed to
' map terms and posts low or high speed or flow messages. Option Strict Off lets the Object-typed
' jI index arrays and lets Double values narrow into Single variables without casts.
Option Strict Off
Option Explicit On

Imports System.Math
Imports EGIS.ShapeFileLib

Partial Module SolveMod


    ''' <summary>
    ''' Works pipe by pipe in two independent stages: interior numbers from the fluid state at each
    ''' end, then exterior numbers from the ambient fluid at the outer surface. Results are written
    ''' to PipeObj properties and nothing is returned. Locals are declared once for the whole loop,
    ''' so a value not reassigned for the current pipe still holds what an earlier pipe left.
    ''' </summary>
    Private Sub UpdatePipeNonDimNumbersHT()

        Dim p As Integer
        Dim PropTemp, PropPress As Double
        Dim Pramdtl_Int_Inlet, Pramdtl_Int_Outlet, Pramdtl_Ext_Inlet, Pramdtl_Ext_Outlet As Single
        Dim VISCO, VISCNC, BULKP, CPSC As Single
        Dim Nusselt_Int_Inlet, Nusselt_Int_Outlet, Nusselt_Ext_Inlet, Nusselt_Ext_Outlet As Single
        Dim ExtThermalK As Single
        Dim ConvCoeffLi, CoeffHSum, TransCoeffF, CoeffUKA As Single
        Dim Revnld_Ext_Inlet, Revnld_Ext_Outlet As Single
        Dim TotalCoeffUL As Single
        Dim JRes As Integer
        Dim ValsTemp(MaxPipeIndex) As Double
        Dim RevndAmb, PramdtlAmb, TILAmbD As Single

        Dim Grashof_Ext_Inlet, Grashof_Ext_Outlet, GrashofFreeDiam, Rayleigh As Single
        Dim Qforced, Qfree As Single
        Dim HMAmb As Single
        Dim Tamb, TAVG As Double
        Dim TIL, TILAmb, HM, RAMB, GAMA, VEL_Amb, PipeInsideAreaAmb As Single
        Dim ReynoldsConvection_Ext_Inlet, ReynoldsConvection_Ext_Outlet As Single

        Dim Z, ZS, ZH As Integer
        Dim ZTotalL As Single

        Dim RFOUT0 As Double
        Dim NuInterior As Single
        Dim Str As String
        Dim XTemp, YTemp, Nu_Est, one1, one2, Fixed_Range, Interp As Single
        Dim K_Interior As Single

        ' Nothing is computed when heat transfer is off or the solution method is linear theory or
        ' linearized, so the stored numbers keep whatever values they had before.
        If Not IsHeatTransferModeled() Then Exit Sub
        If SolutionData.SolutionMethod = SolutionMethodEnum.LinearTheory _
            Or SolutionData.SolutionMethod = SolutionMethodEnum.Linearized Then Exit Sub

        ' Pipe indexes run from 1; pipes with a non-empty PipeClosedBy are treated as dead and
        ' skipped in both stages.
        For p = 1 To MaxPipeIndex

            'skip dead pipes
            If Not String.IsNullOrEmpty(PipeObj(p).PipeClosedBy) Then Continue For

            With PipeObj(p)

                ' BuriedPipe gets interior numbers here but is not in the exterior condition
                ' below, so its exterior numbers are never set by this routine.
                If .HeatTransferModel = HT.Convection _
                    Or .HeatTransferModel = HT.Convection_HeatFlux _
                    Or .HeatTransferModel = HT.Convection_HeatTrace _
                    Or .HeatTransferModel = HT.BuriedPipe Then

                    'Inlet Calcs
                    RFOUT0 = PipeObj(p).OutputFlowPipe
                    ' The end temperature is passed through TemperatureLimit before any property
                    ' evaluation, so an out-of-range solver temperature does not reach the
                    ' property calls.
                    PropTemp = .OutputPipeTemperature(LOC_I)
                    PropTemp = TemperatureLimit(PropTemp)
                    PropPress = .OutputPressureStatic(LOC_I)
                    ' The inlet and outlet calls get the same pipe flow RFOUT0 and differ only in
                    ' the temperature and static pressure read at LOC_I or LOC_J.
                    CalcInteriorNuPrAndThermCond(p, PropTemp, PropPress, RFOUT0, Nusselt_Int_Inlet, Pramdtl_Int_Inlet, K_Interior)

                    'Outlet Calcs
                    PropTemp = .OutputPipeTemperature(LOC_J)
                    PropTemp = TemperatureLimit(PropTemp)
                    PropPress = .OutputPressureStatic(LOC_J)
                    ' K_Interior is an output of both calls, and this outlet call overwrites the
                    ' inlet value.
                    CalcInteriorNuPrAndThermCond(p, PropTemp, PropPress, RFOUT0, Nusselt_Int_Outlet, Pramdtl_Int_Outlet, K_Interior)

                    ' Interior results are stored only after both ends are computed, so both ends
                    ' are written together.
                    .Prandtl_Int_Inlet = Pramdtl_Int_Inlet
                    .Prandtl_Int_Outlet = Pramdtl_Int_Outlet
                    .Nusselt_Int_Inlet = Nusselt_Int_Inlet
                    .Nusselt_Int_Outlet = Nusselt_Int_Outlet
                End If
            End With

            ' Exterior numbers need one of the three convection models and an ambient-film
            ' resistance whose conductivity comes from an equation; other pipes keep their
            ' previous exterior values.
            If (PipeObj(p).HeatTransferModel = HT.Convection _
                Or PipeObj(p).HeatTransferModel = HT.Convection_HeatFlux _
                Or PipeObj(p).HeatTransferModel = HT.Convection_HeatTrace) _
                And PipeObj(p).HTResistance(HeatTransferResistance.AMBIENT_FILM).ConductivitySourceType = ConductivitySourceTypeEnum.EQUATION Then
                ' Positions 2 to 5 of HTResistanceOrder are scanned in order, and each applied
                ' entry overwrites JRes. JRes therefore ends as the applied resistance at the
                ' highest of these positions.
                For ZS = 2 To 5
                    If PipeObj(p).HTResistance(PipeObj(p).HTResistanceOrder(ZS)).Applied Then
                        JRes = PipeObj(p).HTResistanceOrder(ZS)
                    End If
                Next ZS

                ' Each outer layer pairs two output-variable indexes, 4/10, 5/11, 6/12 or 7/13.
                ' The first is read into TILAmbD and the second into HMAmb, both requested in deg.
                ' R. Any other JRes value leaves both unchanged.
                Select Case JRes
                    Case HeatTransferResistance.OUTER_LAYER_1
                        Call GetPipeHTOutputVars(ValsTemp, 4, "deg. R", p, False, True)
                        TILAmbD = CType(ValsTemp(p), Single)
                        Call GetPipeHTOutputVars(ValsTemp, 10, "deg. R", p, False, True)
                        HMAmb = CType(ValsTemp(p), Single)
                    Case HeatTransferResistance.OUTER_LAYER_2
                        Call GetPipeHTOutputVars(ValsTemp, 5, "deg. R", p, False, True)
                        TILAmbD = CType(ValsTemp(p), Single)
                        Call GetPipeHTOutputVars(ValsTemp, 11, "deg. R", p, False, True)
                        HMAmb = CType(ValsTemp(p), Single)
                    Case HeatTransferResistance.OUTER_LAYER_3
                        Call GetPipeHTOutputVars(ValsTemp, 6, "deg. R", p, False, True)
                        TILAmbD = CType(ValsTemp(p), Single)
                        Call GetPipeHTOutputVars(ValsTemp, 12, "deg. R", p, False, True)
                        HMAmb = CType(ValsTemp(p), Single)
                    Case HeatTransferResistance.OUTER_LAYER_4
                        Call GetPipeHTOutputVars(ValsTemp, 7, "deg. R", p, False, True)
                        TILAmbD = CType(ValsTemp(p), Single)
                        Call GetPipeHTOutputVars(ValsTemp, 13, "deg. R", p, False, True)
                        HMAmb = CType(ValsTemp(p), Single)
                End Select

                ' Ambient temperature is taken in Rankine to match the deg. R values read above.
                Tamb = PipeObj(p).AmbientTemperatureDegR

                If PipeObj(p).HTResistance(HeatTransferResistance.AMBIENT_FILM).Applied Then
                    ' The ambient film's ConvectionCoeff is converted to an integer and matched
                    ' against pipeExtConvectionEnum, so its value selects the forced, horizontal
                    ' free or vertical free correlation. An unmatched value skips straight to
                    ' storing results.
                    Select Case CInt(PipeObj(p).HTResistance(HeatTransferResistance.AMBIENT_FILM).ConvectionCoeff)
                        Case pipeExtConvectionEnum.ForcedConvection
                            'CALL CALCO BEGINS HERE - for the AMBIENT situation
                            'Prepare for starting CALCO

                            'Calculate tube diameter * surface area
                            PipeInsideAreaAmb = Calc_ODAmb(PipeObj(p))
                            ' TILAmbD and HMAmb are copied into TIL and HM, the names the property
                            ' and Grashof calls below use.
                            TILAmb = TILAmbD
                            HM = HMAmb
                            TIL = TILAmb
                            Tamb = (Tamb + Tamb) / 2.0
                            'Calculate viscosity for convection, setting RHO = 0 in order to short-circuit CoCalcProps
                            'a better way would be to call CalcRhoTHandFriends
                            TAVG = CommonNumbers.Avg_D(TIL, Tamb)
                            RAMB = 0.0!
                            ' Ambient properties are evaluated at TAVG, formed from the surface
                            ' value TIL and the ambient temperature. CPSC, VISCO, BULKP, VISCNC
                            ' and GAMA come back through the argument list.
                            Call CalcAmbientFluidProps(p, TAVG, RAMB, CPSC, VISCO, BULKP, VISCNC, GAMA)
                            ' RAMB is set to zero again after the property call, so the Reynolds
                            ' calculation always receives zero for it in the forced case.
                            RAMB = 0.0!
                            ' The stored ambient velocity is multiplied by the Convert_to_FPS
                            ' factor for its units, giving feet per second.
                            VEL_Amb = PipeObj(p).AmbientFluidVelocity * Convert_to_FPS(PipeObj(p).AmbientFluidVelocityUnits)
                            ' Reynolds is built from viscosity, velocity, the outer dimension from
                            ' Calc_ODAmb and RAMB.
                            Revnld_Ext_Inlet = CalcReynoldsNum_Amb(VISCO, VEL_Amb, PipeInsideAreaAmb, RAMB)
                            'Particle velocity is zero
                            PramdtlAmb = CalcPrandtlNum_Amb(CPSC, VISCNC, BULKP)
                            ExtThermalK = GetSpecialOutputFlags(3, False)
                            Nusselt_Ext_Inlet = ExtThermalK * PramdtlAmb
                            ' The forced-convection correlation gets Reynolds and Prandtl, with
                            ' zero in the Rayleigh slot, and its result is the Nusselt number kept
                            ' for the inlet.
                            Nusselt_Ext_Inlet = CalcNusseltNum_Amb(pipeExtConvectionEnum.ForcedConvection, Revnld_Ext_Inlet, PramdtlAmb, 0.0)

                            'Outlet
                            'CALL CALCO BEGINS HERE - for the AMBIENT situation
                            'Prepare for starting CALCO

                            'Calculate tube diameter * surface area
                            PipeInsideAreaAmb = Calc_ODAmb(PipeObj(p))
                            ' The outlet pass uses the same TILAmbD, HMAmb, ambient temperature
                            ' and velocity as the inlet pass, so it differs only if the called
                            ' routines return different values for the same inputs.
                            TILAmb = TILAmbD
                            HM = HMAmb
                            TIL = TILAmb
                            Tamb = (Tamb + Tamb) / 2.0
                            'Calculate viscosity for convection, setting RHO = 0 in order to short-circuit CoCalcProps
                            'a better way would be to call CalcRhoTHandFriends
                            TAVG = CommonNumbers.Avg_D(TIL, Tamb)
                            RAMB = 0.0!
                            Call CalcAmbientFluidProps(p, TAVG, RAMB, CPSC, VISCO, BULKP, VISCNC, GAMA)
                            RAMB = 0.0!
                            VEL_Amb = PipeObj(p).AmbientFluidVelocity * Convert_to_FPS(PipeObj(p).AmbientFluidVelocityUnits)
                            Revnld_Ext_Outlet = CalcReynoldsNum_Amb(VISCO, VEL_Amb, PipeInsideAreaAmb, RAMB)
                            'Particle velocity is zero
                            PramdtlAmb = CalcPrandtlNum_Amb(CPSC, VISCNC, BULKP)
                            ExtThermalK = GetSpecialOutputFlags(3, False)
                            Nusselt_Ext_Outlet = ExtThermalK * PramdtlAmb
                            Nusselt_Ext_Outlet = CalcNusseltNum_Amb(pipeExtConvectionEnum.ForcedConvection, Revnld_Ext_Outlet, PramdtlAmb, 0.0)

                        ' Horizontal free convection uses the outer dimension from Calc_ODAmb as
                        ' the Grashof length and passes no Reynolds number to the correlation.
                        Case pipeExtConvectionEnum.FreeConvectionHoriz
                            'Calculate tube diameter * surface area
                            PipeInsideAreaAmb = Calc_ODAmb(PipeObj(p))
                            TILAmb = TILAmbD
                            HM = HMAmb
                            TIL = TILAmb

                            'short circuit to CoCalcProps
                            TAVG = CommonNumbers.Avg_D(TIL, Tamb)

                            'Calculate density at zero particle velocity
                            Call CalcAmbientFluidProps(p, TAVG, RAMB, CPSC, VISCO, BULKP, VISCNC, GAMA)

                            ExtThermalK = GetSpecialOutputFlags(3, False)
                            Revnld_Ext_Inlet = ExtThermalK
                            PramdtlAmb = CalcPrandtlNum_Amb(CPSC, VISCNC, BULKP)
                            ' Grashof is formed from the length, both viscosities, GAMA and the
                            ' surface values HM and TIL, so it depends on the layer values chosen
                            ' in the Select above.
                            Grashof_Ext_Inlet = CalcGrashofNum_Amb(PipeInsideAreaAmb, VISCNC, VISCO, GAMA, HM, TIL)
                            ' Rayleigh is Grashof times Prandtl; for example, Grashof 2.0e6 with
                            ' Prandtl 0.7 gives 1.4e6, which is the only flow input the
                            ' free-convection correlation receives.
                            Rayleigh = Grashof_Ext_Inlet * PramdtlAmb

                            Nusselt_Ext_Inlet = CalcNusseltNum_Amb(pipeExtConvectionEnum.FreeConvectionHoriz, 0, PramdtlAmb, Rayleigh)

                            'Outlet
                            'Calculate tube diameter * surface area
                            PipeInsideAreaAmb = Calc_ODAmb(PipeObj(p))
                            TILAmb = TILAmbD
                            HM = HMAmb
                            TIL = TILAmb

                            'short circuit to CoCalcProps
                            TAVG = CommonNumbers.Avg_D(TIL, Tamb)

                            'Calculate density at zero particle velocity
                            Call CalcAmbientFluidProps(p, TAVG, RAMB, CPSC, VISCO, BULKP, VISCNC, GAMA)

                            ' ExtThermalK is not read again for the outlet, so the inlet pass's
                            ' value is reused.
                            Revnld_Ext_Outlet = ExtThermalK
                            PramdtlAmb = CalcPrandtlNum_Amb(CPSC, VISCNC, BULKP)
                            Grashof_Ext_Outlet = CalcGrashofNum_Amb(PipeInsideAreaAmb, VISCNC, VISCO, GAMA, HM, TIL)
                            Rayleigh = Grashof_Ext_Outlet * PramdtlAmb

                            Nusselt_Ext_Outlet = CalcNusseltNum_Amb(pipeExtConvectionEnum.FreeConvectionHoriz, 0, PramdtlAmb, Rayleigh)

                        ' Vertical free convection measures Grashof over a section length rather
                        ' than the diameter. For example, a 100 ft pipe with 4 wall sections gives
                        ' ZTotalL = 25 ft. Because / is floating-point division in VB, zero
                        ' sections gives an infinite length instead of an exception.
                        Case pipeExtConvectionEnum.FreeConvectionVert
                            'Calculate tube diameter * surface area
                            'area is drawn for the PipeWall length so HTDrawnLength need to be divided, not PipeLength
                            ZTotalL = PipeObj(p).LengthTotalFeet / PipeObj(p).PipeWallHT.NumSections
                            PipeInsideAreaAmb = Calc_ODAmb(PipeObj(p))
                            TILAmb = TILAmbD
                            HM = HMAmb
                            TIL = TILAmb

                            'short circuit to CoCalcProps
                            TAVG = CommonNumbers.Avg_D(TIL, Tamb)

                            'Calculate density at zero particle velocity
                            Call CalcAmbientFluidProps(p, TAVG, RAMB, CPSC, VISCO, BULKP, VISCNC, GAMA)

                            ExtThermalK = GetSpecialOutputFlags(3, False)
                            Revnld_Ext_Inlet = ExtThermalK
                            PramdtlAmb = CalcPrandtlNum_Amb(CPSC, VISCNC, BULKP)
                            ' ZTotalL replaces the outer dimension here, so Calc_ODAmb's result is
                            ' computed but not used for this Grashof number.
                            Grashof_Ext_Inlet = CalcGrashofNum_Amb(ZTotalL, VISCNC, VISCO, GAMA, HM, TIL)
                            Rayleigh = Grashof_Ext_Inlet * PramdtlAmb

                            Nusselt_Ext_Inlet = CalcNusseltNum_Amb(pipeExtConvectionEnum.FreeConvectionVert, 0, PramdtlAmb, Rayleigh)

                            'Outlet
                            'Calculate tube diameter * surface area
                            'area is drawn for the PipeWall length so HTDrawnLength need to be divided, not PipeLength
                            ZTotalL = PipeObj(p).LengthTotalFeet / PipeObj(p).PipeWallHT.NumSections
                            PipeInsideAreaAmb = Calc_ODAmb(PipeObj(p))
                            TILAmb = TILAmbD
                            HM = HMAmb
                            TIL = TILAmb

                            'short circuit to CoCalcProps
                            TAVG = CommonNumbers.Avg_D(TIL, Tamb)

                            'Calculate density at zero particle velocity
                            Call CalcAmbientFluidProps(p, TAVG, RAMB, CPSC, VISCO, BULKP, VISCNC, GAMA)

                            Revnld_Ext_Outlet = ExtThermalK
                            PramdtlAmb = CalcPrandtlNum_Amb(CPSC, VISCNC, BULKP)
                            Grashof_Ext_Outlet = CalcGrashofNum_Amb(ZTotalL, VISCNC, VISCO, GAMA, HM, TIL)
                            Rayleigh = Grashof_Ext_Outlet * PramdtlAmb

                            Nusselt_Ext_Outlet = CalcNusseltNum_Amb(pipeExtConvectionEnum.FreeConvectionVert, 0, PramdtlAmb, Rayleigh)

                            '--- CALL CALCO ENDS HERE - scalar and vector variables are brought back into solver names
                    End Select

                    ' Both ends' Prandtl number comes from PramdtlAmb, which holds the outlet
                    ' pass's value. In the forced case, Grashof is not computed and keeps whatever
                    ' value is left in the locals.
                    With PipeObj(p)
                        .Reynolds_Ext_Inlet = Revnld_Ext_Inlet
                        .Reynolds_Ext_Outlet = Revnld_Ext_Outlet
                        .Prandtl_Ext_Inlet = PramdtlAmb
                        .Prandtl_Ext_Outlet = PramdtlAmb
                        .Nusselt_Ext_Inlet = Nusselt_Ext_Inlet
                        .Nusselt_Ext_Outlet = Nusselt_Ext_Outlet
                        .Grashof_Ext_Inlet = Grashof_Ext_Inlet
                        .Grashof_Ext_Outlet = Grashof_Ext_Outlet
                    End With
                End If
            End If
        Next p

    End Sub
    ''' <summary>
    ''' Scans only closed pipes, and on the first one that still has a heat-transfer model it posts
    ''' one message and stops, so several such pipes still yield a single message.
    ''' </summary>
    Public Sub CheckForDeadPipesWithHeatTransferInputs()
        Dim p As Integer
        Dim Msg As List(Of String)

        ' Uses the same gate as UpdatePipeNonDimNumbersHT, so the check runs exactly when the
        ' update routine would run.
        If Not IsHeatTransferModeled() Then Exit Sub
        If SolutionData.SolutionMethod = SolutionMethodEnum.LinearTheory _
            Or SolutionData.SolutionMethod = SolutionMethodEnum.Linearized Then Exit Sub

        For p = 1 To MaxPipeIndex
            ' The test is the inverse of the update loop: open pipes are skipped here, because
            ' only closed pipes matter.
            If String.IsNullOrEmpty(PipeObj(p).PipeClosedBy) Then Continue For

            ' Under Option Strict Off the integer model value is read as a Boolean, so any model
            ' other than zero triggers the message.
            If CInt(PipeObj(p).HeatTransferModel) Then
                Msg = New List(Of String)
                ' The message carries an empty list and -1 in place of a junction number, so it
                ' names no particular pipe.
                MessageManager.addMessage(MessageMgr.messageTypeEnum.DeadPipesWithHeatTransferInputs, Msg, -1, False)
                Exit For
            End If
        Next p
    End Sub

    ''' <summary>
    ''' For each compressor-map pump, converts mass flow and speed to the map's reduced form. It
    ''' finds the two configurations whose speeds bracket the reduced speed and compares reduced
    ''' flow with the flow limits interpolated between their data sets. Each out-of-range condition
    ''' posts a MessageManager message, and nothing is changed on the pump.
    ''' </summary>
    Private Sub ChkOperatingWithinCompressorMap()
        Dim jI As Object
        Dim I, jJ, L As Integer
        Dim Reduced_Flow, Reduced_N, Inlet_Pressure_Stag As Double
        Dim Inlet_Temp_Stag, Runout_Reduced_Speed As Double
        Dim Ref_Pressure, Ref_Temp As Double
        Dim Mass_Flow As Double
        Dim Speed As Double
        Dim Mapmode As CompressorMapTypeEnum
        Dim K As Integer
        Dim XSpecGraphRPMS As Double
        Dim KLo As Integer
        Dim MapName1, MapName2 As String
        Dim LData1, LData2 As Integer
        Dim RPM_Map1, RPM_Map2 As Single

        Dim LowMinFlow, LowReducedN, LowHighFlow As Double
        Dim HighMinFlow, HighReducedN, HighHighFlow As Double
        Dim ElvMapFlow As Double
        Dim Msg As List(Of String)

        'Loop through all pumps to determine flow and speed
        For j As Integer = 1 To MaxJctIndex
            ' Only pump junctions of the CompressorMap category that are not flagged
            ' SpecialCondition are checked.
            If JctObj(j).JctType <> JunctionTypeEnum.PUMP Then Continue For
            If JctObj(j).JPump.PumpCategory <> PumpCategoryENUM.CompressorMap Then Continue For
            If JctObj(j).SpecialCondition Then Continue For

            ' Flow per pump is the flow in the junction's first pipe divided by the number of
            ' parallel pumps; for example, 30 split over 3 pumps gives 10.
            Mass_Flow = (PipeObj(JctObj(j).PipeIndex(1)).OutputFlowPipe / JctObj(j).JPump.NumberParallelPumps)
            ' The sign of the flow picks the upstream pipe: for reversed flow the LOC_J pipe
            ' becomes the inlet, so stagnation conditions are always read on the side the flow
            ' enters from.
            If Mass_Flow >= 0.0# Then
                jI = JctObj(j).PipeIndex(LOC_I)
                jJ = JctObj(j).PipeIndex(LOC_J)
            Else
                jI = JctObj(j).PipeIndex(LOC_J)
                jJ = JctObj(j).PipeIndex(LOC_I)
            End If
            ' L is the end of the inlet pipe that meets this junction, so the pressure and
            ' temperature below are the values at the pump face.
            L = FindPipeEndpoint(jI, j)

            Inlet_Pressure_Stag = PipeObj(jI).OutputPressureStag(L)
            Inlet_Temp_Stag = PipeObj(jI).OutputTemperatureStag(L)

            ' Actual speed is the rated RPM scaled by the Speed factor, for example 3600 times 0.9
            ' gives 3240.
            Speed = JctObj(j).JPump.RatedPumpSpeedRPM * JctObj(j).JPump.Speed

            With JctObj(j).JPump
                Mapmode = .PumpConfig(.CurrentConfig).CompressorMapType
                Select Case Mapmode
                    Case CompressorMapTypeEnum.TYPE_CORRECTED
                        Ref_Pressure = .compressorReferenceInletConditions.pressure
                        Ref_Temp = .compressorReferenceInletConditions.temperature
                        ' Corrected flow scales by the square root of the temperature ratio and
                        ' the inverse pressure ratio. For example, a temperature ratio of 1.21
                        ' (root 1.1) and a pressure ratio Pref/Pin of 0.5 turn a flow of 10 into
                        ' 5.5, and speed 3240 becomes about 2945.5.
                        Reduced_Flow = Abs(Mass_Flow) * Sqrt(Inlet_Temp_Stag / Ref_Temp) * (Ref_Pressure / Inlet_Pressure_Stag)
                        Reduced_N = Speed / Sqrt(Inlet_Temp_Stag / Ref_Temp)
                    Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                        ' The nondimensional form uses the raw stagnation temperature and pressure
                        ' with no reference state.
                        Reduced_Flow = Abs(Mass_Flow) * Sqrt(Inlet_Temp_Stag) / Inlet_Pressure_Stag
                        Reduced_N = Speed / Sqrt(Inlet_Temp_Stag)
                End Select

                ' K becomes the first configuration whose speed is at or above the reduced speed,
                ' and stays 0 if none is. The bracketing below treats configurations as ordered by
                ' increasing RPM.
                K = 0
                For I = 1 To .NumConfigs
                    Select Case Mapmode
                        Case CompressorMapTypeEnum.TYPE_CORRECTED
                            XSpecGraphRPMS = JctObj(j).JPump.PumpConfig(I).RPM
                        Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                            ' For nondimensional maps, each configuration RPM is divided by the
                            ' square root of 1.0 in the reference temperature units converted to
                            ' deg. R, putting map speeds in the same terms as Reduced_N.
                            XSpecGraphRPMS = JctObj(j).JPump.PumpConfig(I).RPM / Sqrt(Units_Mod.ConvertTemperature(1.0F, JctObj(j).JPump.RefInletTemperatureUnits, "deg. R"))
                    End Select
                    If Reduced_N <= XSpecGraphRPMS Then
                        K = I
                        Exit For
                    End If
                Next I
                ' K = 1 means the reduced speed is at or below the lowest map speed. Only the
                ' low-speed message is posted, and the flow checks in the Else branch are skipped
                ' for this pump.
                If K = 1 Then   'too low
                    KLo = 1
                    K = 2
                    Msg = New List(Of String)
                    Msg.Add(JctObj(j).NumberAndName(False, 1, False))
                    Msg.Add(CStr(Mapmode))
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CompressorMapLowSpeed, Msg, JctObj(j).Number, False)
                ElseIf K = 0 Then   'too high
                    KLo = JctObj(j).JPump.NumConfigs - 1
                    K = JctObj(j).JPump.NumConfigs
                    Msg = New List(Of String)
                    Msg.Add(JctObj(j).NumberAndName(False, 1, False))
                    msg.Add(cstr(Mapmode))
                    call MessageManager.addMessage( MessageMgr.messageTypeEnum.CompressorMapHighSpeed, Msg,JctObj(j).Number, False )
                Else
                    ' Otherwise configurations KLo and K bracket the reduced speed, and their raw
                    ' data sets are looked up by file name.
                    KLo = K - 1
                    MapName1 = JctObj(j).Jpump.PumpConfig(KLo).RAWDataFileName
                    LData1 = RawDataManager.GetDataSetIndex(MapName1)
                    MapName2 = JctObj(j).Jpump.PumpConfig(K).RAWDataFileName
                    LData2 = RawDataManager.GetDataSetIndex(MapName2)
                    ' The flow checks run only when both data sets are found with an index above
                    ' zero; otherwise the pump passes silently.
                    If (LData1 > 0) _
                    AndAlso (LData2 > 0) Then   'both maps exist and are loaded
                        Select Case Mapmode
                            Case CompressorMapTypeEnum.TYPE_CORRECTED
                                RPM_Map1 = JctObj(j).Jpump.PumpConfig(KLo).RPM
                                RPM_Map2 = JctObj(j).Jpump.PumpConfig(K).RPM
                            Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                                RPM_Map1 = JctObj(j).Jpump.PumpConfig(KLo).RPM / Sqrt(Units_Mod.ConvertTemperature(1.0F, JctObj(j).JPump.RefInletTemperatureUnits, "deg. R"))
                                RPM_Map2 = JctObj(j).Jpump.PumpConfig(K).RPM / Sqrt(Units_Mod.ConvertTemperature(1.0F, JctObj(j).JPump.RefInletTemperatureUnits, "deg. R"))
                        End Select

                        'to protect the code from slightly different X values in the different maps, a check is performed
                        Dim X_LowMap, X_HighMap As Double

                        ' The first X point of each data set is taken as that map's minimum flow.
                        X_LowMap = RawDataManager(LData1).XValueSolverUnits(1)
                        X_HighMap = RawDataManager(LData2).XValueSolverUnits(1)
                        ' When both maps share the same minimum flow it is used directly.
                        ' Otherwise it is interpolated by where Reduced_N lies between RPM_Map1
                        ' and RPM_Map2.
                        If X_LowMap = X_HighMap Then
                            LowMinFlow = X_LowMap
                        Else
                            LowMinFlow = Interpolate_Y_Double(Reduced_N, RPM_Map1, RPM_Map2, X_LowMap, X_HighMap)
                        End If

                        If Reduced_Flow < LowMinFlow Then
                            Msg = New List(Of String)
                            Msg.Add(JctObj(j).NumberAndName(False, 1, False))
                            Msg.Add(CStr(Mapmode))
                            MessageManager.addMessage(MessageMgr.messageTypeEnum.CompressorMapLowFlow, Msg, JctObj(j).Number, False)
                        Else
                            'check high flow only if the pump flow is greater than the lowest flow in the map...
                            If JctObj(j).JPump.PumpConfig(KLo).RunoutFlow > 0 Then Continue For 'no need to check if runout flow is defiend. 
                            If JctObj(j).JPump.PumpConfig(K).RunoutFlow > 0 Then Continue For 'no need to check if runout flow is defiend. 

                            ' The last X point of each data set, at index NumDataPoints, is taken
                            ' as that map's highest flow. It is interpolated the same way as the
                            ' minimum.
                            X_LowMap = RawDataManager(LData1).XValueSolverUnits(RawDataManager(LData1).NumDataPoints)
                            X_HighMap = RawDataManager(LData2).XValueSolverUnits(RawDataManager(LData2).NumDataPoints)

                            If X_LowMap = X_HighMap Then
                                HighMinFlow = X_LowMap
                            Else
                                HighMinFlow = Interpolate_Y_Double(Reduced_N, RPM_Map1, RPM_Map2, X_LowMap, X_HighMap)
                            End If

                            ' Flow above the interpolated highest flow posts the high-flow
                            ' message. Low and high flow are exclusive, so at most one flow
                            ' message is posted per pump.
                            If Reduced_Flow > HighMinFlow Then
                                Msg = New List(Of String)
                                Msg.Add(JctObj(j).NumberAndName(False, 1, False))
                                Msg.Add(CStr(Mapmode))
                                MessageManager.addMessage(MessageMgr.messageTypeEnum.CompressorMapHighFlow, Msg, JctObj(j).Number, False)
                            End If
                        End If
                    End If
                End If
            End With
        Next j
    End Sub

End Module
