''' <summary>
''' Pump data shared by the pump junction and its four-quadrant data entry.
''' </summary>
Friend Module Pump_Mod

    ''' <summary>
    ''' Quality category by which four-quadrant pump data sets can be filtered. None means no
    ''' filter.
    ''' </summary>
    Friend Enum FourQuadQualityCategory
        None = 0
    End Enum

    ''' <summary>
    ''' Thresholds of PumpCtrlState: from FlowStates up a pump controls flow, from PressureStates
    ''' up it controls a pressure (the solver tests &gt;= 4 and &gt;= 5).
    ''' </summary>
    Friend Enum PumpCtrlStates
        FlowStates = 4
        PressureStates = 5
    End Enum

    ''' <summary>
    ''' Control state of a junction as the solver tests it, numbered as SolveMod.PumpCtrlStateEnum:
    ''' 0 not a pump, 1 no control, 2 off (special condition 2), 3 pressure control set but not
    ''' active, 4 flow control, 5 pressure control active once exceeded, 6 pressure control always.
    ''' </summary>
    Friend Function PumpCtrlState(ByVal JctIndex As Integer) As Integer
        If JctObj(JctIndex).JctType <> JunctionTypeEnum.PUMP Then Return SolveMod.PumpCtrlStateEnum.PumpCtrlStateNotPump
        If JctObj(JctIndex).SpecialCondition = SpecCondEnum.SPECIAL_OPEN Then Return SolveMod.PumpCtrlStateEnum.PumpCtrlStateOff
        With JctObj(JctIndex).JPump
            If .IsControlFlowPump Then Return SolveMod.PumpCtrlStateEnum.PumpCtrlStateFlow
            If .IsControlDischargePressurePump Or .IsControlSuctionPressurePump Then
                If .ControlIfExceeded = 0 Then Return SolveMod.PumpCtrlStateEnum.PumpCtrlStatePressureAlways
                If .IsPumpControlling Then Return SolveMod.PumpCtrlStateEnum.PumpCtrlStatePressureExceeded
                Return SolveMod.PumpCtrlStateEnum.PumpCtrlStatePressureNotExceeded
            End If
        End With
        Return SolveMod.PumpCtrlStateEnum.PumpCtrlStateNotControlled
    End Function

    ''' <summary>
    ''' Name of a pump transient model (PumpTransientModelEnum), as listed in the pump form and in
    ''' messages. A number outside the list gives "".
    ''' </summary>
    Friend Function GetPumpModelText(ByVal TransientModel As Integer) As String
        Select Case TransientModel
            Case PumpTransientModelEnum.PumpTransientModelNone : Return "None"
            Case PumpTransientModelEnum.PumpTransientModelNoInertia : Return "No Inertia (Speed vs. Time)"
            Case PumpTransientModelEnum.PumpTransientModelTripInertiaNoBackflow : Return "Trip With Inertia, No Backflow"
            Case PumpTransientModelEnum.PumpTransientModelTripInertiaFourQuad : Return "Trip With Inertia, Four Quadrant"
            Case PumpTransientModelEnum.PumpTransientModelStartFourQuadKnownSpeed : Return "Startup, Four Quadrant, Known Speed"
            Case PumpTransientModelEnum.PumpTransientModelStartInertiaNoBackflow : Return "Startup With Inertia, No Backflow"
            Case PumpTransientModelEnum.PumpTransientModelStartFourQuadKnownTorque : Return "Startup, Four Quadrant, Known Torque"
            Case PumpTransientModelEnum.PumpTransientModelFourQuadNoTransient : Return "Four Quadrant, No Transient"
        End Select
        Return ""
    End Function

End Module
