Partial Class SizingConfigPanel_Form

    ''' <summary>
    ''' Pages of the sizing panel; each value is the index of its button (and its Tag), set in Load.
    ''' </summary>
    Friend Enum sizingpanelButtonsEnum
        sizingpanelObjective = 0
        sizingpanelSizeCostAssignments = 1
        sizingpanelCandidateSets = 2
        sizingpanelDesignRequirements = 3
        sizingpanelCostDB = 4
        sizingpanelSizingMethod = 5
        sizingpanelDependentDesignCases = 6
        sizingpanelSummary = 8
    End Enum

    ''' <summary>
    ''' Object type a sizing page last showed; none when no type applies.
    ''' </summary>
    Friend Enum sizingpanelObjectTypes
        sizingpanelObjectNone = -1
        sizingpanelPipes = 0
        sizingpanelPumps = 1
        sizingpanelCVs = 2
        sizingpanelJcts = 3
    End Enum

    ''' <summary>
    ''' What changed in the model, so the active sizing page reloads only what it needs.
    ''' </summary>
    Friend Enum WorkspaceSizingChangeEnum
        workspaceJctAndPipeChanged = 0
        workspacePipeChanged = 1
        workspaceJctChanged = 2
        workpaceRenumber = 3
        workspaceCSGsChanged = 4
        workspaceCostDBsChanged = 5
        workspaceSizeAssignmentsChanged = 6
        workspaceDesReqChanged = 7
        workspaceSizingPrefsChanged = 8
        workspaceSizingGotFocus = 9
    End Enum

End Class
