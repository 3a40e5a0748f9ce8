Option Strict Off
Option Explicit On

Partial Module SOLVMOD2

#Region "VARIABLES -------------------------------"
#End Region
    ''' <summary>
    ''' Sizes the solver working arrays and loads per-fluid constants before solving. An early exit
    ''' on a fluid property error leaves the STP, Rg and results arrays that follow unset, so
    ''' callers should check SolverError before solving.
    ''' </summary>
    Friend Sub SetupSolverOnlyArrays_Arrow(Optional ByRef ShowIterateFormMessages As Boolean = False)
        '=================================================================================
        '   DESCRIPTION: Sets up arrays for non-control models only (sliders and dials disabled)
        '               contains initialization code. 
        '=================================================================================
        If SolveMod.ErrorTrap Then On Error GoTo L4
        If ShowIterateFormMessages Then
            SolutionProgress_Form.LST_Message.Items.Add("Setting up input...")
            SolutionProgress_Form.LST_Message.TopIndex = SolutionProgress_Form.LST_Message.Items.Count - 1
            ' DoEvents lets the progress list repaint before the long setup runs on the UI thread.
            System.Windows.Forms.Application.DoEvents()
        End If
        ' ReDim without Preserve discards any values from a previous run, so these arrays start
        ' from defaults on every setup.
        ReDim KLJ_UpJctFlowPositive(MaxPipeIndex), KLJ_UpJctFlowNegative(MaxPipeIndex), KLJ_DownJctFlowPositive(MaxPipeIndex), KLJ_DownJctFlowNegative(MaxPipeIndex)
        ReDim DP_In(MaxPipeIndex), DP_Out(MaxPipeIndex), KPipe_In(MaxPipeIndex), KPipe_Out(MaxPipeIndex)
        ' The second dimension 0 To 4 gives five constant slots per junction.
        ReDim JctConstant(MaxJctIndex, 4)  'Maximum joint constant
        ReDim P_Exit(MaxJctIndex), JctFluidSource(MaxJctIndex), Temperature_InFlowPipe(MaxJctIndex)

        Dim Fluid As Fluid
        Dim I As Integer

        Dim Pipe As Pipe_Cls
        Dim tSum As Single
        Dim ErrorString As String
        Dim J As Integer
        Dim IPipe As Integer
        Dim IJct As Integer
        Dim IFluid As Integer
        Dim IWall As Integer
        Dim ISection As Long
        Dim IJctPump As Integer
        Dim N As Integer
        Dim tempH1 As Single
        Dim tempR1 As Single
        Dim ChempakOption As Integer
        Dim Composition() As Double
        Dim MW As Double

        Dim P_1(MaxJctIndex) As Single
        ReDim SpecialBalanceConcentration(MaxJctIndex)

        ' Gravity is scaled by 32.17404, so a Gravity of 1.0 gives G = 32.17404.
        G = 32.17404 * ComponentData.SystemData.Gravity

        '*** Create Conductivity object to make sure all thermal resistivity data are OK
        ConductivityObj = Nothing
        ConductivityObj = New InsulationMaterialThermal
        ConductivityObj.SetupObj()
        ' Missing thermal data only flags SolverError; setup still continues so the rest of the
        ' arrays are sized.
        If Not ConductivityObj.AllDataOK Then
            SolverError = SolverErrorEnum.MISSING_HEAT_TRANSFER_DATA
        End If

        '**************** FLOWING FLUID, PIPE WALL AND INSULATION INITIALIZATION *************************
        '*** Initialize the flowing fluid and exterior pressure and temperature inside the pipe ***
        '*** and the temperature of the buried sections to the ambient temperature ***
        '*** The initial i values default to zero (implicit convergence) - the pressure is adjusted while keeping those values
        For IPipe = 1 To MaxPipeIndex
            Pipe = PipeObj(IPipe)
            Call Pipe.SetEndElevationsToJcts()
            With PipeObj(IPipe)
                ' Non-isothermal pipes start at the fixed value 530 whatever the ambient is; only
                ' isothermal pipes start at their ambient temperature. The ToNode end then copies
                ' the FromNode value.
                If .HeatTransferModel <> HT.Isothermal Then
                    .OutputTemperatureStag(PipeEndEnum.FromNode) = 530.0#
                Else
                    .OutputTemperatureStag(PipeEndEnum.FromNode) = PipeObj(IPipe).AmbientTemperatureDegR
                End If
                .OutputTemperatureStag(PipeEndEnum.ToNode) = .OutputTemperatureStag(PipeEndEnum.FromNode)

                'Create array for heat transfer sections and set temperatures
                Select Case ComponentData.SolutionData.SolutionMethod

                    Case 2 To 5

                        Select Case .HeatTransferModel
                            Case HT.BuriedPipe, HT.Convection_HeatFlux, HT.Convection_HeatTrace, HT.Convection
                                ' A pipe with zero computation sections still gets one wall
                                ' section, so the wall loops below always have a section to fill.
                                If .NumCompSections >= 1 Then
                                    .PipeWallHT.CreateSections(.NumCompSections)
                                Else
                                    .PipeWallHT.CreateSections(1)
                                End If
                                'Do NumberOfWallLayers + 2 for the temperature array (total wall layers = NumberOfWallLayers + 2)
                                For IWall = 0 To 6
                                    For ISection = 0 To .PipeWallHT.NumSections
                                        ' Order matters here: non-positive wall temperatures are
                                        ' first replaced by ambient, and only then is layer 0
                                        ' limited. This means the limit also applies to a value
                                        ' that came from ambient.
                                        If .PipeWallHT(IWall, ISection) <= 0.0# Then
                                            .PipeWallHT(IWall, ISection) = .AmbientTemperatureDegR
                                        End If
                                        If IWall = 0 Then      'bare pipe
                                            .PipeWallHT(IWall, ISection) = SolveMod.TemperatureLimit(.PipeWallHT(IWall, ISection))
                                        End If
                                    Next ISection
                                Next IWall

                            Case HT.Adiabatic, HT.HeatFlux   'Adiabatic or Constant Heat Flux. Use one internal sections for possible property effects
                                .PipeWallHT.CreateSections(1)
                        End Select

                    ' For methods 6 and 7 the section count from the user input overwrites the
                    ' pipe's own NumCompSections. An input of 0 becomes 1.
                    Case 6, 7 'Use a constant # of sections based on user input
                        .NumCompSections = ComponentData.SolutionData.NumInternalSectionsForSimpliedMethods
                        If .NumCompSections = 0 Then .NumCompSections = 1
                        .PipeWallHT.CreateSections(.NumCompSections)
                End Select
            End With

        Next IPipe   'IPipe


        'Setup multi-fluid array sizes and composition factors
        Select Case ComponentData.SystemData.ProjectFluid(1).FluidType
            ' Pure fluid types force NumberOfPureFluids to 1. Everything sized from it below, such
            ' as OldConcentration and the DimArraysToNumFluids arrays, depends on it being set
            ' first. ASME '97 steam (the fluid panel's type 4) is one pure fluid too: the property
            ' loop below sets its Mw and Rg ("Case 4 'Water") and nothing else counts its fluids.
            Case FluidType.LatestREFPROP, FluidType.REFPROP, FluidType.SingleFluid, GlobalDeclarations.FluidTypeEnum.Steam 'Pure fluids
                NumberOfPureFluids = 1
                ComponentData.SolutionData.ConcentrationBalance = False

            Case FluidType.MixedFluid, FluidType.RealFluid 'General fluid
                ' A mixed fluid that has a single component does not need species balancing.
                If NumberOfPureFluids = 1 Then
                    ComponentData.SolutionData.ConcentrationBalance = False
                Else
                    ComponentData.SolutionData.ConcentrationBalance = True 'Must balance concentrations of species
                End If
                For IPipe = 1 To MaxPipeIndex
                    Call PipeObj(IPipe).InitializeConcentrations(NumberOfPureFluids)
                Next IPipe
                '****** Junctions ***************
                For IJct = 1 To MaxJctIndex
                    Call JctObj(IJct).InitializeConcentrations(NumberOfPureFluids)
                Next IJct
            ' MixtureFraction and FlowAssurance keep the existing NumberOfPureFluids and
            ' ConcentrationBalance unchanged.
            Case FluidType.MixtureFraction  'General fluid based on gas composition input

            Case FluidType.FlowAssurance

        End Select

        ' This must follow the fluid-type selection above, because NumberOfPureFluids is final
        ' only from this point on.
        ReDim OldConcentration(NumberOfPureFluids)
        If ComponentData.NumberOfComponentTypes(ObjTypes.Branch) > 0 Then
            ReDim Concentration_BranchInFlow(MaxJctIndex, NumberOfPureFluids)
        End If

        Call DimArraysToNumFluids()

        Call SetUpFluidSource()

        If GlobalDeclarations.DemoType = GlobalDeclarations.DemoTypes.WaterHammerDemo Then
            SetupDemoFluidProps()
        Else
            'Use default if no demo
            For IFluid = 1 To NumberOfPureFluids
                Select Case ComponentData.SystemData.DatabaseSource
                    Case GlobalDeclarations.DatabaseSource.AFT_Fluid_Library
                        Fluid = ComponentData.SystemData.ProjectFluid(IFluid)
                        Mw_Prop(IFluid) = Fluid.MolecularWeight
                        ' Rg = 1.9858532979618 / MW. For example, MW 18.016 gives Rg of about
                        ' 0.1102.
                        Rg_Prop(IFluid) = (1.9858532979618 / Fluid.MolecularWeight)
                        With Fluid
                            '************Define subroutine choice number for computational speed
                            Select Case ComponentData.SystemData.StateModel
                                ' The cubic equation of state constants are shared module-wide.
                                ' With several fluids, the last fluid in the loop sets mFactor for
                                ' SRK and PR.
                                Case StateModelEnum.StateModelRedlichKwong
                                    CubicEOS_mFactor = 0.0#
                                    CubicEOS_Sigma = 1.0#
                                    CubicEOS_Epsilon = 0.0#
                                    CubicEOS_Omega = 0.08664
                                    CubicEOS_Psi = 0.42748
                                    ' The ratio is kept precomputed for speed. For Redlich-Kwong
                                    ' it is 0.42748 / 0.08664, about 4.934.
                                    CubicEOS_PsiOverOmega = CubicEOS_Psi / CubicEOS_Omega

                                Case StateModelEnum.StateModelSoaveRedlichKwong
                                    ' For example, an acentric factor of 0.1 gives an mFactor of
                                    ' 0.48 + 0.1574 - 0.00176, about 0.6356.
                                    CubicEOS_mFactor = 0.48 + 1.574 * Fluid.AcentricFactor - 0.176 * System.Math.Pow(Fluid.AcentricFactor, 2.0#)
                                    CubicEOS_Sigma = 1.0#
                                    CubicEOS_Epsilon = 0.0#
                                    CubicEOS_Omega = 0.08664
                                    CubicEOS_Psi = 0.42748
                                    CubicEOS_PsiOverOmega = CubicEOS_Psi / CubicEOS_Omega

                                Case StateModelEnum.StateModelPengRobinson
                                    ' For example, an acentric factor of 0.1 gives an mFactor of
                                    ' about 0.5262. Sigma is about 2.414, Epsilon about -0.414,
                                    ' and Psi/Omega about 5.878.
                                    CubicEOS_mFactor = 0.37464 + 1.54226 * Fluid.AcentricFactor - 0.26992 * System.Math.Pow(Fluid.AcentricFactor, 2.0#)
                                    CubicEOS_Sigma = 1.0# + System.Math.Sqrt(2.0#)
                                    CubicEOS_Epsilon = 1.0# - System.Math.Sqrt(2.0#)
                                    CubicEOS_Omega = 0.07779
                                    CubicEOS_Psi = 0.45724
                                    CubicEOS_PsiOverOmega = CubicEOS_Psi / CubicEOS_Omega
                            End Select

                            'Get temperature constants and convert to deg.R
                            If UnitsExist(.TcUnits) Then Tc_Prop(IFluid) = ConvertTemperature(.TC, .TcUnits, "deg. R")

                            'Get pressure constants and convert to psia
                            If UnitsExist(.PcUnits) Then Pc_Prop(IFluid) = ConvertPressure(.PC, .PcUnits, "psia", -1.0F)

                            'Get reference temperature and convert to deg.R
                            If (UnitsExist(.TemperatureUnits) And (.RefTemp > -99999)) Then
                                TRef_Prop(IFluid) = ConvertTemperature(.RefTemp, .TemperatureUnits, "deg. R")
                            Else
                                TRef_Prop(IFluid) = 0.0!
                            End If

                            'Get reference enthalpy and convert to Btu/lbm
                            If UnitsExist(.RefEnthalpyUnits) Then
                                HRef_Prop(IFluid) = .RefEnthalpy * Convert_To_Btu_p_lbm(.RefEnthalpyUnits)
                            Else
                                HRef_Prop(IFluid) = 0.0!
                            End If

                            '************Adjust constant temperature exponent conversion if absolute or not ************
                            '**** NOTE, the exponential temperature used in the TRISMOD correlations for mu and kl
                            'requires an absolute temperature.
                            Select Case .TemperatureUnits
                                Case "deg. C"
                                    Temp_Prop(IFluid) = 1
                                Case "deg. F"
                                    Temp_Prop(IFluid) = 2
                                Case "deg. K"
                                    Temp_Prop(IFluid) = 3
                                Case "deg. R"
                                    Temp_Prop(IFluid) = 4
                            End Select

                            'Get viscosity and thermal conductivity constant.  Note that these constants
                            'are always assumed to have a base temperature of absolute zero.
                            'So, care must be taken when computing them to ensure the correct
                            'value is entered to represent the base temperature.

                            ReDim cp_Prop(IFluid).con(4)
                            ReDim mu_Prop(IFluid).con(4)
                            ReDim kt_Prop(IFluid).con(4)
                            ' Number records the highest index holding a non-zero coefficient. For
                            ' cp this is any non-zero input; for mu and kt it is only a
                            ' coefficient that is still non-zero after conversion.
                            For I = 0 To 4  'ft-lbm based correlation coefficients

                                If ((.SpecificHeatConstant(I) <> 0.0#) And UnitsExist(.SpecificHeatUnits)) Then
                                    cp_Prop(IFluid).con(I) = .SpecificHeatConstant(I) * Convert_To_Btu_p_lbm_R(.SpecificHeatUnits)
                                    cp_Prop(IFluid).Number = I
                                End If

                                If ((.ViscosityConstant(I) <> 0.0#) And UnitsExist(.ViscosityUnits)) Then
                                    mu_Prop(IFluid).con(I) = .ViscosityConstant(I) * Convert_To_lbm_p_sec_ft(.ViscosityUnits)
                                    If mu_Prop(IFluid).con(I) <> 0.0# Then mu_Prop(IFluid).Number = I
                                End If

                                If ((.ThermalConductivityConstant(I) <> 0.0#) And UnitsExist(.ThermalConductivityUnits)) Then
                                    kt_Prop(IFluid).con(I) = .ThermalConductivityConstant(I) * Convert_To_Btu_p_hr_ft_R(.ThermalConductivityUnits) '(Given Cal_Sec_cm_C)
                                    If kt_Prop(IFluid).con(I) <> 0.0# Then kt_Prop(IFluid).Number = I
                                End If

                            Next I    'I

                            ' The curve fit type is read from project fluid 1 for every IFluid.
                            ' The check applies only when kt has no coefficients at all.
                            If ((ComponentData.SystemData.ProjectFluid(1).SpecificHeatCurveFitType = -3) And (kt_Prop(IFluid).Number = 0)) Then
                                If (kt_Prop(IFluid).con(0) = 0) Then
                                    For IPipe = 1 To MaxPipeIndex
                                        If PipeObj(IPipe).HeatTransferModel = HT.Convection Or PipeObj(IPipe).HeatTransferModel = HT.Convection_HeatFlux Or PipeObj(IPipe).HeatTransferModel = HT.Convection_HeatTrace Or PipeObj(IPipe).HeatTransferModel = HT.BuriedPipe Then
                                            ' One pipe with internal convection applied is enough
                                            ' to stop the setup: a message is shown,
                                            ' FLUID_PROPERTY_ERROR is set, and the routine
                                            ' returns.
                                            If PipeObj(IPipe).HTResistance(1).Applied <> 0 Then
                                                ErrorString = "Internal pipe convection was selected for pipe " & PipeObj(IPipe).Number & ","
                                                ErrorString = ErrorString & " but no thermal conductivity has been entered for the fluid " & ComponentData.SystemData.ProjectFluid(1).FluidName & "."
                                                ErrorString = ErrorString & " Cannot run model."
                                                Call ShowMessage(ErrorString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                                                SolverError = SolverErrorEnum.FLUID_PROPERTY_ERROR
                                                Exit Sub
                                            End If
                                        End If
                                    Next IPipe
                                End If
                            End If
                        End With

                        '********** Get table data from percent composition for fluids
                        'NOTE: Properties for each composition fraction should be placed in a different section of the .con array
                        ' to accomodate more than one fluid (NumberOfPureFluids > 1)
                        With ComponentData.SystemData.ProjectFluid(IFluid)
                            'Specific Enthalpy
                            If (UnitsExist(.EnthalpyUnits)) Then
                                tempH1 = Convert_To_Btu_p_lbm(.EnthalpyUnits)
                                h_Prop(IFluid).RefPressure = New Single(9) {}
                                h_Prop(IFluid).Number = New Integer(9) {}
                                h_Prop(IFluid).con = New Single(9, 4) {}
                                ' The enthalpy table holds up to 10 pressure points with 5
                                ' constants each. The scan stops at the first non-positive
                                ' pressure, so valid points must be packed from index 0.
                                For N = 0 To 9
                                    If .EnthalpyTablePressurePoint(N) > 0 Then
                                        h_Prop(IFluid).NData = h_Prop(IFluid).NData + 1
                                        h_Prop(IFluid).RefPressure(N) = ConvertPressure(.EnthalpyTablePressurePoint(N), .Pressure_EnthalpyUnits, "psia", -1.0F)
                                        For I = 0 To 4
                                            h_Prop(IFluid).con(N, I) = .EnthalpyConstant(N, I) * tempH1 '(given in kcal_kg)
                                            ' Number(N) records the highest non-zero constant
                                            ' index for that pressure point.
                                            If h_Prop(IFluid).con(N, I) <> 0.0# Then h_Prop(IFluid).Number(N) = I 'Record number of non-zero constants
                                        Next I
                                    Else
                                        Exit For
                                    End If
                                Next N
                            End If

                            'Density
                            If (UnitsExist(.DensityTableUnits)) Then
                                tempR1 = Convert_To_lbm_ft3(.DensityTableUnits)
                                rho_Prop(IFluid).RefPressure = New Single(9) {}
                                rho_Prop(IFluid).Number = New Integer(9) {}
                                rho_Prop(IFluid).con = New Single(9, 4) {}
                                ' Unlike the enthalpy table, non-positive density points are
                                ' skipped and the scan continues. NData therefore counts every
                                ' positive slot out of the 10.
                                For N = 0 To 9
                                    If .DensityPressurePoint(N) > 0 Then
                                        rho_Prop(IFluid).NData = rho_Prop(IFluid).NData + 1
                                        rho_Prop(IFluid).RefPressure(N) = ConvertPressure(.DensityPressurePoint(N), .Pressure_DensityUnits, "psia", -1.0F)
                                        For I = 0 To 4
                                            rho_Prop(IFluid).con(N, I) = .DensityTableConstant(N, I) * tempR1
                                            If rho_Prop(IFluid).con(N, I) <> 0.0# Then rho_Prop(IFluid).Number(N) = I
                                        Next I
                                    End If
                                Next N
                            End If
                        End With

                    Case 2  'Chempak
                        ' Chempak, Water and REFPROP sources set only Mw, Rg and Temp_Prop. The
                        ' correlation and table arrays above are left untouched for them.
                        Mw_Prop(IFluid) = Chempak.AFTGetPureProperty(9, IFluid, ChempakOption)
                        Rg_Prop(IFluid) = (1.9858532979618 / Mw_Prop(IFluid))
                        Temp_Prop(IFluid) = 4 'deg. R

                    Case 4  'Water
                        Mw_Prop(IFluid) = 18.016F
                        Rg_Prop(IFluid) = (1.9858532979618 / Mw_Prop(IFluid))
                        Temp_Prop(IFluid) = 4 'deg. R

                    Case 6  'REFPROP
                        ' REFPROP returns the molecular weight for the single-fluid composition
                        ' built here. Only element 0 is passed on.
                        RefProp.ConfigCompositionArray_SingleFLuid(PureFluidIR(IFluid), Composition)
                        WMOLdll(Composition(0), MW)
                        Mw_Prop(IFluid) = MW
                        Rg_Prop(IFluid) = (1.9858532979618 / Mw_Prop(IFluid))
                        Temp_Prop(IFluid) = 4 'deg. R

                End Select
            Next IFluid
        End If
        ' Rg is a plain mean over the pure fluids and is not weighted by concentration. For
        ' example, 0.11 and 0.07 give 0.09.
        tSum = 0.0!
        For IFluid = 1 To NumberOfPureFluids
            tSum = tSum + Rg_Prop(IFluid)
        Next IFluid

        Dim RgAvg As Single
        ' This relies on NumberOfPureFluids being at least 1.
        RgAvg = tSum / NumberOfPureFluids

        For IPipe = 1 To MaxPipeIndex
            Pipe = PipeObj(IPipe)
            With Pipe
                .OutputRg(1) = RgAvg
                .OutputRg(2) = RgAvg
            End With
        Next

        For IJct = 1 To MaxJctIndex
            JctObj(IJct).OutputRg = RgAvg
        Next

        '************* Set STP_Pressure and STP_Temperature arrays for destination point ***********
        STP_PRESSURE = ConvertPressure(ComponentData.SystemData.STPPressure, ComponentData.SystemData.STPPressureUnits, "", -1.0F)
        STP_TEMPERATURE = ConvertTemperature(ComponentData.SystemData.STPTemperature, ComponentData.SystemData.STPTemperatureUnits, "")

        Call UpdateSTPConditions(1, ComponentData.objtypesEnum.objtypePipe)
        '*** used by both SetPipeFlowEnthalpy and GetPipePressures
        Call SetSTPandNormalDensityOnAllPipes()

        'Recalc branch pump density that depend on density, like normal flow
        For IJctPump = 1 To ComponentData.NumberOfComponentTypes(ObjTypes.BranchPump)
            J = JctPump(IJctPump).JctIndex
            With JctObj(J).JPump

                ' Only normal-flow control given in standard or normal flow units depends on
                ' density. Those pumps are recalculated after the STP densities are set.
                If .ControlType = 2 Then 'Normal flow
                    If IsStdNormFlow(.ControlUnits) Then
                        Call .UpdateDensityDependentValues()
                    End If
                End If
            End With 'JctObj(J).JPump
        Next

        'Init PipeResults array
        MaxPipeResultsSegments = MaxNumPipeSegmentsFixed()
        ' Every method except 3 uses a fixed 200 result segments per pipe. Method 3 keeps the
        ' count from MaxNumPipeSegmentsFixed.
        If ComponentData.SolutionData.SolutionMethod <> 3 Then
            MaxPipeResultsSegments = 200
        End If
        ReDim InternalPipeResults(MaxPipeIndex, MaxPipeResultsSegments)
        ReDim ActualPipeResultsSegments(MaxPipeIndex)

        Exit Sub

        '----- TRAP ERRORS HERE -----
L4:
        SolverError = SolverErrorEnum.GENERAL_ERROR
        ' VB error 9 is subscript out of range. On the first trap it returns quietly with
        ' SolverError = 9; any other error is reported in a message box.
        If Err.Number = 9 And numErrorTraps <= 1 Then
            SolverError = Err.Number
            Exit Sub
        End If
        ErrorString = "The following error occurred during model setup:" & vbCrLf & vbCrLf
        ErrorString = ErrorString & "".PadLeft(6) & CMDialogErrorCheck(Err.Number)
        Call ShowMessage(ErrorString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
    End Sub
    ''' <summary>
    ''' Refreshes Mw, Rg and Temp_Prop from REFPROP for every pure fluid, in the same way as the
    ''' REFPROP case of the setup. Other database sources leave the arrays unchanged.
    ''' </summary>
    Friend Sub SetREFPROP_Mw_Pg_Arrays()

        Dim x() As Double
        Dim MW As Double
        Dim N As Integer

        Select Case ComponentData.SystemData.DatabaseSource
            Case 6  'REFPROP

                For N = 1 To NumberOfPureFluids
                    RefProp.ConfigCompositionArray_SingleFLuid(PureFluidIR(N), x)
                    WMOLdll(x(0), MW)

                    Mw_Prop(N) = MW
                    Rg_Prop(N) = (1.9858532979618 / Mw_Prop(N))
                    Temp_Prop(N) = 4 'deg. R
                Next

        End Select

    End Sub

    ''' <summary>
    ''' Sets fluid nFluid to a concentration of 1 and all others to 0. nFluid must lie within 1 To
    ''' NumberOfPureFluids.
    ''' </summary>
    Private Sub SetPurePipeConcentration(ByRef PipeIndex As Integer, ByRef nFluid As Integer)
        'Assumes input of pure Fluid since mixed Fluids have more complicated composition inputs
        Dim I As Integer, Pipe As Pipe_Cls

        '******* Determine concentrations at current pipe at state dead center ****************
        Pipe = PipeObj(PipeIndex)
        With Pipe
            For I = 1 To NumberOfPureFluids
                .OutputConc(I) = 0.0#    'Initialize concentrations for each fluid to 0
            Next I
            .OutputConc(nFluid) = 1.0# 'Set concentration of the selected fluid to 1
        End With 'PIPE
        Pipe = Nothing
    End Sub

    ''' <summary>
    ''' Returns stagnation pressure from static pressure. Since And binds tighter than Or, the first
    ''' test reads (Pipe = 0 And Alliance library).
    ''' </summary>
    Friend Function PStag(ByVal Pipe As Integer, ByRef P_1 As Double, ByVal M1 As Double, ByVal gamma1 As Double, ByVal Rg1 As Double, ByVal TStag1 As Double, ByVal TStatic1 As Double, Optional ByRef CpAtAvgT As Single = -1) As Double
        '=================================================================================
        '   DESCRIPTION: Subroutine to calculate stagnation pressure, given static
        '       pressure, mach number, gamma, and ratio of specific heat to gas
        '       constant (gamma / Rg).
        '=================================================================================
        Dim CpZ As Double, gammaZ As Double, gRgOverCp As Double
        Dim TAvg As Double

        If Pipe = 0 And ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSource.Alliance_Fluid_Library Or
           Pipe < 0 Or
           (TStag1 <= 0 And TStatic1 <= 0) Or
           ComponentData.SolutionData.UseImprovedStagStaticMethod = False Or
           ComponentData.SystemData.GammaAccuracy = GammaAccuracyEnum.Constant Then
            ' For example, gamma 1.4, Mach 0.5 and P 100 give 100 * 1.05^3.5, about 118.6.
            PStag = P_1 * ((1.0 + (((gamma1 - 1.0) / 2) * M1 ^ 2)) ^ (gamma1 / (gamma1 - 1.0))) 'The usual way
        Else    'Do it the new way : We need to determine properties at Tstat = Tstag - Mach number.
            ' A non-positive CpAtAvgT triggers a property lookup. The value found is returned
            ' through the ByRef argument to the caller.
            If TStag1 > 0 And TStatic1 > 0 Then
                ' TAvg is the mean when both temperatures are positive; for example, 540 and
                ' 520 give 530. Otherwise the one positive temperature is used. The case where
                ' both are non-positive already took the usual path.
                TAvg = (TStag1 + TStatic1) / 2
            ElseIf TStag1 > 0 Then
                TAvg = TStag1
            ElseIf TStatic1 > 0 Then
                TAvg = TStatic1
            End If
            If CpAtAvgT <= 0 Then  'CpAtAvgT is generally less than one and only calculated at the first call of the solve cycle if pipe is not adiabatic. It is >0 during each iterate cycle.
                GetProps_Cp_Gamma_Z_ASonic(Pipe, TAvg, P_1, CpAtAvgT, CpZ, gRgOverCp, gammaZ, False, 0.0#, 0.0#, 0.0#, 0.0F, False, True)
            Else
                Dim CpAtAvgTCopy As Single = CpAtAvgT
                GetProps_Cp_Gamma_Z_ASonic(Pipe, TAvg, P_1, CpAtAvgTCopy, CpZ, gRgOverCp, gammaZ, False, 0.0#, 0.0#, 0.0#, 0.0F, False, True)
            End If
            ' When CpZ equals gamma1, gamma1/2 * (1 - 1/CpZ) reduces to (gamma1 - 1)/2, which is
            ' the usual formula.
            PStag = P_1 * ((1.0 + (gamma1 / 2 * (1 - 1 / CpZ) * M1 ^ 2)) ^ (gamma1 / (gamma1 - 1.0)))
        End If
        'Limit results
        PStag = PressureLimit(PStag)

    End Function
    ''' <summary>
    ''' Inverse of PStag: the same expressions with a negated exponent. For example, 118.6 at Mach
    ''' 0.5 and gamma 1.4 gives about 100.
    ''' </summary>
    Friend Function PStatic(ByVal Pipe As Integer, ByRef Po_1 As Double, ByVal M1 As Double, ByVal gamma1 As Double, ByVal Rg1 As Double, ByVal TStag1 As Double, ByVal TStatic1 As Double, Optional ByRef CpAtAvgT As Single = -1) As Double
        '=================================================================================
        '   DESCRIPTION: Subroutine to calculate static pressure, given stagnation
        '       pressure, mach number, gamma, and ratio of specific heat to gas
        '       constant (gamma / Rg).
        '=================================================================================
        Dim CpZ As Double, gammaZ As Double, gRgOverCp As Double
        Dim TAvg As Double

        If Pipe = 0 And ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSource.Alliance_Fluid_Library Or
           Pipe < 0 Or
            (TStag1 <= 0 And TStatic1 <= 0) Or
           ComponentData.SolutionData.UseImprovedStagStaticMethod = False Or
           ComponentData.SystemData.GammaAccuracy = GammaAccuracyEnum.Constant Then
            PStatic = Po_1 * (1.0 + (((gamma1 - 1.0) / 2) * M1 ^ 2)) ^ (-gamma1 / (gamma1 - 1.0))
        Else
            If TStag1 > 0 And TStatic1 > 0 Then
                TAvg = (TStag1 + TStatic1) / 2
            ElseIf TStag1 > 0 Then
                TAvg = TStag1
            ElseIf TStatic1 > 0 Then
                TAvg = TStatic1
            End If
            If CpAtAvgT <= 0 Then  'CpAtAvgT is generally less than one and only calculated at the first call of the solve cycle if pipe is not adiabatic. It is >0 during each iterate cycle.
                GetProps_Cp_Gamma_Z_ASonic(Pipe, TAvg, Po_1, CpAtAvgT, CpZ, gRgOverCp, gammaZ, False, 0.0#, 0.0#, 0.0#, 0.0F, False, True)
            Else
                Dim CpAtAvgTCopy As Single = CpAtAvgT
                GetProps_Cp_Gamma_Z_ASonic(Pipe, TAvg, Po_1, CpAtAvgTCopy, CpZ, gRgOverCp, gammaZ, False, 0.0#, 0.0#, 0.0#, 0.0F, False, True)
            End If
            PStatic = Po_1 * ((1.0 + (gamma1 / 2 * (1 - 1 / CpZ) * M1 ^ 2)) ^ (-gamma1 / (gamma1 - 1.0)))
        End If
        'Limit results
        PStatic = PressureLimit(PStatic)

    End Function

    ''' <summary>
    ''' Picks the main pipe and, for 90 degree branches, the branch pipe used for the special
    ''' junction loss on PipeIndex. A result of 0 means no pipe matched.
    ''' </summary>
    Friend Sub GetReferencePipesForPSM(ByRef SpecialLossType As Integer, ByRef PipeIndex As Integer, ByRef JctIndex As Integer, ByRef MainPipeIndex As Integer, Optional ByRef BranchPipeIndex As Integer = 0)

        ' BranchPipeIndex is ByRef, so it must be reset here or a value from the caller could
        ' survive for loss types that never assign it.
        BranchPipeIndex = 0 'Initialize the branch pipe selection here since not all pressure loss types use it

        Dim II As Integer
        Dim i1 As Integer
        Dim PipeArea As Single
        Select Case SpecialLossType
            Case JctModel.Branch_90Deg
                'Determine the index of main and branch pipe, which is the larger and smaller diameter pipe of a 90deg tee-junction.
                'Other configuration need more inlets into the tee-junction, but uncommon and currently deemed misuse
                MainPipeIndex = 0
                For II = 1 To JctObj(JctIndex).NumberOfPipes
                    If JctObj(JctIndex).PipeIndex(II) <> PipeIndex Then
                        i1 = JctObj(JctIndex).PipeIndex(II)
                        ' The main pipe is the largest reduced-area pipe flowing into the
                        ' junction. PipeArea starts at 0, so the first inflowing pipe with a
                        ' positive area qualifies.
                        If (PipeObj(i1).DownstreamJctIndex = JctIndex And PipeObj(i1).OutputFlowPipe > 0 And PipeObj(i1).Area(diaChangeEnum.diaSolverReduced) > PipeArea) Then
                            ' When a larger inflowing pipe replaces the current main, the old main
                            ' becomes the branch only if no branch was set yet.
                            If BranchPipeIndex = 0 And MainPipeIndex > 0 Then
                                'This branch should happen only once, IF the largest diameter pipe is in the opposite flow direction !!!
                                BranchPipeIndex = MainPipeIndex
                            End If
                            MainPipeIndex = i1
                            PipeArea = PipeObj(MainPipeIndex).Area(diaChangeEnum.diaSolverReduced)
                        Else
                            ' Every other pipe overwrites BranchPipeIndex, so the last one in
                            ' junction order wins.
                            BranchPipeIndex = i1
                        End If
                    End If
                Next II
                ' With more than 3 pipes, -1 tells the loss calculation to ignore the branch.
                If JctObj(JctIndex).NumberOfPipes > 3 Then
                    'BranchPipeIndex needed for special configurations with more than 3 pipes, i.e. 4 pipes and a valve on one leg.
                    'if so then these are ignored in the connecting loss coefficient calculation by setting BranchPipeIndex = -1
                    BranchPipeIndex = -1
                End If

            Case JctModel.Stub 'Double and stub branches

                MainPipeIndex = 0
                For II = 1 To JctObj(JctIndex).NumberOfPipes
                    If JctObj(JctIndex).PipeIndex(II) <> PipeIndex Then
                        MainPipeIndex = JctObj(JctIndex).PipeIndex(II)
                        ' The first other pipe that ends at this junction with positive flow is
                        ' taken. If none matches, MainPipeIndex stays 0.
                        If PipeObj(MainPipeIndex).JctIndexAtPipeEnd(PipeEndEnum.ToNode) = JctIndex And PipeObj(MainPipeIndex).OutputFlowPipe > 0 Then
                            Exit For
                        Else
                            MainPipeIndex = 0
                        End If
                    End If
                Next II

            Case JctModel.Tfitting
                'Other type pipe-to-pipe area changes

                MainPipeIndex = 0
                For II = 1 To JctObj(JctIndex).NumberOfPipes
                    If JctObj(JctIndex).PipeIndex(II) <> PipeIndex Then
                        MainPipeIndex = JctObj(JctIndex).PipeIndex(II)
                        If PipeObj(MainPipeIndex).JctIndexAtPipeEnd(PipeEndEnum.ToNode) = JctIndex And PipeObj(MainPipeIndex).OutputFlowPipe > 0 Then
                            Exit For
                        Else
                            MainPipeIndex = 0
                        End If
                    End If
                Next II

        End Select
    End Sub

End Module
