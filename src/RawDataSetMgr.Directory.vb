Partial Class RawDataSetMgr

    ''' <summary>
    ''' The folder where raw data files named by the model are looked for: the model's own folder
    ''' (the current folder for an untitled model), ending in a backslash.
    ''' </summary>
    Friend ReadOnly Property Directory As String
        Get
            Return BuildFilePath("", 7)
        End Get
    End Property

End Class
