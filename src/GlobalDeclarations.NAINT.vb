Partial Friend Module GlobalDeclarations

    ''' <summary>
    ''' "Not applicable" integer: no list selection or image (-1), so SelectedIndex &gt; NAINT
    ''' means an item is selected.
    ''' </summary>
    Friend Const NAINT As Integer = -1

End Module
