''' <summary>
''' Integer flags and junction-type numbers used by the control valve form and the visual report.
''' </summary>
Friend NotInheritable Class GlobalConstants

    Private Sub New()
    End Sub

    ''' <summary>Integer true/false flags (for example TransientParameter_Cv, PctDependentValues).</summary>
    Friend Const trueAFT As Integer = 1
    Friend Const falseAFT As Integer = 0
    Friend Const NAINT As Integer = GlobalDeclarations.NAINT

    ''' <summary>
    ''' Junction types counted by the visual report groups, numbered as JunctionTypeEnum. The
    ''' valve group counts six kinds.
    ''' </summary>
    Public Enum JctTypeEnum
        jctTank = JunctionTypeEnum.TANK
        jctHeatExchanger = JunctionTypeEnum.HEAT_EXCH
        jctPump = JunctionTypeEnum.PUMP
        jctCvValve = JunctionTypeEnum.VALVE
        jctControlValve = JunctionTypeEnum.CONTROL_VALVE
        jctCvpValve = JunctionTypeEnum.CHECK_VALVE
        jctExitOrifice = JunctionTypeEnum.ORIFICE
        jctDumpValve = JunctionTypeEnum.RELIEF_VALVE
        jctSolenoidValve = JunctionTypeEnum.THREE_WAY_VALVE
    End Enum

End Class
