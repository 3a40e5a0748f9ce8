Partial Module SOLVMOD2

    ' Set when a data file the solver needs (e.g. compressor curve data) is not found, with the
    ' text that tells which files and where they were expected.
    Friend FileOpenError As Boolean
    Friend FileOpenErrorStr As String

End Module
