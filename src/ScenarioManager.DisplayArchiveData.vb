Partial Friend Class ScenarioManager

    ''' <summary>
    ''' Puts the archived output of the active scenario back into the model and shows it, in the
    ''' same steps SetScenario takes when only the output file is used: unarchive set 1, its
    ''' messages, then the output windows. A scenario with no archived data shows nothing.
    ''' </summary>
    Friend Sub DisplayArchiveData()
        If Not DoesCurrentHaveDataAvailable() Then Exit Sub
        UnarchiveOutput(1, False)
        ActiveScenario.UnarchiveMessages()
        ViewResults(True, False, True, -1)
        ArrangeFormOutput()
    End Sub
End Class
