' Copies a user-chosen subset of tank settings from a source junction's tank into this tank,
' driven by a checkbox grid. Each checked row's RowData code selects one group of fields to copy.
' Group order matters because the grid is walked top to bottom on the target's current state: a
' copied Tank Model changes which transient types are accepted, and a rejected Transient Model
' blocks later transient data rows. Incompatible choices are not copied; they add messages to the
' parent junction's error list, and the function returns True if any occurred.
Option Strict Off
Option Explicit On

Imports MatLibArrow11
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class Tank

    ''' <summary>
    ''' Public tank settings that the grid rows below copy field by field; UseTankVolumeData travels
    ''' with the tank area row rather than a row of its own.
    ''' </summary>
    Public DensityUnits As String
    Public KnownParametersInitially As Integer
    Public TankHeight As Single
    Public TankHeightUnits As String
    Public UseTankVolumeData As Integer
    Public PolytropicConstant As Single
    Public PressureMin As Single
    Public PressureMinUnits As String
    Public UseHighAccuracyTransientMethod As Boolean

    ''' <summary>
    ''' Returns True if any checked group was refused; refused groups leave this tank's values for
    ''' that group unchanged while other checked groups are still copied.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1FlexGridClassic) As Boolean
        Dim i As Integer
        Dim IndexIfMatch As Integer
        Dim CopyError As Boolean
        Dim sArray As Object
        Dim ModelTransientUnits As String
        Dim ModelMismatch As Boolean
        Dim TempVar As Integer
        Dim SourceTank As Tank

        ' In EXE mode a runtime error skips to the next statement, so a failing copy step can
        ' leave some fields updated and others not.
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' ModelMismatch is reset only here and in the Transient Model row, so its value carries
        ' forward to every later row of the loop.
        CopyError = False
        ModelMismatch = False

        ' Reads all source values through the source junction's tank object rather than through
        ' the junction itself.
        SourceTank = SourceJct.JTank

        ' Column 1 of each grid row holds the checkbox; only checked rows are copied, in row
        ' order.
        For i = 0 To GEGrid.Rows - 1
            If GEGrid.Cell(CellPropertySettings.flexcpChecked, i, 1) = CellCheckedSettings.flexChecked Then
                ' RowData carries a jctTanklistItems code; under Option Strict Off it is compared
                ' with the enum values by late binding.
                Select Case GEGrid.RowData(i)
                    Case jctTanklistItems.jctTanklistTankType '"Tank Model"
                        TankType = SourceTank.TankType

                    Case jctTanklistItems.jctTanklistKnownParameters
                        KnownParametersInitially = SourceTank.KnownParametersInitially

                    Case jctTanklistItems.jctTanklistLiquidElevation '"Liquid Elevation"
                        LiquidSurfaceType = SourceTank.LiquidSurfaceType
                        LiquidElevation = SourceTank.LiquidElevation
                        LiquidElevationUnits = SourceTank.LiquidElevationUnits

                    Case jctTanklistItems.jctTanklistSurfPres '"Surface Pressure"
                        SurfacePressure = SourceTank.SurfacePressure
                        SurfacePressureUnits = SourceTank.SurfacePressureUnits
                    Case jctTanklistItems.jctTanklistDensity '"Density"
                        Density = SourceTank.Density
                        ' The density and temperature unit strings are trimmed on copy; other unit
                        ' strings are copied as they are.
                        DensityUnits = SourceTank.DensityUnits.Trim
                    Case jctTanklistItems.jctTanklistTemperature '"Temperature"
                        Temperature = SourceTank.Temperature
                        TemperatureUnits = SourceTank.TemperatureUnits.Trim
                    Case jctTanklistItems.jctTanklistVolume
                        InitialTankVolume = SourceTank.InitialTankVolume
                        InitialTankVolume_Units = SourceTank.InitialTankVolume_Units
                    Case jctTanklistItems.jctTanklistThermodynamics
                        FiniteTankThermodynamics = SourceTank.FiniteTankThermodynamics
                    Case jctTanklistItems.jctTanklistFiniteTankHeatUnits
                        FiniteTankHeat_Units = SourceTank.FiniteTankHeat_Units
                    Case jctTanklistItems.jctTanklistKnownInitialConditions
                        KnownInitialConditions = SourceTank.KnownInitialConditions
                    Case jctTanklistItems.jctTanklistUseHighAccuracyTransientMethod
                        UseHighAccuracyTransientMethod = SourceTank.UseHighAccuracyTransientMethod
                    Case jctTanklistItems.jctTanklistBalEnergy '"Balance Energy"
                        BalanceEnergy = SourceTank.BalanceEnergy
                    Case jctTanklistItems.jctTanklistBalConcentration
                        BalanceConcentration = SourceTank.BalanceConcentration
                    Case jctTanklistItems.jctTanklistTankElevationBottom '"Elevation at Bottom"
                        TankElevationBottom = SourceTank.TankElevationBottom
                        TankElevationBottomUnits = SourceTank.TankElevationBottomUnits
                    Case jctTanklistItems.jctTanklistTankHeight '"Tank Height"
                        TankHeight = SourceTank.TankHeight
                        TankHeightUnits = SourceTank.TankHeightUnits
                    Case jctTanklistItems.jctTanklistTankArea '"Tank Area or Diameter"
                        ' The area choice, area value and units are copied together, and the whole
                        ' volume table follows them.
                        UseTankVolumeData = SourceTank.UseTankVolumeData
                        TankArea = SourceTank.TankArea
                        TankAreaUnits = SourceTank.TankAreaUnits
                        'fill in values from source tank object
                        ClearAllTankVolumeData(False)
                        TankVolumeData.CopyMeFrom(SourceTank.TankVolumeData)
                    Case jctTanklistItems.jctTanklistPolytropicConstant '"Polytropic Constant"
                        PolytropicConstant = SourceTank.PolytropicConstant
                    Case jctTanklistItems.jctTanklistPressureMax '"Maximum Pressure"
                        PressureMax = SourceTank.PressureMax
                        PressureMaxUnits = SourceTank.PressureMaxUnits
                    Case jctTanklistItems.jctTanklistPressureMin '"Minimum Pressure"
                        PressureMin = SourceTank.PressureMin
                        PressureMinUnits = SourceTank.PressureMinUnits
                    Case jctTanklistItems.jctTanklistTransientModel '"Transient Model"
                        ' The check uses this tank's TankType, which a Tank Model row earlier in
                        ' the grid may already have replaced.
                        ModelMismatch = False
                        ' Refused pairs are: type 0 with model 3; type 1 with models 1 or 3; type
                        ' 2 with models 1 or 2. Example: target type 2 and source model 2 sets
                        ' ModelMismatch, so TransientModel keeps its old value.
                        Select Case TankType
                            Case 0 '"Constant Pressure"
                                Select Case SourceTank.TransientModel
                                    Case 3 '"Pressure"
                                        ModelMismatch = True
                                End Select
                            Case 1 '"Constant Elevation"
                                Select Case SourceTank.TransientModel
                                    Case 1 '"Elevation"
                                        ModelMismatch = True
                                    Case 3 '"Pressure"
                                        ModelMismatch = True
                                End Select
                            Case 2 '"Constant Volume"
                                Select Case SourceTank.TransientModel
                                    Case 1 '"Elevation"
                                        ModelMismatch = True
                                    Case 2 '"Surface Pressure"
                                        ModelMismatch = True
                                End Select
                        End Select
                        ' On mismatch the message names the parent junction by its number, found
                        ' through ParentJctIndex in the global junction list.
                        If ModelMismatch Then
                            sArray = "Junction J" & ToSTR(GlobalDeclarations.JctObj(ParentJctIndex).Number) & " - Invalid Transient Type for currently applied Tank Model"
                            GlobalDeclarations.JctObj(ParentJctIndex).AddStringToErrorArray(sArray)
                            CopyError = True
                        Else
                            TransientModel = SourceTank.TransientModel
                        End If

                    Case jctTanklistItems.jctTanklistKFactors
                        ' If both junctions have the same pipe count, pipe n takes source pipe n;
                        ' otherwise every pipe takes source pipe 1. Example: 3 target pipes and 2
                        ' source pipes give all three the source pipe 1 K values.
                        For TempVar = 1 To NumJctTypePipes
                            If NumJctTypePipes = SourceJct.NumberOfPipes Then
                                IndexIfMatch = TempVar
                            Else
                                IndexIfMatch = 1
                            End If
                            mvarK_In(TempVar) = SourceTank.K_In(IndexIfMatch)
                            mvarK_Out(TempVar) = SourceTank.K_Out(IndexIfMatch)
                            mvarLossType(TempVar) = SourceTank.LossType(IndexIfMatch)
                            mvarR_D(TempVar) = SourceTank.R_D(IndexIfMatch)
                        Next TempVar
                    Case jctTanklistItems.jctTanklistPipeDepth '"Pipe Depth or Elevation"
                        ' The depth-or-elevation choice and units are copied once; the per-pipe
                        ' values follow the same index rule as the K factors.
                        UsePipeElevation = SourceTank.UsePipeElevation
                        DepthUnits = SourceTank.DepthUnits
                        For TempVar = 1 To NumJctTypePipes
                            If NumJctTypePipes = SourceJct.NumberOfPipes Then
                                IndexIfMatch = TempVar
                            Else
                                IndexIfMatch = 1
                            End If
                            mvarPipeDepthElev(TempVar) = SourceTank.PipeDepthElev(IndexIfMatch)
                        Next TempVar
                    Case jctTanklistItems.jctTanklistOptFlag
                        OptimizeFlag = SourceTank.OptimizeFlag
                    Case jctTanklistItems.jctTanklistFluid
                        FluidName = SourceTank.FluidName
                    Case jctTanklistItems.jctTanklistFirstTransientData
                        ' A mismatch raised by a Transient Model row earlier in the grid skips
                        ' this row; one raised later has no effect on it.
                        If Not ModelMismatch Then
                            ' Picks the unit string that the current transient model expects:
                            ' elevation units, surface pressure units or maximum pressure units,
                            ' or "None" for model 0.
                            Select Case TransientModel
                                Case 0
                                    ModelTransientUnits = "None"
                                Case 1
                                    ModelTransientUnits = LiquidElevationUnits
                                Case 2
                                    ModelTransientUnits = SurfacePressureUnits
                                Case 3
                                    ModelTransientUnits = PressureMaxUnits
                            End Select
                            ' Refused only when all three hold: the source table's first Y units
                            ' differ from the expected units, UnitsExist accepts the expected
                            ' units, and the source units are not "Percent". Example: model 1
                            ' expecting "feet" with source units "meters" is refused if
                            ' UnitsExist("feet") is True.
                            If ModelTransientUnits <> SourceTank.TransientData(0).YUnits(1) And _
                               UnitsExist(ModelTransientUnits) And _
                               SourceTank.TransientData(0).YUnits(1) <> "Percent" Then
                                'error message will group properly with its
                                'associated tab like it should (example: "Flow Tab - ...")
                                sArray = "Junction J" & ToSTR(GlobalDeclarations.JctObj(ParentJctIndex).Number) & " - New transient data units (" & SourceTank.TransientData(0).YUnits(1) & ") do not match original Tank Model/Transient Type units (" & ModelTransientUnits & ")."
                                ' Three lines go into the parent junction's error list: the
                                ' mismatch, then two hint lines that begin with "  --".
                                GlobalDeclarations.JctObj(ParentJctIndex).AddStringToErrorArray(sArray)
                                sArray = "  -- Set the transient data units for J" & ToSTR(GlobalDeclarations.JctObj(ParentJctIndex).Number) & " by selecting the correct Tank Model/Transient Type units"
                                GlobalDeclarations.JctObj(ParentJctIndex).AddStringToErrorArray(sArray)
                                sArray = "  -- on the Model/Transient tabs, or by applying changes to the J" & ToSTR(GlobalDeclarations.JctObj(ParentJctIndex).Number) & " Reservoir Model and Transient Type."
                                GlobalDeclarations.JctObj(ParentJctIndex).AddStringToErrorArray(sArray)
                                CopyError = True
                            Else
                                'clear all transient data
                                ClearAllTransientData(0, False, 1)
                                'copy transient data
                                TransientData(0).CopyMeFrom(SourceTank.TransientData(0))
                                ' The percent-dependent flag is copied with either transient
                                ' table, so copying the second table after the first leaves the
                                ' source's single value.
                                PctDependentValues = SourceTank.PctDependentValues
                            End If
                        End If
                    Case jctTanklistItems.jctTanklistSecondTransientData
                        If Not ModelMismatch Then
                            ' Same unit check as the first table, applied to table 1 and the
                            ' source's table 1 units.
                            Select Case TransientModel
                                Case 0
                                    ModelTransientUnits = "None"
                                Case 1
                                    ModelTransientUnits = LiquidElevationUnits
                                Case 2
                                    ModelTransientUnits = SurfacePressureUnits
                                Case 3
                                    ModelTransientUnits = PressureMaxUnits
                            End Select
                            If ModelTransientUnits <> SourceTank.TransientData(1).YUnits(1) And _
                               UnitsExist(ModelTransientUnits) And _
                               SourceTank.TransientData(1).YUnits(1) <> "Percent" Then
                                'error message will group properly with its
                                'associated tab like it should (example: "Flow Tab - ...")
                                sArray = "Junction J" & ToSTR(GlobalDeclarations.JctObj(ParentJctIndex).Number) & " - New transient data units (" & SourceTank.TransientData(1).YUnits(1) & ") do not match original Tank Model/Transient Type units (" & ModelTransientUnits & ")."
                                GlobalDeclarations.JctObj(ParentJctIndex).AddStringToErrorArray(sArray)
                                sArray = "  -- Set the transient data units for J" & ToSTR(GlobalDeclarations.JctObj(ParentJctIndex).Number) & " by selecting the correct Tank Model/Transient Type units"
                                GlobalDeclarations.JctObj(ParentJctIndex).AddStringToErrorArray(sArray)
                                sArray = "  -- on the Model/Transient tabs, or by applying changes to the J" & ToSTR(GlobalDeclarations.JctObj(ParentJctIndex).Number) & " Reservoir Model and Transient Type."
                                GlobalDeclarations.JctObj(ParentJctIndex).AddStringToErrorArray(sArray)
                                CopyError = True
                            Else
                                'clear all transient data
                                ClearAllTransientData(1, False, 1)
                                'copy transient data
                                TransientData(1).CopyMeFrom(SourceTank.TransientData(1))
                                PctDependentValues = SourceTank.PctDependentValues
                            End If
                        End If
                    Case jctTanklistItems.jctTanklistTransientSpecialCondition
                        ' Copied on its own, with no check against the tank type or transient
                        ' model.
                        TransientSpecialCondition = SourceTank.TransientSpecialCondition
                    Case jctTanklistItems.jctTanklistRepeatTransient
                        ' Both repeat flags are copied as a pair, whichever transient tables were
                        ' copied.
                        RepeatTransient(0) = SourceTank.RepeatTransient(0)
                        RepeatTransient(1) = SourceTank.RepeatTransient(1)
                    Case jctTanklistItems.jctTanklistAbsoluteTime 'Absolute Time Option Front end
                        ' Copied with no check against the transient data tables.
                        AbsoluteTime = SourceTank.AbsoluteTime
                    Case jctTanklistItems.jctTanklistFirstEvent
                        ' Event 0 is copied as a whole: parameter, operator, value, units and both
                        ' location/object pairs, so a partly copied event never results.
                        EventParameter(0) = SourceTank.EventParameter(0)
                        EventOperator(0) = SourceTank.EventOperator(0)
                        EventValue(0) = SourceTank.EventValue(0)
                        EventValueUnits(0) = SourceTank.EventValueUnits(0)
                        EventFirstLocation(0) = SourceTank.EventFirstLocation(0)
                        EventFirstObject(0) = SourceTank.EventFirstObject(0)
                        EventSecondLocation(0) = SourceTank.EventSecondLocation(0)
                        EventSecondObject(0) = SourceTank.EventSecondObject(0)
                    Case jctTanklistItems.jctTanklistSecondEvent
                        ' Event 1 is copied with the same full set of fields as event 0.
                        EventParameter(1) = SourceTank.EventParameter(1)
                        EventOperator(1) = SourceTank.EventOperator(1)
                        EventValue(1) = SourceTank.EventValue(1)
                        EventValueUnits(1) = SourceTank.EventValueUnits(1)
                        EventFirstLocation(1) = SourceTank.EventFirstLocation(1)
                        EventFirstObject(1) = SourceTank.EventFirstObject(1)
                        EventSecondLocation(1) = SourceTank.EventSecondLocation(1)
                        EventSecondObject(1) = SourceTank.EventSecondObject(1)
                    Case jctTanklistItems.jctTanklistUpdateDensityWithTemperature
                        ' Copied on its own; the density value and units come only from the
                        ' Density row.
                        UpdateDensityWithTemperature = SourceTank.UpdateDensityWithTemperature
                End Select
            End If
        Next i

        ' Drops the local reference to the source tank; the source junction still holds it.
        SourceTank = Nothing

        ' True means at least one group was refused and the parent junction's error list has new
        ' messages.
        CopyJctTypeDataFromGrid = CopyError
    End Function
End Class
