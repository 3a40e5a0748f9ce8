' Prepares a pump or compressor junction's solver state, converts its solver results to user units
' and rescales its curves. SetupInitialSolverData runs first. It clears the transient warning
' flags, writes the reference density and reference inlet conditions onto the parent junction,
' initializes the solver variables and reconciles the GSC bounds. The reporting methods read the
' solver fields (speed, flow, head, pressure rise, suction and discharge pressure) and convert
' them to user units, calling getDensity to turn mass flow into volume flow. The curve routines
' scale raw data sets by speed, impeller ratio and density, and CalcNPSHR and the efficiency
' functions evaluate per-configuration curves. Density lookups go through JctObj(ParentJctIndex)
' and its connected pipes, so the junction and pipes must be set up before these methods run.
Imports System.Math
Partial Friend Class Pump

    '*****************************************************************
    Public Sub SetupInitialSolverData(SolverType As analysisTypeEnum)
        ' Resets the seven transient warning flags so warnings from an earlier run do not carry
        ' into this one. It then brings dependent settings into line before UpdateControlSettings
        ' and InitializeSolverVariables are called. The reference density and inlet conditions are
        ' written to the junction first, so they already hold the current settings when those two
        ' calls run.
        Dim NewVal As Integer
        Dim ControlLowerBoundSolver As Single
        Dim ControlUpperBoundSolver As Single

        TransWarnFlag_StandPumpCurveReverseFlow = False
        TransWarnFlag_FourQuadForcedToBEP = False
        TransWarnFlag_PDPumpAddedNegativeDP = False
        TransWarnFlag_EffOver100Percent = False
        TransWarnFlag_NegativePower = False
        TransWarnFlag_SPCEndOfCurveExceeded = False
        TransWarnFlag_SPCNegativeHeadRegion = False
        'For specific pump types, enforce reasonable variable settings
        If Me.PumpType <> PumpTypeEnum.PumpTypeCurve Then
            ' Only non-curve pump types are affected. With Hydraulic Institute viscosity
            ' correction they are forced to the GPM-based maximum efficiency type, whatever was
            ' chosen before.
            If Me.ViscosityCorrection = ViscCorrEnum.HydraulicInstitute Then
                MaxEfficiencyType = MaxEfficiencyEnum.maxEfficiencyTypeGPM
            End If
        End If
        ' The junction's CurveRefDensitySolver is only set when a parent junction exists. The
        ' value -1 marks no correction and is also used when the user units cannot be resolved.
        ' The water value and the converted user value are both in lbm/ft³, the unit that
        ' Convert_To_lbm_ft3 produces.
        If Me.ParentJctIndex > 0 Then
            With JctObj(Me.ParentJctIndex)
                'ensure class variables match current settings
                Select Case Me.RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        .CurveRefDensitySolver = -1
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        .CurveRefDensitySolver = 62.375
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        If (UnitsExist(Me.RefDensityUserUnits)) Then
                            .CurveRefDensitySolver = Me.RefDensityUserValue * Convert_To_lbm_ft3(Me.RefDensityUserUnits)
                        Else
                            .CurveRefDensitySolver = -1
                        End If
                End Select
                ' The AFDD pressure type reads the reference inlet conditions by the non-map path,
                ' which fills pressure, temperature, gas constant and gamma. Centrifugal
                ' compressors use the map path, which sets only pressure and temperature. The AFDD
                ' test comes first, so a centrifugal compressor with the AFDD pressure type takes
                ' the non-map path.
                If (Me.PressureType = PressureTypeEnum.PowerTypeAFDD) Then
                    getReferenceInletConditions(False)
                ElseIf (Me.PumpCategory = PumpCategoryEnum.PumpCategoryCentrifugalCompressor) Then
                    getReferenceInletConditions(True)
                End If
            End With
        End If

        UpdateControlSettings()

        Dim lResize As Boolean = True
        InitializeSolverVariables(lResize)

        ' For the XTS transient solver, TransientExists follows whether column 1 of the first
        ' transient data set varies. Any TransientSpecialCondition of 1 or more turns the
        ' transient off regardless of the data. Other solver types leave TransientExists as it
        ' was.
        If SolverType = analysisTypeEnum.analysisTypeTransientXTS Then
            If (Me.TransientSpecialCondition < 1) Then
                Me.TransientExists = Me.mvarTransientData(0).YDataVaries(1)
            Else
                Me.TransientExists = False
            End If
        End If

        ' The integral check valve starts closed unless the parent junction reports the open
        ' state, so every other junction status counts as closed.
        If (JctObj(Me.ParentJctIndex).GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusOpen) Then
            Me.IntegralCheckValveClosed = False
        Else
            Me.IntegralCheckValveClosed = True
        End If

        Select Case Me.PumpType
            Case PumpTypeEnum.PumpTypeCurve
        End Select

        ' update the Junction Control limit solver Variables and check them against the GSC bound object variables
        If (Me.ParentJctIndex > 0) And (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then

            ' GSC variable type 4 is looked up by junction number to get the variable index
            ' NewVal, whose bound fields are checked below.
            If (JctObj(Me.ParentJctIndex).IsGSCVariableTypeUsed(4)) Then

                NewVal = GlobalDeclarations.GSCManager.GetVarIndexForJunction(GlobalDeclarations.JctObj(Me.ParentJctIndex).Number, 4)

                ' For ALL Non-PRV devices, check if the current control is between the upper and lower bounds boundaries
                With (GlobalDeclarations.GSCManager.VariableObj(NewVal))

                    '.Value is in SI Units
                    ControlLowerBoundSolver = .BoundLower   'the bound lower is in SIUnits - unlike variable value itself
                    ControlUpperBoundSolver = .BoundUpper

                    ' already in SI units
                    If (ControlLowerBoundSolver < GetSpecialOutputFlags(3, False)) Then
                        ControlLowerBoundSolver = 0
                    End If

                    ' already in SI units
                    If (ControlUpperBoundSolver < GetSpecialOutputFlags(3, False)) Then
                        ControlUpperBoundSolver = 0
                    End If

                    Select Case Me.ControlType
                        Case ControlTypeEnum.ctCONTROL_SPEED
                        Case ControlTypeEnum.ctCONTROL_DISCHARGE_HEAD
                        Case ControlTypeEnum.ctCONTROL_FLOW
                    End Select


                    ' When a stored bound is below GetSpecialOutputFlags(0, False), its solver
                    ' copy is set to GetSpecialOutputFlags(3, False). Bounds at or above that
                    ' value leave the solver copies untouched here.
                    If (.BoundLower < GetSpecialOutputFlags(0, False)) Then
                        .BoundLowerSolver = GetSpecialOutputFlags(3, False)
                    End If

                    If (.BoundUpper < GetSpecialOutputFlags(0, False)) Then
                        .BoundUpperSolver = GetSpecialOutputFlags(3, False)
                    End If

                End With

            End If

        End If

        ' Fans get total-temperature stagnation, isentropic thermal efficiency and no integral
        ' check valve. This runs last, after IntegralCheckValveClosed has been set from the
        ' junction state, so these settings replace whatever was chosen earlier.
        If (Me.PumpCategory = PumpCategoryEnum.Fan) Then
            Me.Stagnation = StagnationEnum.TotalTemp
            Me.ThermalEffType = ThermalEffEnum.ThermalEffTypeIsentropic
            Me.IntegralCheckValve = False
        End If

    End Sub

    '*****************************************************************
    Private Sub getReferenceInletConditions(isCompressorMap As Boolean)
        ' Fills compressorReferenceInletConditions with pressure in psia and temperature in
        ' degrees Rankine. For a compressor map only those two fields are written. Otherwise
        ' specificGasConstant and gamma are also computed, so with isCompressorMap True they keep
        ' their earlier values.
        Dim Tavg As Double
        Dim CurrCp As Double
        Dim CurrCv As Double

        With compressorReferenceInletConditions
            If isCompressorMap Then
                .pressure = ConvertPressure(Me.RefInletPressure, Me.RefInletPressureUnits, "psia", -1)
                .temperature = ConvertTemperature(Me.RefInletTemperature, Me.RefInletTemperatureUnits, "deg. R")
            Else
                ' ISO conditions use 14.7 psia and 518.67 deg. R directly. Any other type converts
                ' the user's reference pressure and temperature into those same units.
                If Me.RefInletConditionsType = refInletConditionsEnum.ISO Then
                    .pressure = 14.7
                    .temperature = 518.67
                Else
                    .pressure = ConvertPressure(Me.RefInletPressure, Me.RefInletPressureUnits, "psia", -1)
                    .temperature = ConvertTemperature(Me.RefInletTemperature, Me.RefInletTemperatureUnits, "deg. R")
                End If

                ' constant
                .specificGasConstant = 0.06855

                ' variable
                Tavg = .temperature * 5 / 9
                ' Tavg is the Rankine temperature times 5/9, which gives kelvin. Cp is a quadratic
                ' in Tavg, Cv is Cp minus the gas constant, and gamma is Cp/Cv. At ISO conditions
                ' Tavg is 288.15, so Cp ≈ 0.2309036 + 0.0061198 + 0.0017990 ≈ 0.2388224, Cv ≈
                ' 0.1702724 and gamma ≈ 1.4026.
                CurrCp = 0.2309036 + (2.123811 * 10 ^ -5) * Tavg + (2.166666 * 10 ^ -8) * Tavg ^ 2
                CurrCv = CurrCp - .specificGasConstant
                .gamma = CurrCp / CurrCv
            End If

        End With


    End Sub

    '*****************************************************************
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
        ' Converts one solver result to user units and returns it. The units come back through
        ' ReturnUnits and the raw solver-unit value through SolverValue. ReturnUnits is cleared
        ' first, so any path that sets nothing returns 0 with empty units. In XTS mode nothing is
        ' reported unless TransientExists is set. In GSC mode, GSCParameter picks the quantity.
        Dim OutVal As Single
        Dim TempVal As Single

        ReturnUnits = ""
        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeXTS
                If Me.TransientExists Then

                    ' Uncontrolled curve pumps report speed as a percent, so a SpeedSolver of 0.85
                    ' returns 85 with units "Percent".
                    If (Me.PumpType = PumpTypeEnum.PumpTypeCurve) And (Me.ControlType = ControlTypeEnum.ctNONE) Then
                        SolverValue = Me.SpeedSolver
                        OutVal = SolverValue * 100
                        ReturnUnits = "Percent"
                    ElseIf (Me.PumpType = PumpTypeEnum.PumpTypeCurve) And (Me.ControlType > ControlTypeEnum.ctNONE) Then

                        ReturnUnits = Me.ControlUnits
                        ' The controlled quantity is reported in ControlUnits. Volume flow is the
                        ' solver mass flow divided by the average density from getDensity().
                        ' Pressures are passed to ConvertPressure with the ambient pressure at the
                        ' junction elevation on that side: index 2 for discharge, 1 for suction.
                        ' The speed and discharge-head cases set no value, so they return 0.
                        Select Case Me.ControlType
                            Case ControlTypeEnum.ctCONTROL_FLOW
                                SolverValue = Me.PumpFlowSolver / getDensity()
                                OutVal = SolverValue * Convert_From_CFS(Me.ControlUnits)
                            Case ControlTypeEnum.ctCONTROL_MASS_FLOW
                                SolverValue = Me.PumpFlowSolver
                                OutVal = SolverValue * Convert_from_lbm_s(Me.ControlUnits, -1, -1, -1)
                            Case ControlTypeEnum.ctCONTROL_SPEED
                            Case ControlTypeEnum.ctCONTROL_DISCHARGE_PRESS
                                SolverValue = Me.DischargePressureSolver
                                TempVal = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(Me.ParentJctIndex).JctElevation(2), 0)
                                OutVal = ConvertPressure(SolverValue, "", Me.ControlUnits, TempVal)
                            Case ControlTypeEnum.ctCONTROL_DISCHARGE_HEAD
                            Case ControlTypeEnum.ctCONTROL_SUCTION_PRESS
                                SolverValue = Me.SuctionPressureSolver
                                TempVal = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(Me.ParentJctIndex).JctElevation(1), 0)
                                OutVal = ConvertPressure(SolverValue, "", Me.ControlUnits, TempVal)
                        End Select
                    ElseIf (Me.PumpType = PumpTypeEnum.PumpTypeVolFlow) Then
                        SolverValue = Me.PumpFlowSolver / getDensity()
                        OutVal = SolverValue * Convert_From_CFS(Me.DesignFlowHeadUnits)
                        ReturnUnits = Me.DesignFlowHeadUnits
                    ElseIf (Me.PumpType = PumpTypeEnum.PumpTypeMassFlow) Then
                        SolverValue = Me.PumpFlowSolver
                        OutVal = SolverValue * Convert_from_lbm_s(Me.DesignFlowHeadUnits, -1, -1, -1)
                        ReturnUnits = Me.DesignFlowHeadUnits
                    ElseIf (Me.PumpType = PumpTypeEnum.PumpTypeFixedHeadRise) Then
                        SolverValue = Me.HeadRiseSolver
                        OutVal = SolverValue * Convert_From_Feet(Me.DesignFlowHeadUnits)
                        ReturnUnits = Me.DesignFlowHeadUnits
                    ElseIf (Me.PumpType = PumpTypeEnum.PumpTypeFixedPressureRise) Then
                        SolverValue = Me.PressureRiseSolver
                        OutVal = ConvertPressure(SolverValue, "", Me.DesignFlowHeadUnits, -1)
                        ReturnUnits = Me.DesignFlowHeadUnits
                    ElseIf (Me.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor) Then
                        SolverValue = Me.PressureRiseSolver
                    End If
                End If
            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    ' Speed is reported in percent for every pump type, the same way as the
                    ' uncontrolled XTS case.
                    Case GSCFlowDrvParamEnum.gscOutput_PumpSpeed
                        SolverValue = Me.SpeedSolver  '.Value is in SI Units  (.ValueObj.Value is in User units)
                        OutVal = SolverValue * 100
                        ReturnUnits = "Percent"
                    Case GSCFlowDrvParamEnum.gscOutput_PumpFlow
                        ' Volume flow here divides by the location-1 density from getDensity(1),
                        ' not the average used by the XTS branch. Pump types other than volume and
                        ' mass flow leave the value at 0 but still get DesignFlowHeadUnits.
                        If (Me.PumpType = PumpTypeEnum.PumpTypeVolFlow) Then
                            SolverValue = Me.PumpFlowSolver / getDensity(1)
                            OutVal = SolverValue * Convert_From_CFS(Me.DesignFlowHeadUnits)
                        ElseIf (Me.PumpType = PumpTypeEnum.PumpTypeMassFlow) Then
                            SolverValue = Me.PumpFlowSolver
                            OutVal = SolverValue * Convert_from_lbm_s(Me.DesignFlowHeadUnits, -1, -1, -1)
                        End If

                        ReturnUnits = Me.DesignFlowHeadUnits
                    Case GSCFlowDrvParamEnum.gscOutput_PumpHead
                        SolverValue = Me.HeadRiseSolver
                        OutVal = SolverValue * Convert_From_Feet(Me.DesignFlowHeadUnits)
                        ReturnUnits = Me.DesignFlowHeadUnits
                    Case GSCFlowDrvParamEnum.gscOutput_PumpPressure
                        SolverValue = Me.PressureRiseSolver
                        OutVal = ConvertPressure(SolverValue, "", Me.DesignFlowHeadUnits, -1)
                        ReturnUnits = Me.DesignFlowHeadUnits
                    Case GSCFlowDrvParamEnum.gscOutput_PumpControl   '/* Pump Control varies depending on the actual control setting */
                        ReturnUnits = Me.ControlUnits
                        ' Flow control reads CompressorControlFlowVol directly instead of dividing
                        ' mass flow by density as the XTS branch does. Control types not listed
                        ' here return 0 with ControlUnits.
                        Select Case Me.ControlType
                            Case ControlTypeEnum.ctCONTROL_FLOW
                                SolverValue = Me.CompressorControlFlowVol
                                OutVal = SolverValue * Convert_From_CFS(Me.ControlUnits)
                            Case ControlTypeEnum.ctCONTROL_MASS_FLOW
                                SolverValue = Me.PumpFlowSolver
                                OutVal = SolverValue * Convert_from_lbm_s(Me.ControlUnits, -1, -1, -1)
                            Case ControlTypeEnum.ctCONTROL_DISCHARGE_PRESS
                                SolverValue = Me.DischargePressureSolver
                                TempVal = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(Me.ParentJctIndex).JctElevation(2), 0)
                                OutVal = ConvertPressure(SolverValue, "", Me.ControlUnits, TempVal)
                            Case ControlTypeEnum.ctCONTROL_SUCTION_PRESS
                                SolverValue = Me.SuctionPressureSolver
                                TempVal = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(Me.ParentJctIndex).JctElevation(1), 0)
                                OutVal = ConvertPressure(SolverValue, "", Me.ControlUnits, TempVal)
                        End Select
                End Select
        End Select

        Return OutVal
    End Function

    '*****************************************************************
    Private Function CalcMotorEfficiency(ByRef PowerBtuPerSec As Double) As Double
        ' Returns motor efficiency as a fraction for a power given in Btu/s. The power is
        ' converted to the curve's X units and the curve is interpolated, giving percent, which is
        ' divided by 100 (92 becomes 0.92). Results at or below GetSpecialOutputFlags(0, True)
        ' pass through undivided. A missing curve or unresolved X units returns
        ' GetSpecialOutputFlags(3, False).
        Dim OutVal As Double
        Dim TempVal As Single
        Dim TempEff As Double

        If (Me.mvarMotorEfficiency Is Nothing) Or (Not UnitsExist(Me.MotorEfficiency.XUnits)) Then
            OutVal = GetSpecialOutputFlags(3, False)
        Else
            With Me.MotorEfficiency
                TempVal = PowerBtuPerSec * GetConversionFactor(9, "Btu/s", .XUnits)
                TempEff = .GetInterpolatedValue(TempVal, 1, False, False, 0)   ' Evaluate Returns in % units
                If (TempEff > GetSpecialOutputFlags(0, True)) Then
                    OutVal = TempEff / 100
                Else
                    OutVal = TempEff
                End If
            End With
        End If

        Return OutVal
    End Function

    '*****************************************************************
    Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)
        ' Appends one (Time, Trans) point to column 1 of the transient data set at Index. In
        ' EXE_Mode, On Error Resume Next means a failing index or add does not raise. The point
        ' count returned by AddXYData is held but not used further.
        Dim PointsSet As Integer
        If EXE_Mode Then
            On Error Resume Next
        End If

        PointsSet = Me.mvarTransientData(Index).AddXYData(Time, Trans, 1, -2, False)

    End Sub

    '*****************************************************************
    Private Function CalcVFDEfficiency(ByRef PowerBtuPerSec As Double) As Double
        ' Works the same way as CalcMotorEfficiency but on the VFD efficiency curve. Power in
        ' Btu/s is converted to the curve's X units, and percent results above the flag threshold
        ' are divided by 100. A missing curve or unresolved units gives GetSpecialOutputFlags(3,
        ' False).
        Dim OutVal As Double
        Dim TempVal As Single
        Dim TempEff As Double

        If (Me.mvarVFDEfficiency Is Nothing) Or (Not UnitsExist(Me.VFDEfficiency.XUnits)) Then
            OutVal = GetSpecialOutputFlags(3, False)
        Else
            With Me.VFDEfficiency
                TempVal = PowerBtuPerSec * GetConversionFactor(9, "Btu/s", .XUnits)
                TempEff = .GetInterpolatedValue(TempVal, 1, False, False, 0)   ' Evaluate Returns in % units
                If (TempEff > GetSpecialOutputFlags(0, True)) Then
                    OutVal = TempEff / 100
                Else
                    OutVal = TempEff
                End If
            End With
        End If

        Return OutVal
    End Function

    '*****************************************************************
    Public Function CalcNPSHR(ByRef LocalConfig As Integer, ByRef Flowrate As Double, Optional ByRef Density As Single = -1, Optional ByRef LocalG As Single = 1) As Double
        ' Returns required NPSH for configuration LocalConfig at Flowrate. A configuration outside
        ' 1 to NumConfigs returns 0. A negative Density, which is the default, is replaced by 0.07
        ' and is used only in the static-pressure conversion. The result is computed in Single and
        ' widened to Double on return.
        Dim OutVal As Single = 0     'in RD.XUnits(usually ft)
        Dim NPSH As Single = 0     'in psid
        Dim icount As Integer
        Dim NewDensity As Single
        Dim LocalFlowrate As Single

        If Density < 0 Then
            NewDensity = 0.07
        Else
            NewDensity = Density
        End If

        If LocalConfig > 0 And LocalConfig <= Me.mvarNumConfigs Then
            With Me.mvarPumpConfig(LocalConfig)
                Select Case .NPSHCurveFitType
                    Case PumpCurveFittingTypeEnum.PumpCurveFittingTypeEquation
                        'Calculate Curve Fit NPSH
                        For icount = 0 To .NumNPSHCurveFitConsts - 1
                            ' Equation fits are a polynomial in flow. For example, constants 2,
                            ' 0.1 and 0.001 at a Flowrate of 100 give 2 + 10 + 10 = 22.
                            OutVal += .NPSHCurveFitConstant(icount) * Flowrate ^ icount
                        Next
                    Case PumpCurveFittingTypeEnum.PumpCurveFittingTypeRaw
                        'Determine Raw Data Index
                        LocalFlowrate = Flowrate
                        ' Raw-data fits find their data set by file name. A data set index of 0 or
                        ' less, or a set with fewer than two points, leaves the result at 0 rather
                        ' than interpolating.
                        icount = RawDataManager.GetDataSetIndex(.RawDataFileName)
                        If icount > 0 Then
                            If RawDataManager(icount).NumDataPoints > 1 Then
                                OutVal = RawDataManager(icount).GetInterpolatedValue(LocalFlowrate, 2, True, False, 0)
                            End If
                        End If
                End Select

                'Do the units thing after getting unit-less NPSH in feet
                Select Case Me.PressureType
                    ' For the total pressure type, the curve value is returned as read. For the
                    ' static type, it is treated as a pressure in PressureUnits, converted to
                    ' psid, and divided by density times LocalG times a fixed factor to give head.
                    Case PressureTypeEnum.PressureTypeTotal
                        'Convert NPSH From NPSH Head to Total Pressure Units
                    Case PressureTypeEnum.PressureTypeStatic
                        'Convert NPSH From pressure units to psid
                        NPSH = ConvertPressure(OutVal, Me.PressureUnits, "psid", -1)
                        ' Convert NPSH From psid to NPSH Head (in feet)
                        OutVal = NPSH / (NewDensity * LocalG * 0.0002158399718807119)
                End Select

            End With
        End If

        Return OutVal
    End Function

    '*****************************************************************
    Public Function OutputRhoStatic(Optional ByVal Location As Integer = 1) As Double
        ' Returns the static density from a pipe attached to the pump, or 0 when the junction has
        ' no pipes or the chosen pipe index is 0. Location 2 with exactly two pipes reads pipe
        ' slot 2 at its end 1, and every other case reads pipe slot 1 at its end 2. In EXE_Mode,
        ' errors are suppressed so a failing lookup does not raise.
        Dim psiaFromPT As Double
        Dim PipeIndex As Integer
        Dim PipeEndNumber As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        psiaFromPT = 0
        ' Safety catch in case things become unconnected after initialization.
        If JctObj(Me.ParentJctIndex).NumberOfPipes > 0 Then
            ' The upstream pipe holds the density that is associated with this pump.
            ' The exception is that if the discharge location is requested, the downstream pipe is used.
            If (Location = 2) And (JctObj(Me.ParentJctIndex).NumberOfPipes = 2) Then
                PipeIndex = JctObj(Me.ParentJctIndex).PipeIndex(2)
                PipeEndNumber = 1
            Else
                PipeIndex = JctObj(Me.ParentJctIndex).PipeIndex(1)
                PipeEndNumber = 2
            End If
            If PipeIndex > 0 Then
                psiaFromPT = PipeObj(PipeIndex).OutputRhoStatic(PipeEndNumber)
            End If
        End If
        Return psiaFromPT

    End Function

    '*****************************************************************
    Public Function getDensity(Optional ByRef Location As Integer = 0) As Single
        ' Location 1 reads pipe slot 1 at its end 2, and location 2 reads pipe slot 2 at its end
        ' 1. Location 0 reads both sides and combines them with Avg_S. Any Location other than 0,
        ' 1 or 2 skips both lookups and returns 0.
        Dim PipeIndex As Integer = 0
        Dim localDischargeDensity As Single = 0
        Dim localSuctionDensity As Single = 0

        ' Location: 0 = average, 1 = discharge, 2 = suction
        If (Location = 0) Or (Location = 1) Then
            ' Safety catch in case things become unconnected after initialization.
            If JctObj(Me.ParentJctIndex).NumberOfPipes > 0 Then
                ' The upstream pipe holds the density that is associated with this pump.
                PipeIndex = 0
                ' A stored pipe index is used when it is nonzero and no larger than MaxPipeIndex.
                ' Otherwise the stored pipe number is mapped to an index with PipeIndexFromTag. A
                ' nonpositive density read from the pipe also triggers the default below.
                If (JctObj(Me.ParentJctIndex).PipeIndex(1) <> 0) And (MaxPipeIndex >= JctObj(Me.ParentJctIndex).PipeIndex(1)) Then
                    PipeIndex = JctObj(Me.ParentJctIndex).PipeIndex(1)
                ElseIf (JctObj(Me.ParentJctIndex).PipeNumber(1) <> 0) Then
                    PipeIndex = PipeIndexFromTag(JctObj(Me.ParentJctIndex).PipeNumber(1))
                End If
                If PipeIndex <> 0 Then
                    localDischargeDensity = CSng(PipeObj(PipeIndex).OutputRhoStatic(2))
                End If
            End If
            ' Fall back to a default density if none was found.
            If (localDischargeDensity <= 0) Then
                localDischargeDensity = 0.07 'lb/ft^3
            End If
        End If

        If (Location = 0) Or (Location = 2) Then
            If JctObj(Me.ParentJctIndex).NumberOfPipes > 0 Then
                PipeIndex = 0
                ' Same lookup as above, for pipe slot 2, reading that pipe's end 1.
                If (JctObj(Me.ParentJctIndex).PipeIndex(2) <> 0) And (MaxPipeIndex >= JctObj(Me.ParentJctIndex).PipeIndex(2)) Then
                    PipeIndex = JctObj(Me.ParentJctIndex).PipeIndex(2)
                ElseIf (JctObj(Me.ParentJctIndex).PipeNumber(2) <> 0) Then
                    PipeIndex = PipeIndexFromTag(JctObj(Me.ParentJctIndex).PipeNumber(2))
                End If
                If PipeIndex <> 0 Then
                    localSuctionDensity = CSng(PipeObj(PipeIndex).OutputRhoStatic(1))
                End If
            End If
            ' Fall back to a default density if none was found.
            If (localSuctionDensity <= 0) Then
                localSuctionDensity = 0.07 'lb/ft^3
            End If
        End If

        Select Case (Location)
            Case 0
                ' With one side at 0.08 and the other falling back to 0.07, location 0 returns
                ' Avg_S of those two values, so a missing side pulls the result toward the
                ' default.
                getDensity = CommonNumbers.Avg_S(localDischargeDensity, localSuctionDensity)
            Case 1
                getDensity = localDischargeDensity
            Case 2
                getDensity = localSuctionDensity
        End Select

    End Function

    '*****************************************************************
    Public Sub CompressorDesignFlowVolSet(ByVal vdata As Double, _
        Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Stores the design volumetric flow in the input field or the solver field, depending on
        ' diaChangeType. Any other diaChangeType value changes neither field.
        Select Case diaChangeType
            Case diaChangeEnum.diaInput
                mvarCompressorDesignFlowVol = vdata
            Case diaChangeEnum.diaSolver
                mvarCompressorDesignFlowVolSolver = vdata
        End Select
    End Sub

    '*****************************************************************
    Public Sub CompressorControlFlowVolSet(ByVal vdata As Double)
        ' The value is stored as Single, so the Double argument is narrowed.
        Me.mvarCompressorControlFlowVol = CSng(vdata)
    End Sub


    '*****************************************************************
    Public Function ImpellerTrimOkToUse() As Boolean
        ' Returns True only for a curve pump whose current configuration is nonzero and has a
        ' positive RPM, and only when no other configuration with the same RPM uses a different
        ' curve fit type or impeller diameter units. RPMs are compared as ToSTR strings, so they
        ' match when their text forms match. For example, configurations 1 and 3 both at 1750 RPM,
        ' one with diameters in inches and the other in mm, give False.
        Dim CfgIndex As Integer
        Dim OutVal As Boolean
        Dim TestString As String
        Dim TestCurveFitType As Integer
        Dim TestImpellerDiaUnits As String

        OutVal = False
        If PumpType <> PumpTypeEnum.PumpTypeCurve Then

        ElseIf CurrentConfig = 0 Then

        ElseIf Me.PumpConfig(CurrentConfig).RPM <= 0 Then

        Else
            ' We have a pump configuration of Standard Pump Curves with
            '    a positive RPM value for our current configuration.
            TestString = ToSTR(Me.PumpConfig(CurrentConfig).RPM)
            TestImpellerDiaUnits = Me.PumpConfig(CurrentConfig).ImpellerDiaUnits
            TestCurveFitType = Me.PumpConfig(CurrentConfig).CurveFitType
            OutVal = True
            For CfgIndex = 1 To Me.NumConfigs
                ' Look For duplicate RPM values in other configs.
                With Me.PumpConfig(CfgIndex)
                    If (CfgIndex <> CurrentConfig) And (ToSTR(.RPM) = TestString) Then
                        If (.CurveFitType <> TestCurveFitType) _
                            Or (.ImpellerDiaUnits <> TestImpellerDiaUnits) Then
                            OutVal = False
                            Exit For
                        End If
                    End If
                End With
            Next
        End If
        Return OutVal
    End Function

    '*****************************************************************
    Private Sub AdjustRawDataForPumpData(ByRef SourceRawData As RawDataSet, _
        ByRef AdjustedRawData As RawDataSet, ByRef AdjustNPSH As Boolean, ByRef AdjustEff As Boolean, _
        ByRef NewSpeed As Single, ByRef NewImpellerRatio As Single, _
        ByRef NewCH As Single, ByRef NewCQ As Single, ByRef NewCE As Single, Optional ByRef AffinityExp As Single = 2)
        ' Rescales a solver-unit raw curve into AdjustedRawData row by row, writing each row by
        ' index with AdjustXYSolver, so the adjusted set must already line up row for row with the
        ' source. It returns without change when there is no parent junction, because every
        ' density lookup goes through JctObj(ParentJctIndex).
        Dim RowIndex As Integer
        Dim NewXVal As Single
        Dim NewYVal As Single
        Dim LocalDensity As Single = -1
        Dim LocalG As Single = 1
        Dim YIndex As Integer
        Dim PipeIndex As Integer
        Dim localPumpFlow As Double
        Dim localCH As Single
        Dim localCQ As Single
        Dim AdjustedEfficiency As Single

        If Me.ParentJctIndex <= 0 Then Exit Sub
        PipeIndex = JctObj(Me.ParentJctIndex).PipeIndex(1)

        With SourceRawData

            For RowIndex = 1 To .NumDataPoints
                YIndex = 1

                ' Volume-flow curves fetch the average density once and cache it in LocalDensity.
                ' Mass-flow curves call getDensity() on every row and scale flow by its ratio to
                ' GetCurveRefDensity().
                If (Me.FlowType = FlowTypeEnum.TYPE_VOLFLOW) And (LocalDensity < 0) Then
                    LocalDensity = getDensity()
                End If
                NewXVal = .XValueSolverUnits(RowIndex)
                If Me.FlowType = FlowTypeEnum.TYPE_VOLFLOW Then
                    NewXVal = NewXVal * LocalDensity
                    localPumpFlow = .XValueSolverUnits(RowIndex) / 0.0022280100000000003
                Else
                    ' pump type is mass flow.
                    NewXVal = NewXVal * getDensity() / GetCurveRefDensity()
                    If LocalDensity > 0 Then
                        localPumpFlow = (NewXVal / LocalDensity) / 0.0022280100000000003
                    End If
                End If

                ' Speed scaling runs only when the Not test passes. Flow scales with speed times
                ' impeller ratio and head with their squares, so speed 0.9 at ratio 1 multiplies
                ' flow by 0.9 and head by 0.81. Head points at or below the flag threshold are
                ' never written, so marker values in AdjustedRawData stay as they were.
                If Not (Me.ViscosityCorrection Or Me.SlurryDerateMethod >= SlurryDerateMethodEnumB.SlurryDerateMethodCompressImpeller) Then
                    localCH = 1
                    localCQ = 1
                    AdjustedEfficiency = 1
                    NewXVal = NewXVal * NewSpeed * NewImpellerRatio
                    ' Apply node level control effect on pump head or pressure.
                    If .YValueSolverUnits(RowIndex, YIndex) <= GetSpecialOutputFlags(0, False) Then
                        'No adjustment for flag settings.
                    Else
                        ' Static-pressure heads get the same density-to-reference ratio as mass
                        ' flow. Total-pressure heads are multiplied by LocalG, which is 1 in this
                        ' routine.
                        Select Case Me.PressureType
                            Case PressureTypeEnum.PressureTypeStatic
                                NewYVal = .YValueSolverUnits(RowIndex, YIndex) * getDensity() / GetCurveRefDensity()
                            Case PressureTypeEnum.PressureTypeTotal
                                NewYVal = .YValueSolverUnits(RowIndex, YIndex) * LocalG
                        End Select
                        NewYVal = NewYVal * (NewSpeed ^ 2) * NewImpellerRatio ^ 2
                        AdjustedRawData.AdjustXYSolver(RowIndex, NewXVal, NewYVal, YIndex)
                    End If
                End If

                ' Column 2 is adjusted only when its value is above the flag threshold. For BHP it
                ' is multiplied by the cube of speed times impeller ratio (speed 0.9 gives 0.729)
                ' and then by the density ratio. WHP values are multiplied by 1 and written back
                ' unchanged. The X written is this row's NewXVal from the flow step.
                If AdjustEff = True Then 'get and adjust the efficiency values
                    YIndex = 2
                    AdjustedEfficiency = 1
                    If (.YValueSolverUnits(RowIndex, YIndex) > GetSpecialOutputFlags(0, False)) Then
                        NewYVal = .YValueSolverUnits(RowIndex, YIndex)
                        If Me.PowerType = PumpPowerTypeEnum.PowerTypeWHP Then
                            NewYVal = NewYVal * AdjustedEfficiency
                        ElseIf Me.PowerType = PumpPowerTypeEnum.PowerTypeBHP Then
                            NewYVal = (NewYVal * (NewSpeed ^ 3) * NewImpellerRatio ^ 3 * localCH * localCQ) / AdjustedEfficiency
                            ' Density effect on power
                            NewYVal = NewYVal * getDensity() / GetCurveRefDensity()
                        End If
                        AdjustedRawData.AdjustXYSolver(RowIndex, NewXVal, NewYVal, YIndex)
                    End If
                End If

            Next RowIndex

        End With

    End Sub

    '*****************************************************************
    Private Sub AdjustRawDataForPATData(ByVal SourceRawData As RawDataSet, _
        ByRef AdjustedRawData As RawDataSet, _
        ByVal AdjustPower As Boolean, ByVal NewTurbineSpeed As Single)
        ' Rescales a curve for a pump run as a turbine, using speed only with no impeller ratio.
        ' Head in column 1 scales with speed squared, and power in column 3 with speed cubed and
        ' the density ratio, so speed 1.2 gives head ×1.44 and power ×1.728. Rows at or below the
        ' flag threshold are not written.
        Dim RowIndex As Integer
        Dim NewXVal As Single
        Dim NewYVal As Single
        Dim YIndex As Integer
        Dim LocalDensity As Single = -1
        Dim LocalG As Single = 1

        If Me.ParentJctIndex <= 0 Then Exit Sub

        With SourceRawData
            For RowIndex = 1 To .NumDataPoints
                YIndex = 1

                ' Flow is put on the same mass basis as in AdjustRawDataForPumpData before the
                ' speed factor is applied.
                If (Me.FlowType = FlowTypeEnum.TYPE_VOLFLOW) And (LocalDensity < 0) Then
                    LocalDensity = getDensity()
                End If
                NewXVal = .XValueSolverUnits(RowIndex)
                If Me.FlowType = FlowTypeEnum.TYPE_VOLFLOW Then
                    NewXVal = NewXVal * LocalDensity
                Else
                    ' pump type is mass flow.
                    NewXVal = NewXVal * getDensity() / GetCurveRefDensity()
                End If
                ' Turbine flow scales with speed, so at speed 1.2 each flow point is
                ' multiplied by 1.2. NewTurbineSpeed must be nonzero.
                NewXVal = NewXVal * NewTurbineSpeed

                If (.YValueSolverUnits(RowIndex, YIndex) <= GetSpecialOutputFlags(0, False)) Then
                    'No adjustment for flag settings.
                Else
                    Select Case Me.PressureType
                        Case PressureTypeEnum.PressureTypeStatic
                            NewYVal = .YValueSolverUnits(RowIndex, YIndex) * getDensity() / GetCurveRefDensity()
                        Case PressureTypeEnum.PressureTypeTotal
                            NewYVal = .YValueSolverUnits(RowIndex, YIndex) * LocalG
                    End Select

                    NewYVal = NewYVal * (NewTurbineSpeed ^ 2)
                    AdjustedRawData.AdjustXYSolver(RowIndex, NewXVal, NewYVal, YIndex)
                End If

                If AdjustPower = True Then 'get and adjust the power values
                    YIndex = 3
                    If (.YValueSolverUnits(RowIndex, YIndex) > GetSpecialOutputFlags(0, False)) Then
                        NewYVal = .YValueSolverUnits(RowIndex, YIndex)

                        NewYVal = NewYVal * (NewTurbineSpeed ^ 3)
                        ' Density effect on power
                        NewYVal = NewYVal * getDensity() / GetCurveRefDensity()
                        AdjustedRawData.AdjustXYSolver(RowIndex, NewXVal, NewYVal, YIndex)
                    End If
                End If
            Next RowIndex

        End With

    End Sub

    '*****************************************************************
    Public Sub AdjustRawDataForPumpFormPlot(ByRef SourceRawData As RawDataSet, _
            ByRef AdjustedRawData As RawDataSet, ByRef AdjustNPSH As Boolean, ByRef AdjustEff As Boolean, _
            ByRef NewSpeed As Single, ByRef NewImpellerRatio As Single, _
            ByRef NewCH As Single, ByRef NewCQ As Single, ByRef NewCE As Single, Optional ByRef AffinityExp As Single = 2)

        ' Builds a plot curve in user units rather than solver units. AdjustedRawData is cleared
        ' first and each point is appended with AddXYData, so its rows follow the source order. No
        ' density correction is applied, unlike the solver-side routines.
        Dim RowIndex As Integer
        Dim NewXVal As Single
        Dim NewYVal As Single
        Dim YIndex As Integer
        Dim localCH As Single
        Dim localCQ As Single
        Dim AdjustedEfficiency As Single


        AdjustedRawData.ClearAllXYData()

        With SourceRawData

            For RowIndex = 1 To .NumDataPoints
                YIndex = 1

                NewXVal = .XValue(RowIndex)

                ' Uses the same speed and impeller scaling as the solver version, flow times speed
                ' times ratio and head times their squares. Every head point is appended here,
                ' flag values included, because no threshold is checked.
                If Not (Me.ViscosityCorrection Or Me.SlurryDerateMethod >= SlurryDerateMethodEnumB.SlurryDerateMethodCompressImpeller) Then
                    localCH = 1
                    localCQ = 1
                    AdjustedEfficiency = 1
                    NewXVal = NewXVal * NewSpeed * NewImpellerRatio
                    NewYVal = .YValue(RowIndex, YIndex)
                    NewYVal = NewYVal * (NewSpeed ^ 2) * NewImpellerRatio ^ 2
                    AdjustedRawData.AddXYData(NewXVal, NewYVal, YIndex, 0, False)

                End If


                ' When AdjustEff is set, one efficiency point is appended for each row. Values at
                ' or below GetSpecialOutputFlags(0, True) are kept as read. BHP values take the
                ' cubic speed and ratio factor, and WHP values stay the same.
                If AdjustEff = True Then 'get and adjust the efficiency values

                    YIndex = 2
                    AdjustedEfficiency = 1
                    NewYVal = .YValue(RowIndex, YIndex)

                    If (NewYVal > GetSpecialOutputFlags(0, True)) Then
                        If Me.PowerType = PumpPowerTypeEnum.PowerTypeWHP Then
                            NewYVal = NewYVal * AdjustedEfficiency
                        ElseIf Me.PowerType = PumpPowerTypeEnum.PowerTypeBHP Then
                            NewYVal = (NewYVal * (NewSpeed ^ 3) * NewImpellerRatio ^ 3 * localCH * localCQ) / AdjustedEfficiency
                        End If
                    End If

                    AdjustedRawData.AddXYData(NewXVal, NewYVal, YIndex, 0, False)
                End If
            Next RowIndex
        End With
    End Sub

    '*****************************************************************
    Public Sub AdjustEffDataForPumpFormPlot(ByRef SourceRawData As RawDataSet, _
            ByRef AdjustedRawData As RawDataSet, ByRef NewCQ As Single, ByRef NewCE As Single)

        ' Scales an efficiency curve for plotting, multiplying flow by NewCQ and efficiency by
        ' NewCE, and appends the points to a cleared AdjustedRawData. For example, CQ 0.95 and CE
        ' 0.9 turn the point (100, 80) into (95, 72).
        Dim RowIndex As Integer
        Dim NewXVal As Single
        Dim NewYVal As Single
        Dim YIndex As Integer
        Dim localCE As Single
        Dim localCQ As Single

        AdjustedRawData.ClearAllXYData()

        localCE = NewCE
        localCQ = NewCQ

        With SourceRawData
            For RowIndex = 1 To .NumDataPoints
                NewXVal = .XValue(RowIndex)
                NewXVal = NewXVal * localCQ

                YIndex = 2
                ' In settling slurry mode, with a derate method at or past CompressImpeller and
                ' efficiency derating type 1, the fixed SlurryEffDeratingValue replaces NewCE as
                ' the efficiency factor for every row.
                If (Workspace_Mod.SlurryMode() = slurrymodeEnum.slurrymodeSettling) And (Me.SlurryDerateMethod >= SlurryDerateMethodEnumB.SlurryDerateMethodCompressImpeller) Then
                    If Me.SlurryEffDeratingType = 1 Then
                        localCE = Me.SlurryEffDeratingValue
                    End If
                End If

                NewYVal = .YValue(RowIndex, YIndex)
                NewYVal = NewYVal * localCE
                AdjustedRawData.AddXYData(NewXVal, NewYVal, YIndex, 0, False)
            Next RowIndex

        End With

    End Sub

End Class
