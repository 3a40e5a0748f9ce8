Option Strict Off
Option Explicit On
Imports System.Math
Partial Module Optimization_Mod

#Region "Optimization Module Declarations"

#End Region

#Region "Optimization Enumerations"

    ' /// <summary>
    '  /// Gets the gsc search method text.
    '  /// </summary>
    '  /// <param name="Index">The index.</param>
    '  /// <param name="LocalFormat">The local format.</param>
    '  /// <returns>System.String.</returns>
    '  /// 

    Friend Function GetGSCSearchMethodText(ByRef Index As Integer, Optional ByRef LocalFormat As Integer = 1) As String
        'Gets the name of the selected search method as a string.

        Select Case Index
            ' Search methods are numbered from 1. Format 0 gives the full name, 1 the short name
            ' with the full name in parentheses, 2 the short name, and 3 the full name with the
            ' short name in parentheses. An Index outside 1 to 3 returns an empty string.
            Case 1
                Select Case LocalFormat
                    Case 0
                        GetGSCSearchMethodText = "Modified Method of Feasible Directions"
                    Case 1
                        GetGSCSearchMethodText = "MMFD" & "  " & AddParen("Modified Method of Feasible Directions", False)
                    Case 2
                        GetGSCSearchMethodText = "MMFD"
                    Case 3
                        GetGSCSearchMethodText = "Modified Method of Feasible Directions" & "  " & AddParen("MMFD", False)
                End Select
            Case 2
                Select Case LocalFormat
                    Case 0
                        GetGSCSearchMethodText = "Sequential Linear Programming"
                    Case 1
                        GetGSCSearchMethodText = "SLP" & "  " & AddParen("Sequential Linear Programming", False)
                    Case 2
                        GetGSCSearchMethodText = "SLP"
                    Case 3
                        GetGSCSearchMethodText = "Sequential Linear Programming" & "  " & AddParen("SLP", False)
                End Select
            Case 3
                Select Case LocalFormat
                    Case 0
                        GetGSCSearchMethodText = "Sequential Quadratic Programming"
                    Case 1
                        GetGSCSearchMethodText = "SQP" & "  " & AddParen("Sequential Quadratic Programming", False)
                    Case 2
                        GetGSCSearchMethodText = "SQP"
                    Case 3
                        GetGSCSearchMethodText = "Sequential Quadratic Programming" & "  " & AddParen("SQP", False)
                End Select
            Case Else
                GetGSCSearchMethodText = ""
        End Select
    End Function

    Friend Function GetGSCGoalSeekMethodText(ByVal Index As Integer, Optional ByVal LocalFormat As Integer = 0) As String
        'Gets the name of the selected search method as a string.

        Select Case Index
            ' Goal-seek methods are numbered from 0, unlike the search methods. With no short
            ' form, formats 1 and 3 show the name twice.
            Case 0
                Select Case LocalFormat
                    Case 0
                        GetGSCGoalSeekMethodText = "Least Squares"
                    Case 1
                        GetGSCGoalSeekMethodText = "Least Squares" & "  " & AddParen("Least Squares", False)
                    Case 2
                        GetGSCGoalSeekMethodText = "Least Squares"
                    Case 3
                        GetGSCGoalSeekMethodText = "Least Squares" & "  " & AddParen("Least Squares", False)
                End Select
            Case 1
                Select Case LocalFormat
                    Case 0
                        GetGSCGoalSeekMethodText = "Beta Method"
                    Case 1
                        GetGSCGoalSeekMethodText = "Beta Method" & "  " & AddParen("Beta Method", False)
                    Case 2
                        GetGSCGoalSeekMethodText = "Beta Method"
                    Case 3
                        GetGSCGoalSeekMethodText = "Beta Method" & "  " & AddParen("Beta Method", False)
                End Select
            Case Else
                GetGSCGoalSeekMethodText = ""
        End Select
    End Function

    ' -feature–1990 ext-optml - Start Continuous Search Algorithms
    ' -feature–MMPM
    Friend Function GetGoalSeekMethodText(ByVal Index As Integer, Optional ByVal ShowDefaultText As Boolean = False) As String
        'Gets the name of the selected search method as a string.

        Select Case Index
            ' Only index 1 can carry the " (Default)" suffix.
            Case 1
                GetGoalSeekMethodText = "Modified Method of Feasible Directions"
                If ShowDefaultText Then GetGoalSeekMethodText = GetGoalSeekMethodText & " (Default)"
            Case 2
                GetGoalSeekMethodText = "Sequential Linear Programming"
            Case 3
                GetGoalSeekMethodText = "Sequential Quadratic Programming"
            Case 4
                GetGoalSeekMethodText = "Modern Penalty Method"
            Case 5
                GetGoalSeekMethodText = "Genetic Algorithm"
            Case 6
                GetGoalSeekMethodText = "Genetic Algorithm - Start Continuous MMFD"
            Case 7
                GetGoalSeekMethodText = "Genetic Algorithm - Start Continuous SQP"
            Case 8
                GetGoalSeekMethodText = "Genetic Algorithm - Start Continuous SLP"
            Case 9
                GetGoalSeekMethodText = "Genetic Algorithm - Start Continuous MPM"
            ' An index outside 1 to 9 stops on the assert in debug builds and otherwise returns
            ' Nothing.
            Case Else
                Debug.Assert(False)
        End Select
    End Function


    ' /// <summary>
    '  /// Clears the best objective.
    '  /// </summary>
    '  /// 
    Friend Sub ClearBestObjective()
        'Clear the variable used for saving the best solution found during constrained
        'optimization.

        Dim NullV As Integer
        Dim NullB As Boolean
        ' Under GSC only the continuous best value is reset, with the sign of the returned value
        ' reversed, and the discrete best keeps its value.
        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            NullV = 3
            NullB = False
            BestFeasibleContinuousObjective = -GetSpecialOutputFlags(NullV, NullB)
        Else
            NullV = 3
            NullB = False
            BestFeasibleContinuousObjective = GetSpecialOutputFlags(NullV, NullB)
            NullV = 3
            NullB = False
            BestFeasibleDiscreteObjective = GetSpecialOutputFlags(NullV, NullB)
        End If

    End Sub
    ' /// <summary>
    '  /// Xfers the opt cost information.
    '  /// </summary>
    '  /// 

