Partial Module ComponentData

    Partial Public Structure WorkspaceInfo
        ''' <summary>
        ''' Rows of the symbols grid on the workspace "Other" options page (row 0 is the header),
        ''' in the order OptionsWkspOther_UC fills them.
        ''' </summary>
        Friend Const ClosedJctSymbolRow As Integer = 1
        Friend Const ClosedPipeSymbolRow As Integer = 2
        Friend Const FittingRow As Integer = 3
        Friend Const TransientExistsRow As Integer = 4
        Friend Const TransientSpecCondRow As Integer = 5
        Friend Const GSCModelRow As Integer = 6
        Friend Const GoalSeekConditionRow As Integer = 7
        Friend Const InflowRow As Integer = 8
        Friend Const OutflowRow As Integer = 9
    End Structure

End Module
