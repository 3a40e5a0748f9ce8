Partial Friend Class SizingObjective_UC

    ''' <summary>
    ''' Cost category of the cost selection matrix, key of the remembered grid layout.
    ''' </summary>
    Private Enum costSelectionMtxCostCatEnum
        None = 0
        ' Each cost category is keyed by its row in GRD_CostTypes.
        Material = 2
        Installation = 3
        Energy = 5
        Maintenance = 6
    End Enum

    ''' <summary>
    ''' Column of the cost grid remembered for a cost category.
    ''' </summary>
    Private Enum costGridColEnum
        None = 0
        ' Columns of GRD_CostTypes: sized (discrete), cost report only, not included.
        Sized = 1
        ReportOnly = 2
        NotIncluded = 3
    End Enum

End Class
