' Keeps checkpoint time steps as a set of integers exposed as comma-separated text, replays
' archived messages and transient events into the message manager, and names solution-control
' sections.
Option Strict Off
Option Explicit On

Partial Friend Class Scenario

    'This is used to load the string of file time steps to output checkpoint files for
    Friend Property CheckpointFileTimeStepsString As String
        Get
            ' Returns an empty string when the set has never been assigned.
            If mvarCheckpointFileTimeSteps Is Nothing Then Return ""
            Return String.Join(",", mvarCheckpointFileTimeSteps)
        End Get
        Set(value As String)
            ' Replaces the whole set; non-integer pieces are dropped and duplicates collapse, so
            ' "5,x,5,10" yields {5,10}.
            mvarCheckpointFileTimeSteps = New HashSet(Of Integer)
            For Each s In value.Split(","c)
                Dim integerValue As Integer
                If Integer.TryParse(s, integerValue) Then mvarCheckpointFileTimeSteps.Add(integerValue)
            Next
        End Set
    End Property

    'API to unarchive the messages
    Friend Sub UnarchiveMessages()
        Dim value As Boolean = ComponentData.ScenarioMgr.ProcessingUnarchive
        ' The unarchive flag is cleared only while messages load, then restored before events
        ' load.
        ComponentData.ScenarioMgr.ProcessingUnarchive = False
        GlobalDeclarations.MessageManager.loadMsgs(mvarMsgMgrArchiveLines)
        ComponentData.ScenarioMgr.ProcessingUnarchive = value
        GlobalDeclarations.MessageManager.loadEvents(mvarTransientMessageArchiveJctTag, mvarTransientMessageArchive)
    End Sub

    Friend Enum SolutionControlSameAsParentSection
        ALL
        Tolerance
        Relaxation
        Iterations
        TemperaturePressureLimits
        SolutionMethod
        AdvancedControls
    End Enum

End Class
