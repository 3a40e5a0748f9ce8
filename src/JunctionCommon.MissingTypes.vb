' Stands in for the enumerations that the program's code names as JunctionCommon.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class JunctionCommon
    ''' <summary>Used in Pump_Form.DataOnCloseAndEfficiencyGrid.vb.</summary>
    Public Enum CopyToEnum
        CopyFullData
    End Enum
    ''' <summary>Used in TeeWye_Form.ArrangementDiagramAndCopy.vb.</summary>
    Public Enum CopyTypeEnum
        Hydraulic
    End Enum
    ''' <summary>Used in TeeWye_Form.LoadTransferAndPipeCombos.vb.</summary>
    Public Enum DesignFlagEnum
        DoNotSpecify
        SolveFlow = 2 ' the OptimizeFlag values the junctions read as cost report only and all: 0, 2 and 3
        Solve3Way = 3
    End Enum
    ''' <summary>Used in ControlValve.SolverDataSetup.vb.</summary>
    Public Enum FailureActionInletEnum
        failureNoLeakage
        failureAllowLeakage
    End Enum
    ''' <summary>Used in ControlValve.SolverDataSetup.vb.</summary>
    Public Enum FailureActionOutletEnum
        failureAllowLeakage
        failureNoLeakage
    End Enum
    ''' <summary>Used in SolveMod.TransientEvents.vb.</summary>
    Public Enum jcJunctionKind
        ' JctType codes (JunctionTypeEnum), by the data each branch reads (SolveMod.TransientEvents.vb:214-391).
        jcPump = 17
        jcCheckValve = 10
        jcReliefValve = 21
        jcControlValve = 9
        jcValve = 8
    End Enum
    ''' <summary>Used in SolveMod.TransientEvents.vb.</summary>
    Public Enum jcSummaryEnum
        sumPercentOpen
    End Enum
    ''' <summary>Used in SolveMod.TeeLossAndFVector.vb, SolveMod.ValveStateAndSolutionProgress.vb.</summary>
    Public Enum jcttypeEnum
        ' JctType codes (JunctionTypeEnum), by the data each branch reads (SolveMod.TeeLossAndFVector.vb: JSpray,
        ' JReliefValve, the control valve's K; SolveMod.ValveStateAndSolutionProgress.vb: the check valve's "closed" message,
        ' JControlValve, JReliefValve, JFlowKnown, the pump's controls).
        jctSpray = 16
        jctRVent = 21
        jctCtrlVlv = 9
        jctSpecPt = 30 ' guessed: no junction type here; past MaxJctType, matches none
        jcttypeClosedValve = 10
        jcttypeControlValve = 9
        jcttypeReliefValve = 21
        jcttypeFlowPressureKnown = 3
        jcttypePump = 17
    End Enum
    ''' <summary>Used in SolveMod.LegFlowAndPressureQueries.vb.</summary>
    Public Enum JctTypeKey
        PumpJct = 17 ' JctType: JunctionTypeEnum.PUMP (the routine reads JPump)
    End Enum
    ''' <summary>Used in SolveMod.TeeLossAndFVector.vb.</summary>
    Public Enum jctTYTypes
        tytypTeeStraight
        tytypTeeStraightRounded
        tytypTeeAreaChange
        tytypWye
    End Enum
    ''' <summary>Used in HeatExchanger.FillJctTypeMDGrid.vb.</summary>
    Public Enum JncParamPos
        ' The heat exchanger's model-data codes (jctheatexchlistItems, HeatExchanger.ScenarioDataAndDefaults.vb:10-60), in their
        ' order: 102 loss model ... 132 reference density, 136 transient special condition ... 148.
        HT_TYPE_OF_LOSS = 102
        HT_USER_LOSS
        HT_FLOW_TYPE_OR_PRESS_LOSS
        HT_CURVE_FIT_TYPE
        HT_TYPE_OF_HEAT_EXCH
        HT_HEAT_TRANS_RATE
        HT_AMB_TEMP
        HT_FLOW_RATE
        HT_SPECIFIC_HEAT
        HT_INLET_TEMP
        HT_SURFACE_AREA
        HT_GEOM_CONVECT_FACTOR
        HT_SAFETY_FACTOR
        HT_UPSTREAM_AREA
        HT_OPTIMIZATION_FLAG_RUN
        HT_SOLUTION_METHOD
        HT_HEAT_LOSS
        HT_CHANNEL_PRESENCE
        HT_CHANNEL_AREA
        HT_CHANNEL_SURF_AREA
        HT_CONVECT_COEFF
        HT_RESISTANCE
        HT_HYDRAULIC_DIAMETER
        HT_SPECIFIC_POWER
        HT_SCALE_FACTOR
        HT_AUX_HEAT_EXCHNAGER_HEAT_SINK_TEMP_INDEX
        HT_BASE_TEST_CASE_INDEX_IF_THERE
        HT_INITIAL_ATMOS_PRES_CHANGE
        HT_INITIAL_ATMOS_PRES
        HT_BASE_ATMOS_PRES_INDEX
        HT_REFERENCE_DENSITY
        HT_ATMOS_HEATTRANS_VARY
        HT_CONVECT_COEFF_VARY
        HT_PERCENT_VALUES
        HT_SPECIAL_CONDITION
        HT_REPEAT_TRANS
        HT_ABSOLUTE_TIME_FLAG
        HT_ABS_VALUE_OF_EVENT1
        HT_TIME_DEP_VOLUMES
        HT_OVERALL_U_MODE
        HT_METAL_CONDUCTIVITY
        HT_METAL_THICKNESS
        HT_CONVECT_COEFF_REF_FLOW
        HT_REF_MASS_FLOW
        HT_REF_DYNAMIC_VISC
        HT_NUSSELT_NO_REYNOLD_RATIO
        HT_PRIM_SIDE_CONVECTION_COEFF
    End Enum
    ''' <summary>Used in SOLVMOD2.CompressorCalcs.vb.</summary>
    Public Enum JunctionEnumConstants
        JctCompressor = 17 ' JctType: the pump junction, the compressor here (SOLVMOD2.DependentFlowUpdates.vb:178)
        JctControlValve = 9
        JctExpansionJoint = 30 ' guessed: no junction type here; past MaxJctType, matches none
    End Enum
    ''' <summary>Used in SolveMod.TransientEvents.vb.</summary>
    Public Enum JunctionModelStatus
        jcClosing
        jcClosed
        jcReheating
        jcShuttingDown
        jcStarting
        jcOpening
        jcFullyOpen
    End Enum
    ''' <summary>Used in SOLVMOD2.TransferJctResultsToPipe.vb, SolveMod.FluidOutputVars.vb.</summary>
    Public Enum JunctionType
        ' JctType codes (JunctionTypeEnum) by the data read (SolveMod.FluidOutputVars.vb:645-707): JTank,
        ' JPresKnown, the branch.
        GeneralClosure = 30 ' guessed: no junction type here; past MaxJctType, matches none
        VT = 2
        JP = 4
        BB = 1
    End Enum
    ''' <summary>Used in ControlValve.SolverDataSetup.vb.</summary>
    Public Enum ModelStatusEnum
        modelStatusUndefined
        modelStatusTransientOnly
        modelStatusSteadyTransient
        modelStatusTransientRestart
        modelStatusSteadyOnly
        modelStatusSteadyRestart
        modelStatusSteadyAddedToTransient
        modelStatusInitialConditions
    End Enum
    ''' <summary>Used in Pump.FillJctTypeGrid.vb.</summary>
    Public Enum PumpSpecialEnum
        NoData
        Off
        OffWithFlowThru
    End Enum
    ''' <summary>Used in SolveMod.TeeLossAndFVector.vb.</summary>
    Public Enum RelValveTypes
        SewerMan
    End Enum
    ''' <summary>Used in ControlValve.SolverDataSetup.vb, SolveMod.ValveStateAndSolutionProgress.vb.</summary>
    Public Enum SpecialConditionEnum
        ' The control valve's special conditions (ControlValve.ListItemsAndDataConsistency.vb:155-168, SpecCondEnum): 0 none, 1 closed,
        ' 2 fully open (no control), 6 fully open, never control.
        isClosed = 1
        isOpen = 2
        isFixed = 6
        specialconOTempClosedValve = 9 ' Guessed: no condition of this name; numbered past SpecCondEnum's
    End Enum
    ''' <summary>Used in SolveMod.CreateLegsAndPipeHTOutput.vb.</summary>
    Public Enum specialConditionPipeSolverEnum
        SCSNone
        SCSVClosedByTransient
    End Enum
    ''' <summary>Used in SOLVMOD2.CompressorCalcs.vb.</summary>
    Public Enum SpecialSolverConditions
        SC_None
    End Enum
    ''' <summary>Used in SOLVMOD2.KFromCvOrKv.vb.</summary>
    Public Enum ValveTypes
        ' JctType codes (JunctionTypeEnum) by the data each branch reads (SOLVMOD2.KFromCvOrKv.vb:148-255).
        VALVE_ = 8
        CHECK_VALVE_ = 10
        RELIEF_VALVE_ = 21
        CONTROL_VALVE_ = 9
    End Enum
    ''' <summary>Used in DBCustom_Mod.InsulationAndCustomJcts.vb.</summary>
    Public Enum whatCopyEnum
        none
    End Enum
End Class
