' Stands in for the enumerations that the program's code names as GraphData_Form.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class GraphData_Form
    ''' <summary>Used in GraphList_Form.CreateGraphFromWorkspace.vb.</summary>
    Public Enum MaxMinValueChoice
        SelectedOnly
    End Enum
    ''' <summary>Used in GraphData_Form.PumpCurveChecksAndTransientLists.vb.</summary>
    Public Enum pumpoptEnum
        pumpSingle
        pumpMultiple
        pumpMultipleLooped
    End Enum
    ''' <summary>Used in GraphList_Form.CreateGraphFromWorkspace.vb.</summary>
    Public Enum ShowAnimationUsingType
        CurrentSeries
    End Enum
End Class
