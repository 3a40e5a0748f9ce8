''' <summary>
''' Junction types as the solver and graph code compare them with JctObj(...).JctType, numbered as
''' JunctionTypeEnum (SolveMod.ForwardFlowAndResultChecks.vb lists them beside the plain numbers: 1, Tank, 4, Tee, 16, Pump).
''' </summary>
Friend Enum JctType
    Branch = JunctionTypeEnum.BRANCH
    Tank = JunctionTypeEnum.TANK
    ''' <summary>A reservoir's water surface: the tank junction.</summary>
    WaterSurf = JunctionTypeEnum.TANK
    FlowKnown = JunctionTypeEnum.FLOW_KNOWN
    PressureKnown = JunctionTypeEnum.PRESSURE_KNOWN
    ''' <summary>A junction with a measured (known) HGL: the assigned-pressure junction.</summary>
    MeasuredHGL = JunctionTypeEnum.PRESSURE_KNOWN
    AreaChange = JunctionTypeEnum.AREA_CHANGE
    Elbow = JunctionTypeEnum.ELBOW
    Tee = JunctionTypeEnum.TEE_AND_WYE
    TeeWye = JunctionTypeEnum.TEE_AND_WYE
    Valve = JunctionTypeEnum.VALVE
    ControlValve = JunctionTypeEnum.CONTROL_VALVE
    CheckValve = JunctionTypeEnum.CHECK_VALVE
    DeadEnd = JunctionTypeEnum.DEAD_END
    Orifice = JunctionTypeEnum.ORIFICE
    Venturi = JunctionTypeEnum.VENTURI
    Screen = JunctionTypeEnum.SCREEN_LOSS
    HeatExch = JunctionTypeEnum.HEAT_EXCH
    Spray = JunctionTypeEnum.SPRAY
    SprayNozzle = JunctionTypeEnum.SPRAY
    Pump = JunctionTypeEnum.PUMP
    PumpType = JunctionTypeEnum.PUMP
    GenericComponent = JunctionTypeEnum.GENCOMP
    ReliefValve = JunctionTypeEnum.RELIEF_VALVE
    ThreeWayValve = JunctionTypeEnum.THREE_WAY_VALVE
End Enum
