Partial Friend Module GlobalDeclarations

    ''' <summary>
    ''' Switches on the additional pump curve displays (corrected curves and the minimum flow
    ''' factor) in pump versus system graphs. Off unless a build turns it on.
    ''' </summary>
    Friend EnableMisaVoFeatures As Boolean = False

End Module
