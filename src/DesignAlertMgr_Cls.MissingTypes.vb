' Stands in for the enumerations that the program's code names as DesignAlertMgr_Cls.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class DesignAlertMgr_Cls
    ''' <summary>Used in JunctionCommon.DesignAlertChecks.vb.</summary>
    Public Enum DARealParamIndexPump
        HeadRise
        PressureRise
        VolFlow
        MassFlow
        InitialPressure
        ProofPressure
        OverallEffic
        Power
        Speed
        StagOutletPressure
        StagInletPressure
        ThermStagInletPressure
        ThermStagOutletPressure
    End Enum
    ''' <summary>Used in JunctionCommon.DesignAlertChecks.vb.</summary>
    Public Enum DARealParamIndexTank
        InitialTankLevel
        MaxTankLevel
        InitialTankVol
        MaxTankMass
    End Enum
    ''' <summary>Used in JunctionCommon.DesignAlertChecks.vb.</summary>
    Public Enum DARealParamIndexValve
        PressureDrop
        HeadLoss
        InitialValveSetting
        InitialActuatorSetting
        InitialPercentOpen
        Loss_Coeff
        CvParameter
        Flow
        MassFlow
        ExitPressure
        inletMinimumPressureLimit
    End Enum
End Class
