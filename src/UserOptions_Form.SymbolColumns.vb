Partial Friend Class UserOptions_Form

    ''' <summary>
    ''' Columns of the symbols grid on the workspace "Other" page.
    ''' </summary>
    Private Const CLMN_CHECK As Integer = OptionsWkspOther_UC.CLMN_CHECK
    Private Const CLMN_CHARTER As Integer = OptionsWkspOther_UC.CLMN_CHARTER

End Class
