' Stands in for the enumerations that the program's code names as AssignedPressure.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class AssignedPressure
    ''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
    Public Enum fgrEventOperator
        fgrEventOperator_FirstEvent
        fgrEventOperator_SecondEvent
    End Enum
    ''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
    Public Enum fgrStagnation
        stagnation
        static_Renamed
    End Enum
End Class
