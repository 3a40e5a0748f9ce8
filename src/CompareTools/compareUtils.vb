Namespace CompareTools
    Public Module compareUtils
        ''' <summary>
        ''' Adds goal parameter Key (ID GoalID, description, value type name and units) to Goals
        ''' unless it is already there, so the caller can fill Goals(Key).Data for each goal.
        ''' </summary>
        Public Sub AddToUnitsGoals(ByVal Goals As Dictionary(Of String, Compare_Export.Model.Parameter), ByVal Key As String,
                                   ByVal Kind As ValueTypeEnum, ByVal GoalID As Integer, ByVal Description As String,
                                   ByVal ValueType As String, ByVal Units As String)
            If Not Goals.ContainsKey(Key) Then
                Goals.Add(Key, New Compare_Export.Model.Parameter(GoalID, Description, ValueType, True, Units))
            End If
        End Sub
    End Module
End Namespace
