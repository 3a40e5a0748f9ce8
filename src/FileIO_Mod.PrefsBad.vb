Partial Module FileIO_Mod

    ''' <summary>
    ''' Tells the user that a section of the preferences file could not be read. ErrLocation names
    ''' the section, for example "Reading Database Libraries".
    ''' </summary>
    Friend Sub FilePrefsBad(ByVal ErrLocation As String)
        ShowMessage("There was an error reading the preferences file " & INI_FileName & "." & vbNewLine & ErrLocation & ".", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

End Module
