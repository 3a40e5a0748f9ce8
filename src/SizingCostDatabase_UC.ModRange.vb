Partial Friend Class SizingCostDatabase_UC

    ''' <summary>
    ''' Grid row being examined: only the column of the modifier is needed.
    ''' </summary>
    Friend Class ModifyGridDataRow
        Friend Property ColumnIndex As Integer
    End Class

    ''' <summary>
    ''' Smallest and largest modifier value found so far. Single.MinValue in MinVal and
    ''' Single.MaxValue in MaxVal mean no value has been found yet.
    ''' </summary>
    Friend Class GetModRangeParams
        Friend Property ModRow As ModifyGridDataRow
        Friend Property MinVal As Single = Single.MinValue
        Friend Property MaxVal As Single = Single.MaxValue
    End Class

    ''' <summary>
    ''' Carries the grid and the range being collected into ApplyEditToChildPipes, whose Edit
    ''' delegate takes only the row.
    ''' </summary>
    Friend Class StateParams
        Friend Property grid As RENVEVIAGrid
        Friend Property StateStorage As GetModRangeParams

        ''' <summary>
        ''' Widens the stored range with the number in the given row and the stored column.
        ''' Cells that are not numbers are skipped.
        ''' </summary>
        Friend Function GetModRange(ByVal childRow As Integer) As Object
            Dim text As String = grid.TextMatrix(childRow, StateStorage.ModRow.ColumnIndex)
            If Not IsNumeric(text) Then Return Nothing
            Dim v As Single = CSng(text)
            With StateStorage
                If .MinVal = Single.MinValue OrElse v < .MinVal Then .MinVal = v
                If .MaxVal = Single.MaxValue OrElse v > .MaxVal Then .MaxVal = v
            End With
            Return Nothing
        End Function
    End Class

End Class
