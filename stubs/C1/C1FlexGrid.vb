' Stand-in for ComponentOne's C1.Win.C1FlexGrid.C1FlexGrid: the grid with row, column and style
' collections and cell access by (row, col).

Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    Public Class C1FlexGrid
        Inherits C1FlexGridBase

        Private ReadOnly _rows As RowCollection
        Private ReadOnly _cols As ColumnCollection

        Public Sub New()
            _rows = New RowCollection(Me)
            _cols = New ColumnCollection(Me)
        End Sub

        <Browsable(False)>
        Public ReadOnly Property Rows As RowCollection
            Get
                Return _rows
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return _cols
            End Get
        End Property

        ''' <summary>The value of a cell.</summary>
        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                Return GetData(row, col)
            End Get
            Set(value As Object)
                SetData(row, col, value)
            End Set
        End Property

        ''' <summary>Empties what the flags name in a block of cells.</summary>
        Public Overloads Sub Clear(flags As ClearFlags, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            ClearRange(flags, Math.Min(row1, row2), Math.Min(col1, col2), Math.Max(row1, row2), Math.Max(col1, col2))
        End Sub
    End Class

End Namespace
