Partial Module Graphics

    ''' <summary>
    ''' Clears the windows whose contents are drawn from the output data, so none of them keeps
    ''' showing results that are no longer current: the graph window (its series and children;
    ''' error messages are kept) and the Visual Report diagram. Called whenever the output is
    ''' erased or rebuilt.
    ''' </summary>
    Friend Sub ClearOutputDependentWindows()

        If EXE_Mode Then On Error Resume Next

        If FORMGraph IsNot Nothing Then
            FORMGraph.clear(True)
            FORMGraph.GraphExists = False
        End If

        If FORMVisual IsNot Nothing Then ClearVR()

    End Sub

End Module
