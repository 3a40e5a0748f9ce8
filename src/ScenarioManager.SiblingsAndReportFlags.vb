Partial Friend Class ScenarioManager
#Region "Declarations"
#End Region

#Region "Methods"

#Region "Get"

    Friend Function GetScenarioSiblingsDictionary(ReturnFullPathNames As Boolean) As Dictionary(Of Integer, String)
        '------------------------------------------------------------------------------
        'Returns the siblings of the current scenario
        '------------------------------------------------------------------------------
        Dim ParentScenInd As Integer
        Dim CurScenInd As Integer
        Dim DictSiblings As New Dictionary(Of Integer, String)

        'Look for siblings of the current scenario
        CurScenInd = ScenarioMgr.GetScenarioIndex(ScenarioMgr.CurrentPathName)
        ParentScenInd = ScenarioMgr.GetScenarioIndex(ScenarioMgr.Scenario(CurScenInd).Parent)
        ' Only a parent index above zero is searched, so a scenario whose parent is not found
        ' gets an empty dictionary back.
        If ParentScenInd > 0 Then
            Dim ParentPath As String = ScenarioMgr.Scenario(ParentScenInd).FullPath
            ' Scenarios are indexed from 1 to NumScenarios; slot 0 is never read here.
            For iScen As Integer = 1 To ScenarioMgr.NumScenarios
                ' Siblings are matched by comparing the stored parent path text with the
                ' parent's full path, so the current scenario also matches and is dropped
                ' below.
                If ScenarioMgr.Scenario(iScen).Parent = ParentPath Then
                    If Not iScen = CurScenInd Then
                        ' Each index is visited once, so Add never meets a duplicate key; the
                        ' value is the full path or the short name, depending on the flag.
                        DictSiblings.Add(iScen, If(ReturnFullPathNames, ScenarioMgr.Scenario(iScen).FullPath, ScenarioMgr.Scenario(iScen).Name))
                    End If
                End If
            Next iScen
        End If

        Return DictSiblings
    End Function

    Friend Function GetScenarioSiblingsDictionary(iBasisScenario As String, ReturnFullPathNames As Boolean) As Dictionary(Of Integer, String)
        '------------------------------------------------------------------------------
        'Returns the siblings of the basis scenario
        '------------------------------------------------------------------------------
        Dim ParentScenInd As Integer
        Dim DictSiblings As New Dictionary(Of Integer, String)

        'Look for siblings of the basis scenario
        ParentScenInd = ScenarioMgr.GetScenarioIndex(ScenarioMgr.Scenario(iBasisScenario).Parent)
        If ParentScenInd > 0 Then
            Dim ParentPath As String = ScenarioMgr.Scenario(ParentScenInd).FullPath
            For iScen As Integer = 1 To ScenarioMgr.NumScenarios
                If ScenarioMgr.Scenario(iScen).Parent = ParentPath Then
                    ' The basis scenario is excluded, so only its siblings are returned.
                    If Not iScen = iBasisScenario Then
                        DictSiblings.Add(iScen, If(ReturnFullPathNames, ScenarioMgr.Scenario(iScen).FullPath, ScenarioMgr.Scenario(iScen).Name))
                    End If
                End If
            Next iScen
        End If

        Return DictSiblings
    End Function

#End Region

#Region "Clear"

    ''' <summary>
    ''' Clears the pipejunction report totals flags.  Set to True when 
    ''' all of the junctions after a given scenario have been written
    ''' to the report table.  
    ''' </summary>
    Friend Sub ClearScenarioPipeJctTotalDoneFlags()
        Dim iscen As Integer
        ' Slots 1 to NumScenarios are reset; slot 0 is left as it is.
        For iscen = 1 To NumScenarios
            mvarScenario(iscen).ScenarioPipeJctTotalDone = False
        Next iscen
    End Sub

    ''' <summary>
    ''' Clears the UDTs report totals flags. All scenarios are set to False.
    ''' </summary>
    Friend Sub ClearScenarioUDTsDoneFlags()
        Dim iscen As Integer
        For iscen = 1 To NumScenarios
            mvarScenario(iscen).ScenarioUDTslDone = False
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Keys are child scenario indices; an object deleted in no direct child gives an empty
    ''' dictionary.
    ''' </summary>
    Friend Function GetScenWithDeleted(ObjType As objtypesEnum, ObjTag As Integer) As Dictionary(Of Integer, String)
        'Returns the scenarios as keys and the data (data stucture) as the value
        'where the pipe was marked deleted
        Dim DeletedData As String
        Dim DictScenariosWithDeleted As New Dictionary(Of Integer, String)

        With ScenarioMgr
            'Go through all the scenarios that are direct children of the current scenario
            '(Only need to do the search in the direct child scenarios as we don't care that something was
            'deleted in a grand child scenario while editing a direct child scenario.  The possibility
            'for the grand child scenario would have been looked at when we first add the pipe).
            For iscen As Integer = 1 To .NumScenarios
                If IsScenarioADirectChildOf(.Scenario(iscen).FullPath, .CurrentPathName) Then
                    DeletedData = .Scenario(iscen).ReturnDataIfObjIsDeleted(ObjType, ObjTag)
                    ' An empty string means the object is not marked deleted in that child, so
                    ' only children holding deleted data are listed.
                    If DeletedData.Length > 0 Then
                        DictScenariosWithDeleted.Add(iscen, DeletedData)
                    End If
                End If
            Next iscen
        End With

        Return DictScenariosWithDeleted

    End Function

#End Region

    Friend Enum outscenDispCurrentEnum
        outscenDispCurrentFirst
        outscenDispCurrentInOrder
        outscenDispCurrentBoth
    End Enum

    Friend Enum outscenNameEnum
        outscenNameShort
        outscenNameFullPath
    End Enum

End Class 'ScenarioManager
