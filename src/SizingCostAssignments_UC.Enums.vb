Partial Class SizingCostAssignments_UC

    ''' <summary>
    ''' Object type of the size/cost assignment grid. The number is kept in undo records. The
    ''' sizecostType* names are the older names of the same values, and sizecostJunctions is the
    ''' junction list as a whole.
    ''' </summary>
    Friend Enum sizecostTypeEnum
        sizecostPipes = 0
        sizecostPumps = 1
        sizecostCVs = 2
        sizecostJcts = 3
        sizecostMassBlends = 4
        sizecostLoadJunctions = 5
        sizecostJunctions = sizecostJcts
        sizecostTypePipe = sizecostPipes
        sizecostTypePump = sizecostPumps
        sizecostTypeJunction = sizecostCVs
    End Enum

    ''' <summary>
    ''' Order of the rows of the assignment grid.
    ''' </summary>
    Friend Enum sortTypeEnum
        sortTypeNumber = 0
        sortTypeJctType = 1
        sortTypeSingleGroup = 2
        sortTypeNotInGroup = 3
        sortTypeAllGroupsIncludeNotInGroup = 4
        sortTypeAllGroupsExcludeNotInGroup = 5
    End Enum

    ''' <summary>
    ''' What the group name list is being shown for.
    ''' </summary>
    Friend Enum groupNameListUseType
        MoveTo = 0
        Delete = 1
        Rename = 2
    End Enum

End Class
