Partial Module SolveMod
    ' Junction types whose objects keep pipe-specific K_In / K_Out values (Spray, Assigned
    ' Pressure, Branch, Tank and Pump). The Assigned Pressure and Tank junctions are the ones
    ' that may carry a fixed-flow system curve.
    Private Const JCT_SJ As Integer = JunctionTypeEnum.SPRAY
    Private Const JCT_BD As Integer = JunctionTypeEnum.PRESSURE_KNOWN
    Private Const JCT_BF As Integer = JunctionTypeEnum.BRANCH
    Private Const JCT_MJ As Integer = JunctionTypeEnum.TANK
    Private Const JCT_SUP As Integer = JunctionTypeEnum.PUMP
End Module
