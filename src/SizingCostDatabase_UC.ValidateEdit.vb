Partial Friend Class SizingCostDatabase_UC

    ''' <summary>
    ''' Checks the value just edited in the modify grid. Multipliers must be numbers of 0 or more
    ''' and durations whole numbers of 0 or more. The range text the grid shows for a group whose
    ''' pipes differ ("max - min") is accepted when left unchanged. A rejected entry is put back to
    ''' the range (or default) text and the user is told.
    ''' </summary>
    Private Function ValidateGRDModifyEdit(ByVal row As Integer, ByVal col As Integer, ByVal modType As dbGRDModifyModifierType) As Boolean
        Dim text As String = GRD_DBModify.TextMatrix(row, col).Trim
        Dim rangeText As String = GetRangeStringForModifyGrid(row, col, modType)
        If text = rangeText Then Return True
        Dim value As Double
        Dim ok As Boolean = IsNumeric(text)
        If ok Then
            value = CDbl(text)
            If modType = dbGRDModifyModifierType.modDuration Then
                ok = value >= 0 AndAlso value = Math.Floor(value)
            Else
                ok = value >= 0
            End If
        End If
        If Not ok Then
            GRD_DBModify.TextMatrix(row, col) = rangeText
            If modType = dbGRDModifyModifierType.modDuration Then
                ShowMessage("The duration must be a whole number of 0 or more.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ShowMessage("The multiplier must be a number of 0 or more.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
        Return ok
    End Function

End Class
