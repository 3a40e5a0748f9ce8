''' <summary>
''' Gives display labels for tree node types and holds a shared reference to a sizing summary form.
''' GetTreeNodeTypeEnumNameString maps each DiagramTreeNodeTypeEnum value to a short label through
''' one Select Case. Several distinct values share a label, such as the two candidate-set types and
''' all five size-cost types. Values with no listed case fall back to the enum member's own name.
''' </summary>
Friend Module DiagramTreeModule
    ''' <summary>
    ''' Module-level field, so any code in the assembly reads and writes the same single form
    ''' reference.
    ''' </summary>
    Friend FormSizingSummary As SizingSummary_Form
    ''' <summary>
    ''' Returns a fixed label for each listed type, checked top to bottom with the first matching
    ''' Case winning; nothing here validates the argument.
    ''' </summary>
    Public Function GetTreeNodeTypeEnumNameString(TNType As DiagramTreeNodeTypeEnum) As String
        Select Case TNType
            Case DiagramTreeNodeTypeEnum.TreenodeTypeNone
                Return "None"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootSizeCostAssign
                Return "Size/Cost Assign"
            ' This label is also returned for TreeNodeTypeCandidateSets below, so the text alone
            ' cannot tell the root node from the plain candidate-sets node.
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootCandidateSets
                Return "Candidate Sets"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootDesignRequirements
                Return "Design Requirements"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootAssignedCostDatabases
                Return "Assigned Cost Libraries"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootGeneralInfo
                Return "General Information"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootPipes
                Return "Pipes"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroup
                Return "Common Size Group"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroups
                Return "Common Size Groups"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSet
                Return "Candidate Set"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSets
                Return "Candidate Sets"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipes
                Return "Design Req. Pipes"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPumps
                Return "Design Req. Pumps"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValves
                Return "Design Req. Control Valves"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunctions
                Return "Design Req. General Junctions"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipe
                Return "Design Req. Pipe"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPump
                Return "Design Req. Pump"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValve
                Return "Design Req. Control Valve"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunction
                Return "Design Req. General Junction"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypePipe
                Return "Pipe"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypePump
                Return "Pump"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve
                Return "Control Valve"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction
                Return "General Junction"
            ' The labels for these library node types say "Library" or "Lib" even though the enum
            ' names say Database.
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabases
                Return "Libraries"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabase
                Return "Library"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseJunctionCosts
                Return "Lib Junction Costs"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabasePipeCosts
                Return "Lib Pipe Costs"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseFittingLossCosts
                Return "Lib Fitting/Loss Costs"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseEnergyCosts
                Return "Lib Energy Costs"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup
                Return "Max Cost Group"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroupsControlValve
                Return "Max Cost Group Valve"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroupsPump
                Return "Max Cost Group Pump"
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroupNotIn
                Return "Not In Group"
            ' The generic size-cost type and its four include/exclude variants all collapse to one
            ' label, so any detail about auto-sizing has to come from somewhere other than this
            ' string.
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCost,
                DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostAutoSizeInclude,
                DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostAutoSizeIncludeWhenChanged,
                DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostNoSizeInclude,
                DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostNoSizeExclude
                Return "Size Cost Option"
            ' Enum.ToString gives the member name for a defined value, and for an integer with no
            ' matching member it gives that number's digits as text.
            Case Else
                Return TNType.ToString
        End Select
    End Function

End Module
