' Stands in for the enumerations that the program's code names as CheckValve.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class CheckValve
    ''' <summary>Used in CheckValve.ModelDataValues.vb.</summary>
    Public Enum checkvaleEntranceCorrectionType
        MfrSupplied
    End Enum
    ''' <summary>Used in CheckValve.ModelDataValues.vb.</summary>
    Public Enum checkvalveBaseAreaType
        ValveArea
        ValveOrificeArea
        UserArea
        CoIncident
        ReducedAreaUpstream
        ReducedAreaDownstream
    End Enum
    ''' <summary>Used in CheckValve_Form.TransferCheckValveData.vb.</summary>
    Public Enum checkvalveBaseAreaTypeEnum
        checkvalvebaseareaOutletDiameter
        checkvalvebaseareaUserArea
    End Enum
    ''' <summary>Used in CheckValve.ModelDataValues.vb.</summary>
    Public Enum checkvalveCurveFitType
        Constants
        Deceleration
        TableOfPoints
    End Enum
    ''' <summary>Used in CheckValve.ModelDataValues.vb.</summary>
    Public Enum checkvalveFlowVariable
        VolFlowRate
        MassFlowRate
        Velocity
        ReynoldsNo
    End Enum
    ''' <summary>Used in CheckValve.ModelDataValues.vb.</summary>
    Public Enum checkvalveLossModel
        CheckLosses
        KvLosses
        KFactorLosses
        KVariableLosses
        ResistanceCurveLosses
    End Enum
    ''' <summary>Used in CheckValve_Form.TransferCheckValveData.vb.</summary>
    Public Enum checkvalveLossTypeEnum
        checkvalvelossCv = 0 ' the check valve's codes (CheckValve.ModelDataGridFill.vb:69-85): 0 Cv, 7 Kv, 1 K, 3 curve
        checkvalvelossKvConstant = 7
        checkvalvelossKconstant = 1
        checkvalvelossResistanceCurve = 3
        checkvalvelossK = 2 ' stores no value, as the curve: the K variable
    End Enum
    ''' <summary>Used in CheckValve.ModelDataValues.vb.</summary>
    Public Enum checkvalveOptimizationType
        Sized
        OptimizeWithCost
        ReportOnly
    End Enum
    ''' <summary>Used in CheckValve.ModelDataValues.vb.</summary>
    Public Enum checkvalvePressureType
        HeadLoss
    End Enum
    ''' <summary>Used in CheckValve_Form.TransferCheckValveData.vb.</summary>
    Public Enum checkvalveStateEnum
        checkvalvestateOpen
    End Enum
    ''' <summary>Used in CheckValve.ModelDataValues.vb.</summary>
    Public Enum checkvalveTransientSpecialCondition
        NA = -1 ' TransientSpecialCondition: -1 N/A, 0 none, 1 ignore, 2 infinite pipe (AssignedPressure.vb:2050-2058)
        None = 0
        IgnoreTransient = 1
        InfinitePipe = 2
    End Enum
End Class
