Partial Class GSCGoal

    ''' <summary>
    ''' True for the unit families measured in length: Length (0) and Diameter (10), numbered as
    ''' Units_Mod.UnitFamily.
    ''' </summary>
    Private Function IsLengthFamily(ByVal Family As Integer) As Boolean
        Return Family = 0 Or Family = 10
    End Function

    ''' <summary>
    ''' True for the pressure families, Pressure (6), Pressure Differential (11), Pressure
    ''' Absolute (12) and Pressure Gradient (13), and for Specific Volume (34), numbered as
    ''' Units_Mod.UnitFamily.
    ''' </summary>
    Private Function IsPressureSpecificVolFamily(ByVal Family As Integer) As Boolean
        Select Case Family
            Case 6, 11, 12, 13, 34
                Return True
        End Select
        Return False
    End Function

End Class
