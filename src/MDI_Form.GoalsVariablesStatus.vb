Partial Friend Class MDI_Form

    ''' <summary>
    ''' Shows on the checklist whether the goal seek and control goals and variables passed their
    ''' check: the GSC settings item gets a tick when GoalsOK, an exclamation mark otherwise.
    ''' </summary>
    Friend Sub SetGoalsVariablesStatus(ByVal GoalsOK As Boolean)
        CheckList_Status(ChecklistEnum.checkListGSCSettings) = GoalsOK
    End Sub

End Class
