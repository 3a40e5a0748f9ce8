' Stand-in for the accessor-method spellings of ComponentOne C1FlexGridClassic's indexed
' properties (get_TextMatrix(row, col), set_TextMatrix(row, col, value), ...), which the program
' calls as methods. A Visual Basic class cannot declare them beside its own properties, so they
' are extension methods here, each handing on to the property.

Imports System.Runtime.CompilerServices
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Each extension method passes its arguments straight to the grid's indexed property of the same
''' name, so calls written as get_X or set_X read or write that property. The optional -1 bounds of
''' get_Cell are handed on unchanged for the property to interpret.
''' </summary>
Public Module C1FlexGridClassicAccessors

    <Extension> Public Function get_TextMatrix(grid As C1FlexGridClassic, row As Integer, col As Integer) As String
        Return grid.TextMatrix(row, col)
    End Function

    <Extension> Public Sub set_TextMatrix(grid As C1FlexGridClassic, row As Integer, col As Integer, value As String)
        grid.TextMatrix(row, col) = value
    End Sub

    <Extension> Public Function get_Cell(grid As C1FlexGridClassic, setting As CellPropertySettings, Optional row1 As Integer = -1, Optional col1 As Integer = -1, Optional row2 As Integer = -1, Optional col2 As Integer = -1) As Object
        Return grid.Cell(setting, row1, col1, row2, col2)
    End Function

    <Extension> Public Sub set_Cell(grid As C1FlexGridClassic, setting As CellPropertySettings, row1 As Integer, col1 As Integer, value As Object)
        grid.Cell(setting, row1, col1) = value
    End Sub

    <Extension> Public Sub set_Cell(grid As C1FlexGridClassic, setting As CellPropertySettings, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, value As Object)
        grid.Cell(setting, row1, col1, row2, col2) = value
    End Sub

    <Extension> Public Function get_RowData(grid As C1FlexGridClassic, row As Integer) As Object
        Return grid.RowData(row)
    End Function

    <Extension> Public Sub set_RowData(grid As C1FlexGridClassic, row As Integer, value As Object)
        grid.RowData(row) = value
    End Sub

    <Extension> Public Function get_ColData(grid As C1FlexGridClassic, col As Integer) As Object
        Return grid.ColData(col)
    End Function

    <Extension> Public Sub set_ColData(grid As C1FlexGridClassic, col As Integer, value As Object)
        grid.ColData(col) = value
    End Sub

    <Extension> Public Function get_ColWidth(grid As C1FlexGridClassic, col As Integer) As Integer
        Return grid.ColWidth(col)
    End Function

    <Extension> Public Sub set_ColWidth(grid As C1FlexGridClassic, col As Integer, value As Integer)
        grid.ColWidth(col) = value
    End Sub

    <Extension> Public Function get_RowHeight(grid As C1FlexGridClassic, row As Integer) As Integer
        Return grid.RowHeight(row)
    End Function

    <Extension> Public Sub set_RowHeight(grid As C1FlexGridClassic, row As Integer, value As Integer)
        grid.RowHeight(row) = value
    End Sub

    <Extension> Public Function get_RowHidden(grid As C1FlexGridClassic, row As Integer) As Boolean
        Return grid.RowHidden(row)
    End Function

    <Extension> Public Sub set_RowHidden(grid As C1FlexGridClassic, row As Integer, value As Boolean)
        grid.RowHidden(row) = value
    End Sub

    <Extension> Public Sub set_ColHidden(grid As C1FlexGridClassic, col As Integer, value As Boolean)
        grid.ColHidden(col) = value
    End Sub

    <Extension> Public Sub set_ColAlignment(grid As C1FlexGridClassic, col As Integer, value As AlignmentSettings)
        grid.ColAlignment(col) = value
    End Sub

    <Extension> Public Sub set_FixedAlignment(grid As C1FlexGridClassic, col As Integer, value As AlignmentSettings)
        grid.FixedAlignment(col) = value
    End Sub

    <Extension> Public Sub set_IsCollapsed(grid As C1FlexGridClassic, row As Integer, value As Boolean)
        grid.IsCollapsed(row) = value
    End Sub

    <Extension> Public Sub set_IsSubtotal(grid As C1FlexGridClassic, row As Integer, value As Boolean)
        grid.IsSubtotal(row) = value
    End Sub

    <Extension> Public Sub set_MergeRow(grid As C1FlexGridClassic, row As Integer, value As Boolean)
        grid.MergeRow(row) = value
    End Sub

    <Extension> Public Sub set_RowOutlineLevel(grid As C1FlexGridClassic, row As Integer, value As Integer)
        grid.RowOutlineLevel(row) = value
    End Sub

End Module
