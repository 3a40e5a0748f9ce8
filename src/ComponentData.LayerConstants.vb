Partial Module ComponentData

    ''' <summary>Units text of a layer setting with no units chosen (the dataset's column default).</summary>
    Friend Const PARAMETER_UNITTYPE_FOR_NONE_CHOICE As String = "None"
    ''' <summary>Layer category of the standard pipe and junction layers (Workspace_Layers_Module.LayerCategoryEnum.Standard).</summary>
    Friend Const FOLDERPIPETYPEDEFAULT As Integer = 0
End Module
