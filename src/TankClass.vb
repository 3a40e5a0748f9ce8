' Holds one tank's state for the solver, converts its user inputs into solver units, and moves
' solver results back into the user-facing fields. SetupInitialSolverData runs first: it sets
' SurfacePressureSolver, TransientExists, the pressure limits and the solver temperature and
' volume. SetupTransientData then builds the tank's mass and energy state from the parent
' junction's output, using InitialTankVolumeSolver from that earlier setup.
' TransferSolverValuesToUser calls GetSolverValueInUserUnits to put solver results into
' SurfacePressure or Temperature, saving the user's value first. A later call with ResetFlag puts
' the saved value back, so each reset needs an earlier non-reset call of the same kind.
Option Strict Off
Option Explicit On

Imports ArrayStuff
Imports System.Collections.Generic

Partial Friend Class Tank

    Public FlowRateOut As Double 'volumetric flow rate of liquid from tank


    Public LastElevation As Single
    Public LastPressure As Double

    Public LiquidElevationNewFt As Single
    Public LiquidElevationOldFt As Single
    Public LastGasVolumeFt3 As Single
    Public LastLiquidVolumeFt3 As Single
    Public LastLiquidOverflowed As Boolean
    Public LevelChangeNew As Single
    Public LevelChangeOld As Single
    Public TankDrainedFlag As Boolean
    Public TankDrainedTime As Single
    Public TransientTankPressure As Double
    Public TransientTankTemperature As Double
    Public TransientTankDensity As Double
    Public TransientTankMass As Double
    Public TransientInternalEnergy As Double
    Public TransientVolume As Double
    Public TransientHeatRate As Double
    Public TransientMassInflow As Double
    Public TransientEnergyInflow As Double

    Public HeatType As Integer
    Public InitialTankVolumeSolver As Single 'initial tank volume in feet cubed for solver

    Public FiniteTankHeatTransferCoefficient As Single
    Public FiniteTankHeatTransferCoefficient_Units As String
    Public FiniteTankHeatTransferCoefficientSolver As Single

    Public FiniteTankHeatTransferArea As Single
    Public FiniteTankHeatTransferArea_Units As String
    Public FiniteTankHeatTransferAreaSolver As Single

    Public FiniteTankAmbientTemperature As Single
    Public FiniteTankAmbientTemperatureUnits As String
    Public FiniteTankAmbientTemperatureSolver As Single


    ' Transient Guess Variables
    Public Trans_Pressure_Guess As Double
    ''' <summary>
    ''' Set to the junction's output temperature by SetupTransientData, alongside
    ''' Trans_Pressure_Guess, as the start of a new transient solve.
    ''' </summary>
    Public Trans_Temperature_Guess As Double
    Public Trans_NetMassIn_Guess As Double
    Public Trans_NetEnergyIn_Guess As Double
    Public Trans_Rho_Guess As Double
    Public Trans_EnergyDens_Guess As Double
    Public Trans_NetMassIn_Guess_dP As Double
    Public Trans_NetEnergyIn_Guess_dP As Double
    Public Trans_Rho_Guess_dP As Double
    Public Trans_EnergyDens_Guess_dP As Double
    Public Trans_NetMassIn_Guess_dT As Double
    Public Trans_NetEnergyIn_Guess_dT As Double
    Public Trans_Rho_Guess_dT As Double
    Public Trans_EnergyDens_Guess_dT As Double

    ''' <summary>
    ''' SetupTransientData sets this to FiniteTankGuessStage.Guess, clears Trans_Converged and sets
    ''' Trans_Num_Iterations to zero.
    ''' </summary>
    Public Trans_Guess_Stage As FiniteTankGuessStage

    Public Trans_Converged As Boolean
    Public Trans_Num_Iterations As Integer

    ''' <summary>
    ''' Sized to the project's fluid count and filled from the parent junction's OutputConc in
    ''' SetupTransientData.
    ''' </summary>
    Public InitialConc() As Double   'for components

    ''' <summary>
    ''' SetupInitialSolverData sets this to False and ConcsDiffAtTime to -1 on every setup.
    ''' </summary>
    Public ConcsDiff As Boolean
    Public ConcsDiffAtTime As Single

    Public JctCostDBDesc As String


    'Event data

    'Multiple transient data

    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasCostData As Boolean
    Public JctHasConstraints As Boolean
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    Public JctSupportsSpecialCondition As Boolean
    Public JctHasEvents As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctDirectionalType As Boolean
    Public JctSupportsReferencePressure As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean

    Public NumTransientOutput As Integer
    Public NumTransientDataTypes As Integer

    ''' <summary>
    ''' Holds the user's surface pressure while a solver value is shown in SurfacePressure. It stays
    ''' 0 until a non-reset transfer stores a value.
    ''' </summary>
    Private mvarStoredSurfacePressure As Single
    ''' <summary>
    ''' Saved user temperature for the GSC temperature swap, kept apart from the pressure slot so
    ''' each restores on its own.
    ''' </summary>
    Private mvarStoredTemperature As Single

    ''' <summary>
    ''' In solver units. Set only when KnownInitialConditions is true, and always copied into
    ''' SurfacePressureSolver.
    ''' </summary>
    Public SurfacePressureSteady As Single
    Public TemperatureSteady As Double
    Public VolumeSteady As Double
    Public TransientExists As Boolean

    Public BottomTankElevationFt As Single
    Public TankHeightFt As Single
    Private mvarResistanceIn() As Single
    Private mvarResistanceOut() As Single
    Public ResistanceDataExists As Boolean

    ''' <summary>
    ''' Seeded with SurfacePressureSolver at the end of SetupInitialSolverData so the first time
    ''' step has a previous value.
    ''' </summary>
    Public SurfacePressureSolverPreviousTime As Single
    Public TankAreaFt2 As Single
    Public IsReferencePressure As Boolean
    ''' <summary>
    ''' -1 when the limit has no units or when the max converts to exactly 0. A min that converts to
    ''' 0 stays 0.
    ''' </summary>
    Public PressureMaxSolver As Single
    Public PressureMinSolver As Single

    ''' <summary>
    ''' SetupInitialSolverData resets this to 0.
    ''' </summary>
    Public StartIndex As Integer

    'Property definitions
    Private mvarDataOrigin() As String
    Private mvarDataOriginDisplay() As String

    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)

    'Transfers solver values into user-defined global variables
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

        ' Pressure is saved and overwritten for the All and XTS types. A transient tank takes the
        ' XTS path of GetSolverValueInUserUnits. Otherwise SurfacePressureSolver is converted
        ' directly with a -1 reference argument.
        If (solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeXTS) Then
            'overwrite with solver value values, normalize all to Gauges
            If TransientExists Then
                ' ResetFlag only restores; it does not read the solver. A reset with no earlier
                ' transfer writes the slot's initial 0.
                If Not ResetFlag Then
                    mvarStoredSurfacePressure = SurfacePressure
                    SurfacePressure = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeXTS)
                Else
                    SurfacePressure = mvarStoredSurfacePressure
                End If
            Else
                If Not ResetFlag Then
                    mvarStoredSurfacePressure = SurfacePressure
                    SurfacePressure = ConvertPressure(SurfacePressureSolver, "", SurfacePressureUnits, -1)
                Else
                    SurfacePressure = mvarStoredSurfacePressure
                End If
            End If
        End If

        ' With the All type and parameter 1, pressure was already saved above, so it is not saved
        ' again here and the slot keeps the user's value.
        If (solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC) Then
            ' Only parameters 1 and 2 act. With the default 0, an All call swaps pressure through
            ' the branch above and leaves temperature alone.
            Select Case GSCParameter
                Case 1 ' pressure
                    If Not ResetFlag Then
                        If solverValueType <> solverValueTypeEnum.solverValueTypeAll Then
                            mvarStoredSurfacePressure = SurfacePressure
                        End If
                        SurfacePressure = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        SurfacePressure = mvarStoredSurfacePressure
                    End If
                Case 2 ' temperature
                    ' Temperature uses its own save slot, so restoring it does not touch the saved
                    ' pressure.
                    If Not ResetFlag Then
                        mvarStoredTemperature = Temperature
                        Temperature = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        Temperature = mvarStoredTemperature
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' SolverValue returns the raw solver-unit value and ReturnUnits returns the user unit string.
    ''' Both are ByRef outputs for the caller.
    ''' </summary>
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
        'Returns solver value in units appropriate for passed in types 

        Dim ReturnSolverValue As Single
        Dim ConversionFactor As Single

        ' Cleared first, so a case that matches nothing returns empty units along with a result of
        ' 0.
        ReturnUnits = ""

        Select Case solverValueType

            Case solverValueTypeEnum.solverValueTypeXTS

                ' For a non-transient tank the XTS case returns 0 and empty units.
                If TransientExists Then
                    SolverValue = SurfacePressureSolver
                    ReturnSolverValue = ConvertPressure(SolverValue, "", SurfacePressureUnits, -1)
                    ReturnUnits = SurfacePressureUnits
                End If

            Case solverValueTypeEnum.solverValueTypeGSC

                Select Case GSCParameter

                    Case 1
                        SolverValue = SurfacePressureSolver
                        ' The GSC pressure is converted against the ambient pressure at the parent
                        ' junction's first elevation. The XTS case passes -1 instead, so the two
                        ' cases can give different user values for the same solver pressure.
                        ConversionFactor = SolveMod.GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ParentJctIndex).JctElevation(1), 0)
                        ReturnSolverValue = ConvertPressure(SolverValue, "", SurfacePressureUnits, ConversionFactor)
                        ReturnUnits = SurfacePressureUnits
                    Case 2
                        SolverValue = TemperatureSolver
                        ReturnSolverValue = ConvertTemperature(SolverValue, "", TemperatureUnits)
                        ReturnUnits = TemperatureUnits

                End Select

        End Select

        GetSolverValueInUserUnits = ReturnSolverValue

    End Function

    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)
        Dim ReferencePressurePsig As Single

        ConcsDiff = False
        ConcsDiffAtTime = -1

        ' For application 20, or for 6 with XTS enabled, known initial conditions make the tank a
        ' reference pressure with BalanceEnergy 0. Unknown ones give BalanceEnergy -1.
        If GetAppNumber("") = 20 Or (GetAppNumber("") = 6 And XTSEnabled) Then
            If KnownInitialConditions Then
                IsReferencePressure = True
                BalanceEnergy = 0
            Else
                IsReferencePressure = False
                BalanceEnergy = -1
            End If
        End If

        If KnownInitialConditions Then
            ' With KnownParametersInitially 2 the user's SurfacePressure is ignored and 1 atm is
            ' used. Otherwise the user's pressure is converted against the ambient pressure at the
            ' tank's initial liquid elevation.
            If KnownParametersInitially = 2 Then
                '***for KTS make reference pressure = 0 psig
                SurfacePressureSteady = ConvertPressure(1, "atm", "", -1)
                SurfacePressureSolver = SurfacePressureSteady
            Else
                ReferencePressurePsig = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ParentJctIndex).JTank.LiquidElevationFt(LiqLevelEnum.LiqLevelInitial), 0)
                SurfacePressureSteady = ConvertPressure(SurfacePressure, SurfacePressureUnits, "", ReferencePressurePsig)
                SurfacePressureSolver = SurfacePressureSteady
            End If
        End If

        ' Both limits start at -1 and keep it when their units are absent.
        PressureMaxSolver = -1
        PressureMinSolver = -1

        If UnitsExist(PressureMaxUnits) Then
            PressureMaxSolver = ConvertPressure(PressureMax, PressureMaxUnits, "", -1)
            If PressureMaxSolver = 0 Then
                PressureMaxSolver = -1
            End If
        End If
        If UnitsExist(PressureMinUnits) Then
            PressureMinSolver = ConvertPressure(PressureMin, PressureMinUnits, "", -1)
        End If

        StartIndex = 0

        ' A special condition of 1 or more turns off transient behaviour whatever the data says.
        If Not (TransientSpecialCondition < 1) Then

            TransientExists = False

        Else

            ' Transient if either Y series of the first transient record varies over time.
            TransientExists = mvarTransientData(0).YDataVaries(1) OrElse mvarTransientData(0).YDataVaries(2)

            ' A constant first series still counts as transient under KnownHeatAndVolume when its
            ' first value is nonzero. A constant first value of 0 leaves TransientExists False.
            If Not mvarTransientData(0).YDataVaries(1) Then
                If FiniteTankThermodynamics = FiniteTankThermodynamicType.KnownHeatAndVolume Then
                    If Not mvarTransientData(0).YValue(1, 1) = 0 Then
                        TransientExists = True
                    End If
                End If
            End If

        End If


        ' Without temperature units, neither the temperature nor the TankType 2 volume and heat
        ' fields are converted. InitialTankVolumeSolver then keeps its earlier value.
        If UnitsExist(TemperatureUnits) Then
            ' HeatType 0 treats the input as a temperature. Any other HeatType scales it by the
            ' Btu-per-lbm factor and passes it through the same string round trip as the volume.
            If HeatType = 0 Then
                TemperatureSolver = ConvertTemperature(Temperature, TemperatureUnits, "")
            Else
                TemperatureSolver = CSingle(CStr(Temperature * Convert_To_Btu_p_lbm(TemperatureUnits)), False, False)
            End If
            TemperatureSteady = TemperatureSolver
            If TankType = 2 Then 'USE VOLUME VS. DEPTH
                VolumeSteady = CSingle(CStr(InitialTankVolume * Convert_To_Feet_Cubed(InitialTankVolume_Units)), False, False)
                InitialTankVolumeSolver = VolumeSteady

                ' This mode overwrites the user's heat-transfer coefficient, area and ambient
                ' temperature with fixed values before converting them. If
                ' Convert_To_Btu_p_hr_ft2_R returns f, the solver coefficient is 0.000001 × f ×
                ' 3600 = 0.0036·f.
                If FiniteTankThermodynamics = FiniteTankThermodynamicType.UniformHeatTransferCoefficient Then
                    FiniteTankHeatTransferCoefficient = 0.000001
                    FiniteTankHeatTransferCoefficient_Units = "Btu/s-ft2-R"
                    FiniteTankHeatTransferArea = 100
                    FiniteTankHeatTransferArea_Units = "feet2"
                    FiniteTankAmbientTemperature = 100
                    FiniteTankAmbientTemperatureUnits = "deg. F"

                    FiniteTankHeatTransferCoefficientSolver = CSng(FiniteTankHeatTransferCoefficient * Convert_To_Btu_p_hr_ft2_R(FiniteTankHeatTransferCoefficient_Units) * 3600)
                    FiniteTankHeatTransferAreaSolver = FiniteTankHeatTransferArea * Convert_To_Feet_Squared(FiniteTankHeatTransferArea_Units)
                    FiniteTankAmbientTemperatureSolver = ConvertTemperature(FiniteTankAmbientTemperature, FiniteTankAmbientTemperatureUnits, "")
                End If

            End If

        End If

        ' If known initial conditions are off, SurfacePressureSolver is not set here, so this
        ' copies whatever value it already held.
        SurfacePressureSolverPreviousTime = SurfacePressureSolver 'set for first time step

    End Sub

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)


        'transfer transient tank pressure and temperature from junction into local variables
        TransientTankPressure = JctObj(ParentJctIndex).OutputPressureStag 'psia
        TransientTankTemperature = JctObj(ParentJctIndex).OutputTemperatureStag 'deg. R


        'get tank initial concentrations
        ReDim InitialConc(ComponentData.SystemData.NumberOfProjectFluids - 1)
        Dim C As Integer
        For C = 0 To ComponentData.SystemData.NumberOfProjectFluids - 1
            InitialConc(C) = JctObj(ParentJctIndex).OutputConc(C)
        Next

        ' Always a reference pressure during transients, overriding what SetupInitialSolverData
        ' chose.
        IsReferencePressure = True
        If TankType = 2 Then 'if volume vs. time then
            BalanceEnergy = 0 'energy for transient tank can't be adiabatic
        End If

        ' Density comes from the junction's output pressure and temperature, using the negated
        ' junction index.
        TransientTankDensity = rho(-ParentJctIndex, TransientTankPressure, TransientTankTemperature, -1, -1)
        ' Uses InitialTankVolumeSolver, which only SetupInitialSolverData sets (TankType 2 with
        ' temperature units), so that setup must run first.
        TransientTankMass = TransientTankDensity * InitialTankVolumeSolver

        ' The mass times the H_From_T value, less a term proportional to pressure over density,
        ' gives the initial internal energy.
        TransientInternalEnergy = TransientTankMass * (H_From_T(TransientTankTemperature, TransientTankPressure, -ParentJctIndex) - TransientTankPressure * 0.00128506746 / (TransientTankDensity * 0.0069444438888889))

        TransientHeatRate = 0

        TransientVolume = InitialTankVolumeSolver

        NetMassEnergyFlowIntoJunction(ParentJctIndex, TransientMassInflow, TransientEnergyInflow)

        ' Newton-style guesses start from the junction's current state, with the stage,
        ' convergence flag and iteration count reset so each setup begins a fresh solve.
        Trans_Pressure_Guess = TransientTankPressure
        Trans_Temperature_Guess = TransientTankTemperature
        Trans_Guess_Stage = FiniteTankGuessStage.Guess
        Trans_Converged = False
        Trans_Num_Iterations = 0

    End Sub

End Class