#End Region

    Friend Sub XferOptCostInfo()

    End Sub

#Region "Optimizer - Utilities called from Graph objects"

    Friend Function GetObjectiveString(Optional ByVal ObjType As Integer = 2) As String
        Dim TempDbl As Double
        Dim I As Integer

        TempDbl = GetObjectiveValue(ObjType)
        ' Objective values at or above 1.0E+30 display as an empty string.
        If TempDbl >= 1.0E+30 Then
            GetObjectiveString = ""
        Else
            If TempDbl > 0 Then
                I = CInt(Log(TempDbl) / 2.302585 + 1.0#)
                If I > 3 Then
                    GetObjectiveString = TempDbl.ToString("N0")
                ElseIf I > 1 Then
                    GetObjectiveString = TempDbl.ToString("N0")
                ElseIf I < -2 Then
                    GetObjectiveString = Format(TempDbl, "Standard")
                Else
                    GetObjectiveString = Format(TempDbl, "0." & "".PadRight(I + 3, "0"c))
                End If
            Else
                GetObjectiveString = Format(TempDbl, "Standard")
            End If
        End If
    End Function

    ' Gets the final objective after optimization.
    Friend Function GetObjectiveValue(Optional ByVal ObjType As Integer = 2, Optional ByVal ConvertToUserUnits As Boolean = True) As Double
        Dim LocalTempDbl As Double
        Dim OutDbl As Double
        Dim LocalCost As Single

        ' Under GSC the raw objective is returned for any ObjType, with no cost conversion.
        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            LocalTempDbl = objective
            LocalCost = 1.0!
        Else
            ' For types 1 and 2, LocalCost converts to user cost units. Monetary objectives
            ' convert from US dollars, and engineering ones use only the first objective cost
            ' type.
            If ObjType <= 2 Then
                Select Case OptimizationData.ObjectiveCategory
                    Case optobjCategoryEnum.optobjCatMonetary
                        LocalCost = Convert_From_USDollars(CostSettings.UserCostUnits)
                    Case optobjCategoryEnum.optobjCatEngineering
                        LocalCost = ConvertEngCostValue(OptimizationData.ObjectiveCostType(1), 1.0!, CostSettings.UserCostUnits)
                End Select
            End If
            ' Type 1 reads the stored continuous objective, type 2 scales the current objective by
            ' ObjScaleFactor, and any other type returns the raw objective unconverted.
            If ObjType = 1 Then
                LocalTempDbl = ContinuousObjective
            ElseIf ObjType = 2 Then
                LocalTempDbl = objective * OptimizationData.ObjScaleFactor
            Else
                LocalTempDbl = objective
                LocalCost = 1.0!
            End If
        End If

        If ConvertToUserUnits = False Then LocalCost = 1.0!

        ' This check tests objective for every ObjType. A result of zero or below also comes back
        ' as 0.
        If objective >= 1.0E+30 Then
            OutDbl = 0.0#
        Else
            If LocalTempDbl > 0 Then OutDbl = LocalTempDbl * LocalCost
        End If
        GetObjectiveValue = OutDbl

    End Function

    Private Sub UpdateGSCBetaMethodConstraints(Optional ByVal InitializeConstraints As Boolean = False)
        Dim NullI As Integer
        Dim CurrentValue As Single
        Dim GoalNumber As Single
        Dim G As Integer
        Dim Weighting As Single
        Dim AB As Object
        Dim bb As Object

        'This sub. updates the constraints set up for the Beta Method.  More
        'than one constraint may be used for each "Goal".  For each goal, the values
        'of two constraints are calculated.  If one of the constraints is satisfied,
        'then the GSC "Goal" will also be satisfied.  The values of these individual
        'constraints is shown in the "Constraint and Bounds" Form, as well as in
        'the Workspace of GSC.
        '
        'Two important comments about implementation of the Beta Method in GSC:
        '
        ' 1.  Recall that each Beta Method constraint is an absolute value of
        '     something of the form (Goal Value - Actual Value)/(Goal Value).
        '     This would create a constraint such that, when the goal and actual
        '     value are equal, then the constraint is equal to zero.  This creates
        '     problems for the search algorithms, especially when the value of
        '     |Goal Value - Actual Value|/(Goal Value) is equal to zero for an
        '     inequality constraint, and the search is terminated in GSC
        '     by the algorithms.  The solution to this problem is to set the tolerance
        '     on the constraint, accessed under the "Numerical Settings" of the
        '     Beta Method in the "Search Parameters" form, to a value sufficient
        '     to keep the "active" constraints from being "zeroed out".
        '
        '2.  Under GSC, the Beta Method is implemented so that any "objectives" used to
        '    generate the feasible set of constraints (through which the algortihms search)
        '    are completely independent of any objective minimized during the search routine.
        '    The only exception to this is when the search algorithm minimizes a
        '    a "best" objective created using a "minmax" method.  In this case, the
        '    value of the beta parameter is dependent on the values of the goals used to
        '    create the feasible set of constraints.

        If InitializeConstraints Then
            ' A parameter 27 of zero or more is used directly as GSCBeta. A negative one makes
            ' GSCBeta derive from the constraints at the current design.
            If GSCData.DOTCtrlData(27).ParamVal >= 0 Then
                GSCBeta = GSCData.DOTCtrlData(27).ParamVal
            Else
                GSCBeta = 0.0#

                ' - Determine the value of the objective function at the initial (current) value of the
                '   design variables (before gradients are calculated).
                UpdateGSCBetaMethodConstraints(False)

                ' - Set the goal (determined as a percent of the absolute value of the objective
                '   function) the Beta Method will use to seek feasibility.
                Find_MaxMin_AbsoluteValues_In_Array(ConstraintValue, NumConstraints, AB, bb)
                ' GSCBeta becomes 90% of the value found over the first NumConstraints entries, so
                ' a found value of 2.0 gives a GSCBeta of 1.8.
                GSCBeta = 0.9 * AB

            End If
        End If

        NullI = 0
        ' NullI counts only applied goals, so the pairs are packed. The n-th applied goal writes
        ' entries 2n-1 and 2n, and ConstraintValue must reach at least twice the number of applied
        ' goals.
        For G = 1 To GSCManager.NumGoals
            With GSCManager.GoalObj(G)
                If .Apply Then
                    NullI = NullI + 1
                    GoalNumber = .GoalValueSolver
                    Weighting = 1.0!

                    ' Parameter 24 is rounded to an integer and picks the constraint form. Modes 0
                    ' and 2 compare against the goal and divide by it, 1 and 3 use the plain
                    ' difference, and 2 and 3 also scale by GoalWeighting.
                    Select Case NearInteger(GSCData.DOTCtrlData(24).ParamVal, True)

                        Case 0
                            CurrentValue = .GetCurrentSolverValue(False)

                        Case 1
                            CurrentValue = .GetCurrentSolverValue(False) - GoalNumber
                            GoalNumber = 0.0!

                        Case 2
                            CurrentValue = .GetCurrentSolverValue(False)
                            Weighting = .GoalWeighting

                        Case 3
                            CurrentValue = .GetCurrentSolverValue(False) - GoalNumber
                            GoalNumber = 0.0!
                            Weighting = .GoalWeighting

                    End Select

                    ' Goals below 0.0001 in magnitude use the raw value instead of dividing by the
                    ' goal. Modes 1 and 3 always land here, because the goal has already been
                    ' subtracted from CurrentValue and GoalNumber set to 0.
                    If Abs(GoalNumber) < 0.0001 Then
                        ConstraintValue(2 * NullI - 1) = CurrentValue * Weighting - GSCBeta
                        ConstraintValue(2 * NullI) = CurrentValue * -1 * Weighting - GSCBeta
                    ElseIf Abs(GoalNumber) > 0.0! Then
                        ' Both entries of a pair hold the same term with opposite sign, minus
                        ' GSCBeta. Both are at or below zero only while the term lies within plus
                        ' or minus GSCBeta. For a goal of 100, a current value of 110, Weighting 1
                        ' and GSCBeta 0.05, the term is 0.1 and the pair is 0.05 and -0.15.
                        ConstraintValue(2 * NullI - 1) = (CurrentValue - GoalNumber) / Abs(GoalNumber) * Weighting - GSCBeta
                        ConstraintValue(2 * NullI) = (CurrentValue - GoalNumber) / Abs(GoalNumber) * -1 * Weighting - GSCBeta
                    End If
                End If
            End With
        Next G

    End Sub


#End Region

#Region "Pipe CSG and CMCG Groups"

    Friend Sub FillCommonSizeGroups_DEAD(ByRef LocalTreeView As TreeView, ByRef PipeTags() As Integer, ByRef PipeIndexes() As Integer, ByRef OnlyShowCustomGroups As Boolean, ByRef NumBasisLinks As Integer, _
                                    ByRef NumLinks As Integer, ByRef NumUnsizedPipes As Integer)

    End Sub

    Friend Sub ResetAllLinkBasisPipes_DEAD()
        Dim IndexLocalGroup As Integer
        Dim K As Integer
        Dim PipeIndex As Integer
        Dim HasLinks As Boolean

        With ComponentData.WkspGroups

            For IndexLocalGroup = 1 To .NumGroups

                HasLinks = False
                With ComponentData.WkspGroups.Group(IndexLocalGroup)
                    ' A group whose pipes carry no negative LinkData gets its first pipe as basis,
                    ' and an empty group gets basis tag 0.
                    If .NumPipes > 0 Then
                        For K = 1 To .NumPipes
                            PipeIndex = .PipeIndex(K)
                            If PipeObj(PipeIndex).LinkData < 0 Then
                                HasLinks = True
                                Exit For
                            End If
                        Next K

                        If Not HasLinks Then
                            .SizeGroupPipeLinkTag = PipeObj(.PipeIndex(1)).Number
                            PipeObj(.PipeIndex(1)).LinkData = -1
                        End If
                    Else
                        .SizeGroupPipeLinkTag = 0
                    End If
                End With

            Next IndexLocalGroup
        End With
    End Sub

    Friend Sub CreateMaximumCostGroupsFromMercury()
        'An ARROW 11 object was found to have a Maximum Cost group assigned to it that was not currently defined in the workspace.  Reassign ARROW 11 to None, and create a
        'Maximum Cost group with the proper cost setting and assign the object to the group.

        Dim LocalTempMaterialGroup As String
        Dim LocalTempInstallGroup As String
        Dim LocalTempMaintGroup As String
        Dim LocalGroupIndex As Integer
        Dim LocalPumpIndex As Integer
        Dim K As Integer
        Dim LocalAddGroup As Boolean

        ' K indexes JctPump, while LocalPumpIndex is the junction index looked up from the pump's
        ' tag. That junction index is what JustAddObjToCSG receives.
        For K = 1 To NumberOfComponentTypes(17)
            LocalPumpIndex = Workspace_Mod.JctIndexFromTag(JctPump(K).Number)
            LocalTempMaterialGroup = JctPump(K).GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial)
            LocalTempInstallGroup = JctPump(K).GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation)
            LocalTempMaintGroup = JctPump(K).GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance)

            ' LocalAddGroup is reset before each cost type, so a group made for one type does not
            ' count for the next.
            LocalAddGroup = False
            ' Each cost type is handled alike: a group name other than "None" is matched by name
            ' within that cost type's group type.
            If LocalTempMaterialGroup <> "None" Then
                LocalGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(LocalTempMaterialGroup, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                If LocalGroupIndex = 0 Then
                    LocalAddGroup = MakeCSGorMCG(LocalTempMaterialGroup, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                End If
                ' The pump's own setting becomes "None" only once a group with that name exists or
                ' was just made. If MakeCSGorMCG fails, the pump keeps the name and joins no
                ' group.
                If LocalAddGroup Or LocalGroupIndex > 0 Then
                    'Required to set the max group to new or existing group
                    JctPump(K).SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial, "None")
                    JustAddObjToCSG(LocalPumpIndex, LocalTempMaterialGroup, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                End If
            End If

            LocalAddGroup = False
            If LocalTempInstallGroup <> "None" Then
                LocalGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(LocalTempInstallGroup, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                If LocalGroupIndex = 0 Then
                    LocalAddGroup = MakeCSGorMCG(LocalTempInstallGroup, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                End If
                If LocalAddGroup Or LocalGroupIndex > 0 Then
                    'Required to set the max group to new or existing group
                    JctPump(K).SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation, "None")
                    JustAddObjToCSG(LocalPumpIndex, LocalTempInstallGroup, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                End If
            End If

            LocalAddGroup = False
            If LocalTempMaintGroup <> "None" Then
                LocalGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(LocalTempMaintGroup, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
                If LocalGroupIndex = 0 Then
                    LocalAddGroup = MakeCSGorMCG(LocalTempMaintGroup, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
                End If
                If LocalAddGroup Or LocalGroupIndex > 0 Then
                    'Required to set the max group to new or existing group
                    JctPump(K).SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance, "None")
                    JustAddObjToCSG(LocalPumpIndex, LocalTempMaintGroup, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
                End If
            End If
        Next K

    End Sub

    Friend Sub CreateCommonSizeGroupsFromMercuryLinks()
        'Convert size groups in the Mercury model to exist as unnamed CSG's in Titan.
        ' - feature–2277 ext-graph Optimize Pick/Select First Cleanup
        If IsAutomatedSizingUsedAny() Then
            Dim Numberunnamed As Integer
            Dim GroupName As String

            'Go through the list of groups in Mercury, converting the link pipe if
            'present to a member of the new size in Titan.
            Dim groupType As Group_Cls.grouptypeEnum = Group_Cls.grouptypeEnum.grouptypeCommonSize
            Numberunnamed = 0
            Dim pipeTag As Integer
            Dim pipeIndex As Integer
            Dim PipeTag2 As Integer
            Dim GroupIndex As Integer
            For pipeIndex = 1 To MaxPipeIndex
                ' Pipes already in a common-size group are skipped. This also keeps a basis pipe
                ' at a higher index than its linked pipe from getting a second group, since it was
                ' added together with that linked pipe.
                If GetPipeCommonSizeGroupIndex(pipeIndex) = 0 Then
                    ' LinkData -1 marks a basis pipe, and a positive value holds the tag of the
                    ' basis pipe, which is turned into an index before use.
                    If PipeObj(pipeIndex).LinkData = -1 Then
                        'Create a CSG with this basis pipe 
                        'find a unique group name
                        Do
                            ' Numberunnamed is shared by both branches and is not reset during the
                            ' call, so names run CSG_1, CSG_2 and onward, skipping any name
                            ' already registered for this group type.
                            Numberunnamed = Numberunnamed + 1
                            GroupName = "CSG_" & Numberunnamed.ToString
                        Loop Until GroupMasterRegistry.GetGroupNameIndex(GroupName, groupType) < 1
                        Dim AddGroup As Boolean
                        AddGroup = MakeCSGorMCG(GroupName, Group_Cls.grouptypeEnum.grouptypeCommonSize)
                        ' If the group cannot be made, the pipe is left outside any group.
                        If AddGroup Then
                            JustAddObjToCSG(pipeIndex, GroupName, Group_Cls.grouptypeEnum.grouptypeCommonSize)
                        End If
                    ElseIf PipeObj(pipeIndex).LinkData > 0 Then
                        pipeTag = PipeObj(pipeIndex).LinkData
                        PipeTag2 = PipeIndexFromTag(pipeTag)
                        GroupIndex = GetPipeCommonSizeGroupIndex(PipeTag2)

                        ' When the basis pipe has no group yet, both pipes go into a new one.
                        ' Later pipes linked to the same basis then find it through the basis
                        ' pipe's group.
                        If GroupIndex = 0 Then
                            'Create a CSG with the primary basis pipe 
                            'find a unique group name
                            Do
                                Numberunnamed = Numberunnamed + 1
                                GroupName = "CSG_" & Numberunnamed.ToString
                            Loop Until GroupMasterRegistry.GetGroupNameIndex(GroupName, groupType) < 1
                            Dim AddGroup As Boolean
                            AddGroup = MakeCSGorMCG(GroupName, Group_Cls.grouptypeEnum.grouptypeCommonSize)
                            If AddGroup Then
                                JustAddObjToCSG(PipeTag2, GroupName, Group_Cls.grouptypeEnum.grouptypeCommonSize)
                                JustAddObjToCSG(pipeIndex, GroupName, Group_Cls.grouptypeEnum.grouptypeCommonSize)
                            End If
                        ElseIf GroupIndex > 0 Then
                            'Add the link to the already-created CSG
                            GroupName = GetPipeCommonSizeGroupName(PipeTag2)
                            JustAddObjToCSG(pipeIndex, GroupName, Group_Cls.grouptypeEnum.grouptypeCommonSize)
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' LinkData -1 marks the basis pipe of a size group, a positive value is the tag of that basis
    ''' pipe, and 0 means no link. Nothing happens unless automated sizing is used anywhere.
    ''' ClearAllLinks clears links, SinglePipeOnly updates one pipe, and otherwise all groups are
    ''' rebuilt.
    ''' </summary>
    Friend Sub ResetLinksFromCustomSizeGroups(Optional ByVal SinglePipeOnly As Boolean = False,
                                              Optional ByVal SinglePipeIndex As Integer = -1,
                                              Optional ByVal OldGroupIndex As Integer = -1,
                                              Optional ByVal NewGroupIndex As Integer = -1,
                                              Optional ByVal ClearAllLinks As Boolean = False)
        'Define objects which are part of the same size-group in the workspace so that they always
        'have the same diameter after a script is run.
        'The workspace is checked for all defined groups with at least one
        'Title member of the same group.  If so, the first selected
        'object is taken to be the one which designates the size for all
        'other group members.  Then the design parameter name of this object
        'is assigned as the link to the other objects as the ControlParam
        'field of their respective Object objects.

        Dim I As Integer
        Dim lim_I As Integer
        Dim j As Integer
        Dim lim_j As Integer
        Dim GroupIndex As Integer
        Dim FirstPipeIndex As Integer
        Dim groupLinkTag As Integer
        Dim pipeTag As Integer
        Dim pipeIndex As Integer


        ' A pipe with OptimizeFlag 1 ends the call before any branch, even ClearAllLinks. Pipes
        ' with that flag are never given a link below either.
        If SinglePipeIndex > 0 Then
            If PipeObj(SinglePipeIndex).OptimizeFlag = 1 Then Exit Sub
            pipeTag = PipeObj(SinglePipeIndex).Number
        End If

        'Find the first pipe (link basis) for the pipes in this group
        '-feature–1957 ext-optml Changed requirements for selection in size group.
        If IsAutomatedSizingUsedAny() Then
            If Not ClearAllLinks Then
                If SinglePipeOnly Then
                    'Remove the link from a pipe to its group basis pipe or set the link tag to the
                    'new group basis pipe.
                    If OldGroupIndex > 0 Then
                        With ComponentData.WkspGroups
                            .Group(OldGroupIndex).SetObjectIndices()
                            If NewGroupIndex > 0 Then .Group(NewGroupIndex).SetObjectIndices()

                            'Remove the link from the other pipes in the group the basis pipe (and other occurances, as applicable)
                            If OldGroupIndex > 0 Then
                                groupLinkTag = .Group(OldGroupIndex).SizeGroupPipeLinkTag
                                ' The old group needs a new basis only when the moved pipe was its
                                ' basis. Its first listed member takes over, and every other
                                ' member not flagged 1 is relinked to it.
                                If SinglePipeIndex = PipeIndexFromTag(groupLinkTag) Then
                                    If .Group(OldGroupIndex).NumPipes > 0 Then
                                        pipeIndex = .Group(OldGroupIndex).PipeIndex(1)
                                        pipeTag = .Group(OldGroupIndex).PipeTag(1)
                                        .Group(OldGroupIndex).SizeGroupPipeLinkTag = pipeTag
                                        PipeObj(.Group(OldGroupIndex).PipeIndex(1)).LinkData = -1
                                        For j = 1 To .Group(OldGroupIndex).NumPipes
                                            If .Group(OldGroupIndex).PipeIndex(j) <> pipeIndex Then
                                                If PipeObj(.Group(OldGroupIndex).PipeIndex(j)).OptimizeFlag <> 1 Then
                                                    PipeObj(.Group(OldGroupIndex).PipeIndex(j)).LinkData = pipeTag
                                                End If
                                            End If
                                        Next

                                    End If
                                End If
                            End If
                            'Set the link tag in the pipes of the selected group

                            If NewGroupIndex > 0 Then
                                ' A new group with a single member gets this pipe as its basis.
                                If .Group(NewGroupIndex).NumPipes = 1 Then
                                    .Group(NewGroupIndex).SizeGroupPipeLinkTag = PipeObj(SinglePipeIndex).Number
                                    PipeObj(SinglePipeIndex).LinkData = -1
                                ' A group without a basis tag takes its first member as basis. The
                                ' loop starts at 2 because that member was set just above.
                                ElseIf .Group(NewGroupIndex).SizeGroupPipeLinkTag = 0 Then
                                    pipeIndex = .Group(NewGroupIndex).PipeIndex(1)
                                    pipeTag = .Group(NewGroupIndex).PipeTag(1)
                                    .Group(NewGroupIndex).SizeGroupPipeLinkTag = pipeTag
                                    PipeObj(.Group(NewGroupIndex).PipeIndex(1)).LinkData = -1
                                    For j = 2 To .Group(NewGroupIndex).NumPipes
                                        If .Group(NewGroupIndex).PipeIndex(j) <> pipeIndex Then
                                            If PipeObj(.Group(NewGroupIndex).PipeIndex(j)).OptimizeFlag <> 1 Then
                                                PipeObj(.Group(NewGroupIndex).PipeIndex(j)).LinkData = pipeTag
                                            End If
                                        End If
                                    Next
                                ElseIf PipeObj(SinglePipeIndex).Number <> .Group(NewGroupIndex).SizeGroupPipeLinkTag Then
                                    ' Otherwise the pipe links to the existing basis by tag. A
                                    ' pipe whose own tag is the basis gets 0 instead of a link to
                                    ' itself.
                                    PipeObj(SinglePipeIndex).LinkData = .Group(NewGroupIndex).SizeGroupPipeLinkTag
                                Else
                                    'The pipe was typed into its own basis group somehow.
                                    PipeObj(SinglePipeIndex).LinkData = 0
                                End If
                            Else
                                PipeObj(SinglePipeIndex).LinkData = 0
                            End If
                        End With

                    Else
                        With ComponentData.WkspGroups
                            If NewGroupIndex > 0 Then .Group(NewGroupIndex).SetObjectIndices()
                            If NewGroupIndex > 0 Then
                                If .Group(NewGroupIndex).NumPipes = 1 Then
                                    .Group(NewGroupIndex).SizeGroupPipeLinkTag = PipeObj(SinglePipeIndex).Number
                                    PipeObj(SinglePipeIndex).LinkData = -1
                                ElseIf .Group(NewGroupIndex).SizeGroupPipeLinkTag = 0 Then
                                    pipeIndex = .Group(NewGroupIndex).PipeIndex(1)
                                    pipeTag = .Group(NewGroupIndex).PipeTag(1)
                                    .Group(NewGroupIndex).SizeGroupPipeLinkTag = pipeTag
                                    PipeObj(.Group(NewGroupIndex).PipeIndex(1)).LinkData = -1
                                    For j = 2 To .Group(NewGroupIndex).NumPipes
                                        If .Group(NewGroupIndex).PipeIndex(j) <> pipeIndex Then
                                            If PipeObj(.Group(NewGroupIndex).PipeIndex(j)).OptimizeFlag <> 1 Then
                                                PipeObj(.Group(NewGroupIndex).PipeIndex(j)).LinkData = pipeTag
                                            End If
                                        End If
                                    Next
                                ElseIf PipeObj(SinglePipeIndex).Number <> .Group(NewGroupIndex).SizeGroupPipeLinkTag Then
                                    PipeObj(SinglePipeIndex).LinkData = .Group(NewGroupIndex).SizeGroupPipeLinkTag
                                Else
                                    'The pipe was typed into its own basis group somehow.
                                    PipeObj(SinglePipeIndex).LinkData = 0
                                End If
                            End If
                        End With
                    End If
                Else
                    'Set the proper links for all pipes in the workspace, based upon
                    'the definition of basis pipes in each group.

                    For I = 1 To MaxPipeIndex
                        ' Only pipes with OptimizeFlag 4 or above are cleared and relinked. Pipes
                        ' with lower flags keep their LinkData.
                        If PipeObj(I).OptimizeFlag >= 4 Then PipeObj(I).LinkData = 0
                    Next

                    If GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize) > 0 Then
                        lim_I = ComponentData.WkspGroups.NumGroups
                        For GroupIndex = 1 To lim_I
                            If ComponentData.WkspGroups.Group(GroupIndex).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                                ' PipeIndex and PipeTag are read only after SetObjectIndices has
                                ' run for the group.
                                ComponentData.WkspGroups.Group(GroupIndex).SetObjectIndices()
                                FirstPipeIndex = 0
                                ' The basis tag is cleared first, so a group with no eligible
                                ' member ends with tag 0.
                                ComponentData.WkspGroups.Group(GroupIndex).SizeGroupPipeLinkTag = 0
                                lim_j = ComponentData.WkspGroups.Group(GroupIndex).NumPipes
                                For j = 1 To lim_j
                                    pipeIndex = ComponentData.WkspGroups.Group(GroupIndex).PipeIndex(j)
                                    ' A zero index falls back to a lookup by the stored tag, and a
                                    ' pipe still not found is skipped.
                                    If pipeIndex = 0 Then pipeIndex = PipeIndexFromTag(ComponentData.WkspGroups.Group(GroupIndex).PipeTag(j))
                                    If pipeIndex > 0 Then
                                        If PipeObj(pipeIndex).OptimizeFlag >= 4 Then
                                            ' Because of this check, a pipe listed in more than
                                            ' one group follows the first group that reaches it.
                                            If PipeObj(pipeIndex).LinkData = 0 Then
                                                If FirstPipeIndex = 0 Then
                                                    PipeObj(pipeIndex).LinkData = -1
                                                    FirstPipeIndex = pipeIndex
                                                    ComponentData.WkspGroups.Group(GroupIndex).SizeGroupPipeLinkTag = PipeObj(pipeIndex).Number
                                                Else
                                                    PipeObj(pipeIndex).LinkData = PipeObj(FirstPipeIndex).Number
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            Else
                ' With ClearAllLinks, every pipe flagged 4 or above loses its link, and group
                ' basis tags are not touched.
                For I = 1 To MaxPipeIndex
                    If PipeObj(I).OptimizeFlag >= 4 Then PipeObj(I).LinkData = 0
                Next
            End If
        End If
    End Sub

    'Find all the material typs used on range sets for any arrive components, and change a material
    'type of 'Steel' to 'Steel - ANSI'.
    Friend Sub ConvertMercuryTitanPipeMaterialsOnRangeSets()
        Dim PipeGroupIndex As Integer
        With Optimization_Mod.PipeSizeRange
            ' Index 0 of PipeSizeRange is skipped. Only an exact "Steel" is renamed, so running
            ' this again changes nothing.
            For PipeGroupIndex = 1 To .Length - 1
                If Optimization_Mod.PipeSizeRange(PipeGroupIndex).Material = "Steel" Then
                    Optimization_Mod.PipeSizeRange(PipeGroupIndex).Material = "Steel - ANSI"
                End If
            Next
        End With
    End Sub
    Friend Function GetJctMaxCostGroupIndex(ByRef JctIndex As Integer, ByRef MaxCostType As Group_Cls.grouptypeEnum) As Integer
        Dim K As Integer

        GetJctMaxCostGroupIndex = 0
        With ComponentData.WkspGroups
            ' Returns the first group of the given type that holds the junction, matched by its
            ' tag, or 0 if there is none.
            For K = 1 To .NumGroups
                If .Group(K).GroupType = MaxCostType Then
                    If .Group(K).IsJctInGroup(GlobalDeclarations.JctObj(JctIndex).Number) Then
                        GetJctMaxCostGroupIndex = K
                        Exit For
                    End If
                End If
            Next K
        End With

    End Function

    Friend Function GetJctMaxCostGroupName(ByRef JctIndex As Integer, ByRef MaxCostType As Group_Cls.grouptypeEnum) As String
        Dim LocalGroupIndex As Integer

        LocalGroupIndex = Optimization_Mod.GetJctMaxCostGroupIndex(JctIndex, MaxCostType)
        ' "None" is returned when the junction has no group, the same value
        ' CreateMaximumCostGroupsFromMercury treats as no group.
        If LocalGroupIndex > 0 Then
            GetJctMaxCostGroupName = ComponentData.WkspGroups.Group(LocalGroupIndex).GroupName
        Else
            GetJctMaxCostGroupName = "None"
        End If
    End Function

    Friend Function GetPipeCommonSizeGroupIndex(ByRef PipeIndex As Integer) As Integer
        Dim K As Integer


        GetPipeCommonSizeGroupIndex = 0
        With ComponentData.WkspGroups
            ' Returns the first common-size group holding the pipe, matched by its tag, or 0 if
            ' there is none.
            For K = 1 To .NumGroups
                If .Group(K).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                    If .Group(K).IsPipeInGroup(GlobalDeclarations.PipeObj(PipeIndex).Number) Then
                        GetPipeCommonSizeGroupIndex = K
                        Exit For
                    End If
                End If
            Next K
        End With

    End Function

    Friend Function GetPipeCommonSizeGroupName(ByRef PipeIndex As Integer) As String
        Dim LocalGroupIndex As Integer

        LocalGroupIndex = Optimization_Mod.GetPipeCommonSizeGroupIndex(PipeIndex)
        If LocalGroupIndex > 0 Then
            GetPipeCommonSizeGroupName = ComponentData.WkspGroups.Group(LocalGroupIndex).GroupName
        Else
            GetPipeCommonSizeGroupName = "None"
        End If

    End Function

    Friend Function GetNumCommonSizeGroups(LocalGroupType As Group_Cls.grouptypeEnum) As Integer
        Dim GroupIndex As Integer

        With ComponentData.WkspGroups
            ' Counts groups of whatever type is passed, not only common-size groups, and returns 0
            ' when there are none.
            For GroupIndex = 1 To .NumGroups
                If .Group(GroupIndex).GroupType = LocalGroupType Then
                    GetNumCommonSizeGroups = GetNumCommonSizeGroups + 1
                End If
            Next GroupIndex
        End With

    End Function
#End Region
    Friend Function IsCostTypeUsedInSizing(ByVal LocalCostType As optobjCostTypeEnum) As Boolean
        Dim IndexLocal As Integer

        ' Returns False when no objective cost types are set.
        For IndexLocal = 1 To OptimizationData.NumObjectiveCostTypes
            If OptimizationData.ObjectiveCostType(IndexLocal) = LocalCostType Then
                Return True
            End If
        Next
        Return False
    End Function


#Region "Menu Click Events"


#Region "Set Design Requirement Click Events"
    Friend Sub AddDesignRequirementToPipesFromWorkspace(ByVal o As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        'Add a design requirement to selected pipes

        Dim MenuItem As AFTBarButtonItem = e.Item
        Dim LocalSelectedPipes() As Integer
        Dim UnitsPanel As General_Info_Form
        Dim TempStr() As String
        Dim A As Integer
        Dim B As Integer
        LocalSelectedPipes = Graph.GetSelectedPipeTags
        ' Selected pipe tags are replaced in place by their PipeObj index through a linear search.
        ' A tag with no matching pipe stays as it was.
        For A = 0 To LocalSelectedPipes.Length - 1
            For B = 1 To PipeObj.Length - 1
                If PipeObj(B).Number = LocalSelectedPipes(A) Then
                    LocalSelectedPipes(A) = B
                    Exit For
                End If
            Next

        Next
        UnitsPanel = New General_Info_Form
        UnitsPanel.LBL_Question.Text = "Confirm changes to Pipe Design Requirements?" & vbNewLine & vbNewLine & "Note: Completing this change will cause any output results to be cleared."
        UnitsPanel.LBL_Header.Text = "The Design Requirement '" & MenuItem.Text & "' will be applied to the following pipes:"

        ReDim TempStr(SelectedObjs.NumSelectedPipes - 1)
        For A = 1 To SelectedObjs.NumSelectedPipes
            TempStr(A - 1) = PipeObj(LocalSelectedPipes(A - 1)).NumberAndName(True, 1, False)
        Next
        UnitsPanel.ShowOKCancelWithArray(TempStr, SelectedObjs.NumSelectedPipes - 1, True, True)
        UnitsPanel.ShowDialog()
        ' Pipes change and the sizing panel reloads only on OK, and Cancel leaves every pipe as it
        ' was.
        If UnitsPanel.DialogResult = Windows.Forms.DialogResult.OK Then
            'Add the Design Requirement to the List Objects.
            For A = 1 To LocalSelectedPipes.Length
                SetDesignRequirementOnSinglePipe(LocalSelectedPipes(A - 1), MenuItem.Text, True)
            Next
            FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceDesReqChanged)
        End If
        UnitsPanel.Dispose()

    End Sub

#End Region
#End Region

End Module
