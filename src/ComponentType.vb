''' <summary>
''' Component-type numbers that the solver and cost code name through ComponentType. Junction kinds
''' take their JunctionTypeEnum numbers, since they are compared with JctObj(...).JctType and used
''' as indices of NumberOfComponentTypes; idx_SmoothPipe is a pipe roughness type.
''' </summary>
Friend NotInheritable Class ComponentType

    Private Sub New()
    End Sub

    Friend Const Pump As Integer = JunctionTypeEnum.PUMP
    Friend Const TankJct As Integer = JunctionTypeEnum.TANK
    Friend Const ReliefValve As Integer = JunctionTypeEnum.RELIEF_VALVE

    ''' <summary>The energy-using components (pumps) that energy costs apply to.</summary>
    Friend Const TYPEEnergy As Integer = JunctionTypeEnum.PUMP
    ''' <summary>The heating components (heat exchangers), grouped with energy in cost multipliers.</summary>
    Friend Const TYPEHeating As Integer = JunctionTypeEnum.HEAT_EXCH

    Friend Const idx_JunctionValveType As Integer = JunctionTypeEnum.VALVE
    Friend Const idx_CheckValveType As Integer = JunctionTypeEnum.CHECK_VALVE
    Friend Const idx_JunctionRVType As Integer = JunctionTypeEnum.RELIEF_VALVE
    Friend Const idx_JunctionControlValveType As Integer = JunctionTypeEnum.CONTROL_VALVE
    Friend Const idx_JunctionSprayType As Integer = JunctionTypeEnum.SPRAY
    ''' <summary>Assigned-pressure junction (JPresKnown data).</summary>
    Friend Const idx_JunctionJpresknownType As Integer = JunctionTypeEnum.PRESSURE_KNOWN
    ''' <summary>Reservoir open to an outside pressure: the tank junction.</summary>
    Friend Const idx_OutsidePressureJunctionType As Integer = JunctionTypeEnum.TANK
    ''' <summary>Pressurized vessel, always treated as stagnation: the gas accumulator.</summary>
    Friend Const idx_GasAccumulatorJunctionType As Integer = JunctionTypeEnum.GAS_ACCUMULATOR
    ''' <summary>Pressure-controlling junction, always treated as static: the control valve.</summary>
    Friend Const idx_PressureControlJunctionType As Integer = JunctionTypeEnum.CONTROL_VALVE

    ''' <summary>Hydraulically smooth pipe (friction-free leg test).</summary>
    Friend Const idx_SmoothPipe As Integer = roughnesscorrEnum.rough_Hyd

    ''' <summary>Component types by junction type.</summary>
    Public Enum ID
        ControlValve = JunctionTypeEnum.CONTROL_VALVE
        Pump = JunctionTypeEnum.PUMP
    End Enum

End Class
