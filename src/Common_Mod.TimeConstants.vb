Partial Module Common_Mod

    ' Lengths of time in seconds, for splitting a time in seconds into days, hours and minutes.
    Friend Const OneDay As Double = 86400
    Friend Const OneHour As Double = 3600
    Friend Const OneMin As Double = 60

End Module
