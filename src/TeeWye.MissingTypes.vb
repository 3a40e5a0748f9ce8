' Stands in for the enumerations that the program's code names as TeeWye.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class TeeWye
    ''' <summary>Used in Graphics.TeeWyeAutoArrangement.vb.</summary>
    Public Enum loss
        TeeWyeOnly
    End Enum
    ''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
    Public Enum LossTypeEnum
        CorrectionFactor
    End Enum
    ''' <summary>Used in TeeWye_Form.LoadTransferAndPipeCombos.vb.</summary>
    Public Enum TeeWyeTypeIntEnum
        typeSharp
        typeRounded
        typeAreaChange
        typeWye
    End Enum
End Class
