Partial Module Optimization_Mod

    ''' <summary>
    ''' Like the pipes' RemoveDisconnectedDBs, for a common size group: finds the cost libraries
    ''' the group names that are no longer connected, or that have neither the pipe material cost
    ''' nor the additional loss cost field connected. With CheckOnly nothing is removed and the
    ''' first one found ends the search; otherwise every such library is removed. An emptied list
    ''' gets "%ALL%".
    ''' Returns True when such a library was found.
    ''' </summary>
    Friend Function RemoveRangeSetDisconnectedDBs(ByRef rangeSetIndex As Integer, Optional ByRef CheckOnly As Boolean = False) As Boolean
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim CostDBIndex As Integer
        Dim CostDBRemoved As Boolean = False
        Dim CostDBDesc As String
        Dim MoreDBsToRemove As Boolean = True
        Dim DBConIndex As Integer

        Do While MoreDBsToRemove
            MoreDBsToRemove = False
            For CostDBIndex = 1 To PipeSizeRange(rangeSetIndex).NumCostDBsUsed
                CostDBDesc = PipeSizeRange(rangeSetIndex).CostDBDesc(CostDBIndex)
                If CostDBDesc = "%ALL%" Then Exit For
                DBConIndex = DBCustom_Mod.GetDBIndex(CostDBDesc)
                If DBConIndex = 0 OrElse (ComponentData.DatabaseObj(DBConIndex).IsDBFieldConnected(DatabaseObject.dbFieldTypes.dbFieldPipeMaterialCost) = False And ComponentData.DatabaseObj(DBConIndex).IsDBFieldConnected(DatabaseObject.dbFieldTypes.dbFieldAddLossCost) = False) Then
                    If Not CheckOnly Then
                        RemoveRangeSetCostDB(rangeSetIndex, CostDBDesc)
                        MoreDBsToRemove = True
                    End If
                    CostDBRemoved = True
                    Exit For
                End If
            Next
        Loop

        If PipeSizeRange(rangeSetIndex).NumCostDBsUsed = 0 Then AddRangeSetCostDB(rangeSetIndex, "%ALL%")

        Return CostDBRemoved

ErrorHandler:
        ErrorMessage(ProgramName & ": Error while removing disconnected databases.")
        Return False

    End Function

End Module
