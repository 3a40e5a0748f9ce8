Partial Friend Class JunctionCommon

    ''' <summary>
    ''' Makes this junction the given type (numbered as JunctionTypeEnum): the object of the old
    ''' type is released, one of the new type is created and initialised, and it hands back its
    ''' name (the junction's name), maximum number of pipes and its starting special condition; the junction's data takes that
    ''' type's data version. The pipe arrays are sized to that maximum. A number that names no
    ''' junction type leaves the junction without a type.
    ''' </summary>
    Public Sub InitializeJctType(ByVal NewJctType As Integer)
        If EXE_Mode Then On Error Resume Next

        Dim TypeName As String = ""
        Dim SpcCond As Integer

        ReleaseInternalType()

        Select Case NewJctType
            Case JunctionTypeEnum.BRANCH
                mvarBranch = New Branch
                mvarInternalType = mvarBranch
            Case JunctionTypeEnum.TANK
                mvarTank = New Tank
                mvarInternalType = mvarTank
            Case JunctionTypeEnum.FLOW_KNOWN
                mvarFlowKnown = New AssignedFlow
                mvarInternalType = mvarFlowKnown
            Case JunctionTypeEnum.PRESSURE_KNOWN
                mvarPressureKnown = New AssignedPressure
                mvarInternalType = mvarPressureKnown
            Case JunctionTypeEnum.AREA_CHANGE
                mvarAreaChange = New AreaChange
                mvarInternalType = mvarAreaChange
            Case JunctionTypeEnum.ELBOW
                mvarElbow = New Bend
                mvarInternalType = mvarElbow
            Case JunctionTypeEnum.TEE_AND_WYE
                mvarTeeWye = New TeeWye
                mvarInternalType = mvarTeeWye
            Case JunctionTypeEnum.VALVE
                mvarValve = New Valve
                mvarInternalType = mvarValve
            Case JunctionTypeEnum.CONTROL_VALVE
                mvarControlValve = New ControlValve
                mvarInternalType = mvarControlValve
            Case JunctionTypeEnum.CHECK_VALVE
                mvarCheckValve = New CheckValve
                mvarInternalType = mvarCheckValve
            Case JunctionTypeEnum.DEAD_END
                mvarDeadEnd = New DeadEnd
                mvarInternalType = mvarDeadEnd
            Case JunctionTypeEnum.ORIFICE
                mvarOrifice = New Orifice
                mvarInternalType = mvarOrifice
            Case JunctionTypeEnum.VENTURI
                mvarVenturi = New Venturi
                mvarInternalType = mvarVenturi
            Case JunctionTypeEnum.SCREEN_LOSS
                mvarScreen = New Screen_Cls
                mvarInternalType = mvarScreen
            Case JunctionTypeEnum.HEAT_EXCH
                mvarHeatExch = New HeatExchanger
                mvarInternalType = mvarHeatExch
            Case JunctionTypeEnum.SPRAY
                mvarSpray = New Spray
                mvarInternalType = mvarSpray
            Case JunctionTypeEnum.PUMP
                mvarPump = New Pump
                mvarInternalType = mvarPump
            Case JunctionTypeEnum.GENCOMP
                mvarGenComp = New GeneralComponent
                mvarInternalType = mvarGenComp
            Case JunctionTypeEnum.RELIEF_VALVE
                mvarReliefValve = New ReliefValve
                mvarInternalType = mvarReliefValve
            Case JunctionTypeEnum.SEPARATOR_JCT
                mvarSeparator = New Separator
                mvarInternalType = mvarSeparator
            Case JunctionTypeEnum.THREE_WAY_VALVE
                mvarThreeWayValve = New ThreeWayValve
                mvarInternalType = mvarThreeWayValve
            Case Else
                Exit Sub
        End Select

        JctType = NewJctType
        mvarInternalType.InitializeJctType(TypeName, mvarMaxNumPipes, SpcCond)
        mvarName = TypeName
        JctDataVersion = mvarInternalType.JctTypeVerNum()
        mvarSpecialCondition = SpcCond

        ReDim mvarPipeNumber(mvarMaxNumPipes)
        ReDim mvarPipeIndex(mvarMaxNumPipes)
        mvarNumberOfPipes = 0
    End Sub

End Class
