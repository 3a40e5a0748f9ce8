Partial Module ComponentData

    Partial Public Structure OutputStyle
        ''' <summary>Which output is shown; the layers set it to show all output.</summary>
        Public OutputStyle As OutputStyleEnum
    End Structure
End Module
