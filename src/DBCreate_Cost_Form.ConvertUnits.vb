Partial Friend Class DBCreate_Cost_Form

    ''' <summary>
    ''' Size of one of the given units in the base units of its family: feet for "perLength",
    ''' pounds mass for "perMass", Btu/s for "perPower". A cost per unit divided by this gives the
    ''' cost per base unit, and multiplied by the factor of other units gives the cost per those
    ''' units, as CostItem does when it computes a cost.
    ''' </summary>
    Private Function ConvertUnits(ByVal Units As String, ByVal CostBasis As String) As Single
        Select Case CostBasis
            Case "perLength"
                Return Convert_To_Feet(Units)
            Case "perMass"
                Return Convert_To_lbm(Units)
            Case "perPower"
                Return Convert_To_Btu_p_s(Units)
            Case Else
                Return 1
        End Select
    End Function

End Class
