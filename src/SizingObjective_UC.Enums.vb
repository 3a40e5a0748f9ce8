Partial Friend Class SizingObjective_UC

    ''' <summary>
    ''' Cost category of the cost selection matrix, key of the remembered grid layout.
    ''' </summary>
    Private Enum costSelectionMtxCostCatEnum
        None = 0
    End Enum

    ''' <summary>
    ''' Column of the cost grid remembered for a cost category.
    ''' </summary>
    Private Enum costGridColEnum
        None = 0
    End Enum

End Class
