''' <summary>
''' Junction component data that can fill the global-edit property grid with its own rows.
''' </summary>
Friend Interface ICompIO
    Function FillEditGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon) As Object
End Interface
