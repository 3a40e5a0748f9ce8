Partial Friend Class HeatExchanger_Form

    ' Units text put after the name of a dimensionless field in the close checks' messages.
    Private Const INT_UNITS_NONE As String = "(None)"

    Private Function LBL_UnitsNone() As String
        Return GetLanguageString(INT_UNITS_NONE)
    End Function

End Class
