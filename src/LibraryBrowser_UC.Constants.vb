Partial Public Class LibraryBrowser_UC

    ''' <summary>
    ''' No junction type (JunctionTypeEnum starts at 1).
    ''' </summary>
    Private Const UNDEFINED As JunctionTypeEnum = 0

End Class
