' Stands in for the enumerations that the program's code names as Pump.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class Pump
    ''' <summary>Used in Pump.FillJctTypeMDGrid.vb.</summary>
    Public Enum DerateMethodEnum
        FromPercentFines = 1 ' the ANSI/HI method (SlurryDerateMethodEnum.SlurryDerateMethodHI), the one with percent fines; Pump.MDParameterValue.vb tests the same values as 1
    End Enum
    ''' <summary>Used in CurveFit_Form.ShowPumpData.vb.</summary>
    Public Enum eDefinedBy
        EfficiencyDefined
        PowerDefined
    End Enum
    ''' <summary>Used in CurveFit_Form.ShowPumpData.vb.</summary>
    Public Enum eParameterVariants
        flowCorrectedVolumeFlow
        flowNonDimensionalSpeed
        flowVolMassFlow
    End Enum
    ''' <summary>Used in CurveFit_Form.ShowPumpData.vb.</summary>
    Public Enum ePressureParameterVariants
        pressureOutletStagnationPressureRatio
        pressureDPGage
        pressureInletStagnationPressureRatio
    End Enum
    ''' <summary>Used in Pump_Form.TransientGraphAndTransfer.vb. Names for GlobalDeclarations.PumpTransientModelEnum (the
    ''' stored TransientModel); None, Trip, Startup and four-quadrant without transient follow the
    ''' names, the XY (speed-vs-time data) models are a guess.</summary>
    Public Enum TransientModelEnum
        None_Model = GlobalDeclarations.PumpTransientModelEnum.PumpTransientModelNone
        XY_Model = GlobalDeclarations.PumpTransientModelEnum.PumpTransientModelNoInertia
        Main_Startup_Model = GlobalDeclarations.PumpTransientModelEnum.PumpTransientModelStartInertiaNoBackflow
        Main_Trip_Model = GlobalDeclarations.PumpTransientModelEnum.PumpTransientModelTripInertiaNoBackflow
        Four_Q_None_Model = GlobalDeclarations.PumpTransientModelEnum.PumpTransientModelFourQuadNoTransient
        Four_Q_XY_Model = GlobalDeclarations.PumpTransientModelEnum.PumpTransientModelStartFourQuadKnownSpeed
        Four_Q_Startup_Model = GlobalDeclarations.PumpTransientModelEnum.PumpTransientModelStartFourQuadKnownTorque
        Four_Q_Trip_Model = GlobalDeclarations.PumpTransientModelEnum.PumpTransientModelTripInertiaFourQuad
    End Enum
    ''' <summary>Used in Pump_Form.TransferPumpData.vb.</summary>
    Public Enum ControlTypes
        iNone
    End Enum
    ''' <summary>Used in Pump_Form.TransferPumpData.vb.</summary>
    Public Enum DerateTypes
        iNone
        iUserSpecValue
    End Enum
    ''' <summary>Used in Pump_Form.TransferPumpData.vb.</summary>
    Public Enum FricTypes
        iNoLosses
        iUserSpecValue
    End Enum
    ''' <summary>Used in Pump_Form.TransferPumpData.vb.</summary>
    Public Enum MaxEfficiencyTypes
        iMinimum
    End Enum
    ''' <summary>Used in Pump_Form.TransferPumpData.vb.</summary>
    Public Enum NumPumpsTypes
        iNoPumps
    End Enum
    ''' <summary>Used in Pump_Form.TransientGraphAndTransfer.vb.</summary>
    Public Enum ParameterEnum
        CostFunction
    End Enum
    ''' <summary>Used in Pump_Form.TransientGraphAndTransfer.vb.</summary>
    Public Enum EventLocationEnum
        NoLocation
        Time_Location
    End Enum
    ''' <summary>Used in Pump_Form.TransientGraphAndTransfer.vb.</summary>
    Public Enum EventJunctionEnum
        NoJunction
    End Enum
    ''' <summary>Used in Pump_Form.TransientGraphAndTransfer.vb.</summary>
    Public Enum SpecialTransitionEnum
        [Nothing]
    End Enum
End Class
