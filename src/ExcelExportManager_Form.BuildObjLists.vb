' Builds the per-category name lists that the Excel export form offers. They live in ObjLists,
' keyed by object type, and each is a SortedList that maps an integer tag or ID to its display
' text. The base lists for pipes, junctions, pumps, valves, open channels, tanks and friendly
' names are always created. The GSC, XTS output, SSL output and sizing lists are created only when
' the matching token is checked out or automated sizing is in use, and later steps add to them
' only under the same tests. Pipes and junctions come from SortedObjects in tag-registry order,
' GSC goals and variables come from GSCManager with repeated display texts merged, and the cost
' and sizing lists come from a scan of every pipe and junction index.
Option Strict Off
Option Explicit On

Partial Friend Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds ObjLists and the two GSC parameter lists on each call. SortedList.Add throws on a
    ''' repeated key, so each tag, goal ID or object number must be unique within the list it goes
    ''' into. The GSC steps avoid repeats by reusing the key of a matching display text, while the
    ''' pipe, junction and cost steps depend on tags and numbers being unique.
    ''' </summary>
    Private Sub BuildObjLists()
        Dim NumSortedJcts As Integer
        Dim JctIndices(), iJct As Integer
        Dim NumSortedPipes As Integer
        Dim PipeIndices(), iPipe As Integer
        Dim ObjName, ObjTagValue As String

        ' Clearing first means every list registered below starts this call with no entries left
        ' over from an earlier build.
        ObjLists.Clear()

        Dim pipeDict As New SortedList(Of Integer, String)
        Dim junctionDict As New SortedList(Of Integer, String)
        Dim pumpDict As New SortedList(Of Integer, String)
        Dim pumpControlValveDict As New SortedList(Of Integer, String)

        Dim openChannelDict As New SortedList(Of Integer, String)
        Dim tanksDict As New SortedList(Of Integer, String)


        ' The six base categories are always registered, so the pipe and junction loops below can
        ' index them without testing any token.
        ObjLists.Add(ComponentData.objtypesEnum.objtypePipe, pipeDict)
        ObjLists.Add(ComponentData.objtypesEnum.objtypeJct, junctionDict)
        ObjLists.Add(ComponentData.objtypesEnum.objtypePump, pumpDict)
        ObjLists.Add(ComponentData.objtypesEnum.objtypeValve, pumpControlValveDict)
        ObjLists.Add(ComponentData.objtypesEnum.objtypeOChan, openChannelDict)
        ObjLists.Add(ComponentData.objtypesEnum.objtypeTank, tanksDict)

        Dim friendlyNameDict As New SortedList(Of Integer, String)
        ObjLists.Add(ComponentData.objtypesEnum.objtypeFriendlyName, friendlyNameDict)

        ' The GSC goal and variable lists exist only while the GSC token is checked out; the GSC
        ' block further down tests the same token before it indexes them.
        If GlobalDeclarations.GSCTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut Then
            Dim GSCGoalsDict As New SortedList(Of Integer, String)
            Dim GSCVariablesDict As New SortedList(Of Integer, String)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeGSCGoal, GSCGoalsDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeGSCVariable, GSCVariablesDict)
        End If

        ' The output lists mirror the base lists and are registered only for a checked-out XTS
        ' token; every later Add to an output list repeats this test, so no Add is attempted on a
        ' type that was never registered.
        If XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut Then
            Dim pipeOutputDict As New SortedList(Of Integer, String)
            Dim junctionOutputDict As New SortedList(Of Integer, String)
            Dim openChannelOutputDict As New SortedList(Of Integer, String)
            Dim PumpOutputDict As New SortedList(Of Integer, String) ' these are any pumps other than VFD
            Dim PumpControlValveOutputDict As New SortedList(Of Integer, String)
            Dim tanksOutputDict As New SortedList(Of Integer, String)
            ObjLists.Add(ComponentData.objtypesEnum.objtypePipeOutput, pipeOutputDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeJctOutput, junctionOutputDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypePumpOutput, PumpOutputDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeValveOutput, PumpControlValveOutputDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeOChanOutput, openChannelOutputDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeTankOutput, tanksOutputDict)

            ' SSL output is nested inside the XTS test, so it is registered only when both tokens
            ' are checked out; nothing in this method adds entries to it.
            If GlobalDeclarations.SSLTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut Then
                Dim sslOutputDict As New SortedList(Of Integer, String)
                ObjLists.Add(ComponentData.objtypesEnum.objtypeSSLOutput, sslOutputDict)
            End If

        End If

        'junctions and pipes
        SortedObjects(ComponentData.objtypesEnum.objtypeJct, CommonSort.sortsetEnum.sortsetTagRegistry, NumSortedJcts, JctIndices, 0)
        ' Together with the call above, this fills the counts and index arrays for junctions and
        ' pipes in tag-registry order, and the loops below walk those arrays.
        SortedObjects(ComponentData.objtypesEnum.objtypePipe, CommonSort.sortsetEnum.sortsetTagRegistry, NumSortedPipes, PipeIndices, 0)

        'Pipe output (when used, PipeOutput object types will be included in XTS, same as normal pipes)
        For Each iPipe In PipeIndices
            ' An index of 0 is skipped, so such an entry never reaches GetObjNameAndNumber or any
            ' list.
            If (iPipe = 0) Then Continue For
            ObjName = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, iPipe, NumSortedPipes, PipeIndices)
            ObjTagValue = GetSortedObjTag(ComponentData.objtypesEnum.objtypePipe, iPipe)
            ' The tag is a String but the key is an Integer; under Option Strict Off the tag is
            ' converted on Add, so a tag that is not numeric throws here.
            ObjLists(ComponentData.objtypesEnum.objtypePipe).Add(ObjTagValue, ObjName)
            If (XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) Then
                ObjLists(ComponentData.objtypesEnum.objtypePipeOutput).Add(ObjTagValue, ObjName)
            End If
            ' Only pipes go into the friendly-name list; the junction loop below never adds to it.
            ObjLists(ComponentData.objtypesEnum.objtypeFriendlyName).Add(ObjTagValue, ObjName)
        Next iPipe

        For Each iJct In JctIndices
            If (iJct = 0) Then Continue For
            ObjName = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, iJct, NumSortedJcts, JctIndices)
            Dim strTag As String = GetSortedObjTag(ComponentData.objtypesEnum.objtypeJct, iJct)
            Dim strJctType As String
            ' A pump, valve, heat exchanger or tank is added to its type-specific list here and
            ' again to the general junction list after the Select, so it appears in two base
            ' lists; other types reach only the general list.
            Select Case GetSortedJctType(iJct)
                Case JunctionTypeEnum.PUMP
                    ObjLists(ComponentData.objtypesEnum.objtypePump).Add(strTag, ObjName)
                    If (XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) Then
                        ObjLists(ComponentData.objtypesEnum.objtypePumpOutput).Add(strTag, ObjName)
                    End If
                Case JunctionTypeEnum.THREE_WAY_VALVE
                    ' A three-way valve gets two entries, one per branch, each labelled with the
                    ' absolute number of the pipe held in PipeNumber(2) or PipeNumber(3).
                    strJctType = " " & AddBrackets("P" & ToSTR(System.Math.Abs(JctObj(iJct).PipeNumber(2))), False)
                    ObjLists(ComponentData.objtypesEnum.objtypeValve).Add(strTag, ObjName & " " & strJctType)
                    If (XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) Then
                        ' The output list gets the plain name, without the branch suffix used in
                        ' the valve list.
                        ObjLists(ComponentData.objtypesEnum.objtypeValveOutput).Add(strTag, ObjName)
                    End If

                    strJctType = " " & AddBrackets("P" & ToSTR(System.Math.Abs(JctObj(iJct).PipeNumber(3))), False)
                    ' Negating the tag gives the second branch its own key: for tag 12 the keys
                    ' are 12 and -12, so both fit in the same SortedList. Under Option Strict Off,
                    ' unary minus on the String first converts it to a number.
                    ObjLists(ComponentData.objtypesEnum.objtypeValve).Add(-strTag, ObjName & " " & strJctType)
                    If (XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) Then
                        ObjLists(ComponentData.objtypesEnum.objtypeValveOutput).Add(-strTag, ObjName)
                    End If
                Case JunctionTypeEnum.VALVE, JunctionTypeEnum.CONTROL_VALVE, JunctionTypeEnum.CHECK_VALVE, JunctionTypeEnum.RELIEF_VALVE, JunctionTypeEnum.AIR_VALVE
                    ObjLists(ComponentData.objtypesEnum.objtypeValve).Add(strTag, ObjName)
                    If (XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) Then
                        ObjLists(ComponentData.objtypesEnum.objtypeValveOutput).Add(strTag, ObjName)
                    End If
                ' Heat exchangers are filed under the open-channel category and its output list.
                Case JunctionTypeEnum.HEAT_EXCH
                    ObjLists(ComponentData.objtypesEnum.objtypeOChan).Add(strTag, ObjName)
                    If (XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) Then
                        ObjLists(ComponentData.objtypesEnum.objtypeOChanOutput).Add(strTag, ObjName)
                    End If
                Case JunctionTypeEnum.TANK
                    ObjLists(ComponentData.objtypesEnum.objtypeTank).Add(strTag, ObjName)
                    If (XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) Then
                        ObjLists(ComponentData.objtypesEnum.objtypeTankOutput).Add(strTag, ObjName)
                    End If
            End Select
            ' Every non-zero sorted junction reaches the general junction list, whatever its type.
            ObjLists(ComponentData.objtypesEnum.objtypeJct).Add(strTag, ObjName)
            If (XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) Then
                ObjLists(ComponentData.objtypesEnum.objtypeJctOutput).Add(strTag, ObjName)
            End If
        Next iJct

        ' Builds the goal and variable display lists and their parameter lists; this test matches
        ' the guard that registered objtypeGSCGoal and objtypeGSCVariable.
        If (GSCTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) Then
            Dim ObjectIndex As Integer
            Dim CandidateGSCGoalParamText As String
            Dim GroupNameIndex, GroupNumber, GroupType, GoalType As Integer
            Dim GSCUnitsString As String
            Dim GroupGoalCounter As Integer
            Dim AddCandidateToList As Boolean
            Dim CandidateGSCGoalParameter As ExcelExportParameterInformation

            ' Both parameter lists are cleared only here, so a call made without the GSC token
            ' leaves their previous contents in place.
            GSCGoalsParameterList.Clear()
            GSCVariablesParameterList.Clear()

            'load GSCGoalsDict and GSCGoalsParameterList
            'load GSCVariablesDict and GSCVariablesParameterList
            GroupGoalCounter = 0
            For ObjectIndex = 1 To GSCManager.NumGoals
                ' Goals whose Apply is not True are left out of both lists.
                If (GSCManager.GoalObj(ObjectIndex).Apply = True) Then
                    GoalType = GSCManager.GoalObj(ObjectIndex).ObjectType
                    Dim goalID As Integer = GSCManager.GoalObj(ObjectIndex).GoalID
                    Dim ParamType As Integer = GSCManager.GoalObj(ObjectIndex).ParameterType
                    Dim CandidateGSCGoalText As String = Nothing
                    GSCUnitsString = GSCManager.GoalObj(ObjectIndex).GoalValueUnits
                    ' ObjectType decides how the display text is built: -2 is a group max/min, -1
                    ' a group sum, 0 a pipe, and any other value a junction or tank looked up by
                    ' tag.
                    Select Case GoalType
                        Case Is = -2 'group max/min
                            CandidateGSCGoalParamText = "Group Max/Min : " & GSCManager.GoalObj(ObjectIndex).Object1Tag
                            GroupNameIndex = WkspGroups.GetGroupNameIndex(GSCManager.GoalObj(ObjectIndex).Object1Tag, Group_Cls.grouptypeEnum.grouptypeGeneral)
                            GroupType = GetGroupType(GroupNameIndex, True)
                            ' A negative group type leaves CandidateGSCGoalText as Nothing, and
                            ' the goal is still listed with Nothing as its goal text.
                            If (GroupType >= 0) Then
                                CandidateGSCGoalText = Optimization_Mod.GetGSCGoalText(GroupType, ParamType)
                            End If
                        Case Is = -1 'all group sum
                            ' The counter counts down from 0, so group sums get GroupNumber -1, -2
                            ' and so on in the order they are met.
                            GroupGoalCounter -= 1
                            GroupNumber = GroupGoalCounter
                            CandidateGSCGoalParamText = "Group Sum : " & GSCManager.GoalObj(ObjectIndex).Object1Tag
                            CandidateGSCGoalText = Optimization_Mod.GetGSCGoalText(-1, ParamType)
                        Case Is = 0 'pipe
                            ' Object1Tag holds the pipe tag as text, and CInt throws if that text
                            ' is not numeric.
                            GroupNumber = CInt(GSCManager.GoalObj(ObjectIndex).Object1Tag)
                            Dim CandidatePipe As Pipe_Cls = PipeObj(PipeIndexFromTag(GroupNumber))
                            CandidateGSCGoalParamText = CandidatePipe.NumberAndName(True, 1, False)
                            ' For a differential goal that names a second object, the second name
                            ' is appended after " : ", so pipes named A and B give "A : B". The
                            ' CInt on Object2Tag runs only inside this If.
                            If GSCManager.GoalObj(ObjectIndex).Differential And GSCManager.GoalObj(ObjectIndex).Object2Tag <> "None" Then
                                Dim CandidatePipe2 As Pipe_Cls = PipeObj(PipeIndexFromTag(CInt(GSCManager.GoalObj(ObjectIndex).Object2Tag)))
                                Dim CandidateGSCGoalParamText2 As String = CandidatePipe2.NumberAndName(True, 1, False)
                                CandidateGSCGoalParamText = CandidateGSCGoalParamText & " : " & CandidateGSCGoalParamText2
                            End If
                            CandidateGSCGoalText = Optimization_Mod.GetGSCGoalText(GoalType, ParamType)
                        Case Else 'junction or tank
                            GroupNumber = CInt(GSCManager.GoalObj(ObjectIndex).Object1Tag)
                            Dim CandidateJunction As JunctionCommon = JctObj(JctIndexFromTag(GroupNumber))
                            CandidateGSCGoalParamText = CandidateJunction.NumberAndName(True, 1, False)

                            If GSCManager.GoalObj(ObjectIndex).Differential And GSCManager.GoalObj(ObjectIndex).Object2Tag <> "None" Then
                                Dim CandidateJunction2 As JunctionCommon = JctObj(JctIndexFromTag(CInt(GSCManager.GoalObj(ObjectIndex).Object2Tag)))

                                Dim CandidateGSCGoalParamText2 As String = CandidateJunction2.NumberAndName(True, 1, False)
                                CandidateGSCGoalParamText = CandidateGSCGoalParamText & " : " & CandidateGSCGoalParamText2
                            End If
                            CandidateGSCGoalText = Optimization_Mod.GetGSCGoalText(GoalType, ParamType)
                    End Select
                    ' Display text decides uniqueness. The first goal with a given text keeps its
                    ' goalID as the key, and a later goal with the same text takes that key
                    ' instead of its own. For goals 7 and 9 both labelled "Group Sum : A", the
                    ' list holds only key 7, and goal 9's parameter entry uses ID 7.
                    If (ObjLists(ComponentData.objtypesEnum.objtypeGSCGoal).ContainsValue(CandidateGSCGoalParamText) = False) Then
                        ObjLists(ComponentData.objtypesEnum.objtypeGSCGoal).Add(goalID, CandidateGSCGoalParamText)
                    Else
                        goalID = ObjLists(ComponentData.objtypesEnum.objtypeGSCGoal).Keys(ObjLists(ComponentData.objtypesEnum.objtypeGSCGoal).IndexOfValue(CandidateGSCGoalParamText))
                    End If
                    ' The first goal goes straight into the parameter list; each later one must
                    ' pass the five-field comparison first.
                    If (GSCGoalsParameterList.Count() = 0) Then
                        GSCGoalsParameterList.Add(New ExcelExportParameterInformation(goalID,
                                                                                    CandidateGSCGoalParamText,
                                                                                    ParamType,
                                                                                    CandidateGSCGoalText,
                                                                                    GSCUnitsString))
                    Else
                        AddCandidateToList = True
                        For Each CandidateGSCGoalParameter In GSCGoalsParameterList
                            ' An entry counts as a repeat only if the ID, display text, parameter
                            ' ID, goal text and units all match, so goals on the same object with
                            ' different parameters each get their own entry.
                            If (goalID = CandidateGSCGoalParameter.GSCObjectID And
                                CandidateGSCGoalParamText = CandidateGSCGoalParameter.DisplayNameAndNumber And
                                ParamType = CandidateGSCGoalParameter.ParameterID And
                                CandidateGSCGoalText = CandidateGSCGoalParameter.OutputControlName And
                                GSCUnitsString = CandidateGSCGoalParameter.GSCUnitsString) Then
                                AddCandidateToList = False
                                Exit For
                            End If
                        Next
                        If (AddCandidateToList = True) Then
                            GSCGoalsParameterList.Add(New ExcelExportParameterInformation(goalID,
                                                                                        CandidateGSCGoalParamText,
                                                                                        ParamType,
                                                                                        CandidateGSCGoalText,
                                                                                        GSCUnitsString))
                        End If
                    End If
                End If
            Next ObjectIndex


            'GSCVariablesDict and GSCGoalsDict both use node/run and param ID for the key, just use the display text in the corresponding list.

            GroupGoalCounter = 0
            ' Variables follow the same pattern as goals, but with only two object cases: pipe
            ' (0), and junction or tank (any other value).
            For ObjectIndex = 1 To GSCManager.NumVariables
                If (GSCManager.VariableObj(ObjectIndex).Apply = True) Then
                    Dim objType As Integer = GSCManager.VariableObj(ObjectIndex).ObjectType
                    Dim objID As Integer = GSCManager.VariableObj(ObjectIndex).VariableID
                    Dim strTag As String = CStr(GSCManager.VariableObj(ObjectIndex).ObjectTag)
                    Dim iObj As Integer
                    Dim CurrentGSCVariableObjTagText As String
                    Dim CandidateGSCVariableText As String
                    Dim ParamType As Integer = GSCManager.VariableObj(ObjectIndex).ParameterType
                    Dim GSCVariableUnitsString As String = CStr(GSCManager.VariableObj(ObjectIndex).VariableUserUnits)
                    Dim CurrentGSCVariableValue As Single
                    Dim CurrentGSCVariableExcelColumName As String

                    ' The variable text depends only on the object type and the parameter, so it
                    ' is computed before the object lookup.
                    CandidateGSCVariableText = GetGSCVarText(objType, ParamType)

                    Select Case objType
                        Case 0 'pipe
                            ' ObjectTag is turned into an array index through PipeIndexFromTag,
                            ' and the pipe's NumberAndName text becomes the column name.
                            iObj = PipeIndexFromTag(GSCManager.VariableObj(ObjectIndex).ObjectTag)
                            CurrentGSCVariableObjTagText = PipeObj(iObj).NumberAndName(True, 1, False)
                            PipeObj(iObj).GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParamType, GSCVariableUnitsString, CurrentGSCVariableValue)
                            CurrentGSCVariableExcelColumName = CurrentGSCVariableObjTagText

                        Case Else 'junction or tank
                            iObj = JctIndexFromTag(GSCManager.VariableObj(ObjectIndex).ObjectTag)
                            CurrentGSCVariableObjTagText = JctObj(iObj).NumberAndName(True, 1, False)
                            JctObj(iObj).GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParamType, GSCVariableUnitsString, CurrentGSCVariableValue)
                            CurrentGSCVariableExcelColumName = CurrentGSCVariableObjTagText
                    End Select

                    ' As with goals, a repeated column name reuses the first variable's ID. Two
                    ' variables on the same object therefore share one key and differ only in
                    ' their parameter entries.
                    If (ObjLists(ComponentData.objtypesEnum.objtypeGSCVariable).ContainsValue(CurrentGSCVariableExcelColumName) = False) Then
                        ObjLists(ComponentData.objtypesEnum.objtypeGSCVariable).Add(objID, CurrentGSCVariableExcelColumName)
                    Else
                        objID = ObjLists(ComponentData.objtypesEnum.objtypeGSCVariable).Keys(ObjLists(ComponentData.objtypesEnum.objtypeGSCVariable).IndexOfValue(CurrentGSCVariableExcelColumName))
                    End If
                    If (GSCVariablesParameterList.Count() = 0) Then
                        GSCVariablesParameterList.Add(New ExcelExportParameterInformation(objID,
                                                                                    CurrentGSCVariableExcelColumName,
                                                                                    ParamType,
                                                                                    CandidateGSCVariableText,
                                                                                    GSCVariableUnitsString))
                    Else
                        AddCandidateToList = True
                        For Each CandidateGSCGoalParameter In GSCVariablesParameterList
                            ' This is the same five-field repeat test used for goals, applied to
                            ' the variable's column name and text.
                            If (objID = CandidateGSCGoalParameter.GSCObjectID And
                                CurrentGSCVariableExcelColumName = CandidateGSCGoalParameter.DisplayNameAndNumber And
                                ParamType = CandidateGSCGoalParameter.ParameterID And
                                CandidateGSCVariableText = CandidateGSCGoalParameter.OutputControlName And
                                GSCVariableUnitsString = CandidateGSCGoalParameter.GSCUnitsString) Then
                                AddCandidateToList = False
                                Exit For
                            End If
                        Next
                        If (AddCandidateToList = True) Then
                            GSCVariablesParameterList.Add(New ExcelExportParameterInformation(objID,
                                                                                        CurrentGSCVariableExcelColumName,
                                                                                        ParamType,
                                                                                        CandidateGSCVariableText,
                                                                                        GSCVariableUnitsString))
                        End If
                    End If

                End If
            Next ObjectIndex

        End If

        'cost solver pipes/Junctions list
        Dim PJLIndex As Integer

        ' The two cost-solver lists are registered unconditionally, so they exist, empty, when
        ' neither sizing nor a cost level applies.
        ObjLists.Add(ComponentData.objtypesEnum.objtypeCostPipeSolverOutput, New SortedList(Of Integer, String)())
        ObjLists.Add(ComponentData.objtypesEnum.objtypeCostJctSolverOutput, New SortedList(Of Integer, String)())

        ' When automated sizing is in use, the constraint and cost-output lists are registered and
        ' filled here. Otherwise only the cost-solver lists can be filled, and only when CostLevel
        ' is nonzero.
        If IsAutomatedSizingUsedAny() Then

            Dim pipeConstraintsDict As New SortedList(Of Integer, String)
            Dim junctionConstraintsDict As New SortedList(Of Integer, String)
            Dim pumpConstraintsDict As New SortedList(Of Integer, String)
            Dim controlValveConstraintsDict As New SortedList(Of Integer, String)
            Dim pipeCostOutputDict As New SortedList(Of Integer, String) 'annotated pipes by cost culling
            Dim JctCostOutputDict As New SortedList(Of Integer, String) 'annotated data points by cost culling

            ObjLists.Add(ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, pipeConstraintsDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeSizingJctDesignReq, junctionConstraintsDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, pumpConstraintsDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq, controlValveConstraintsDict)


            ObjLists.Add(ComponentData.objtypesEnum.objtypeCostJctOutput, JctCostOutputDict)
            ObjLists.Add(ComponentData.objtypesEnum.objtypeCostPipeOutput, pipeCostOutputDict)

            ' Pipe indices run from 1 to MaxPipeIndex, and the keys here are pipe numbers rather
            ' than the tags used by the base lists.
            For PJLIndex = 1 To MaxPipeIndex
                ' A pipe gets a design-requirement entry only when it has at least one constraint
                ' and is shown in output.
                If (PipeObj(PJLIndex).NumConstraints > 0 And PipeObj(PJLIndex).ShowInOutput = True) Then
                    ObjLists(ComponentData.objtypesEnum.objtypeSizingPipeDesignReq).Add(PipeObj(PJLIndex).Number, PipeObj(PJLIndex).NumberAndName(True, 1, False))
                End If
                ' Any positive OptimizeFlag puts the pipe in the cost output list, whether or not
                ' it is shown in output.
                If (PipeObj(PJLIndex).OptimizeFlag > 0) Then
                    ObjLists(ComponentData.objtypesEnum.objtypeCostPipeOutput).Add(PipeObj(PJLIndex).Number, PipeObj(PJLIndex).NumberAndName(True, 1, False))
                End If
                ' The cost-solver test combines ShowOptOnly with a flag above 3, or with any
                ' nonzero flag, and in both cases also requires ShowInOutput. The branch without
                ' sizing repeats the same test.
                If (((ComponentData.OutputData.ShowOptOnly And
                    PipeObj(PJLIndex).OptimizeFlag > 3) Or
                    CBool(PipeObj(PJLIndex).OptimizeFlag)) And
                    PipeObj(PJLIndex).ShowInOutput = True) Then
                    ObjLists(ComponentData.objtypesEnum.objtypeCostPipeSolverOutput).Add(PipeObj(PJLIndex).Number, PipeObj(PJLIndex).NumberAndName(True, 1, False))
                End If
            Next PJLIndex

            For PJLIndex = 1 To MaxJctIndex

                ' Constraint entries are routed by junction type: pumps and control valves get
                ' their own lists, and every other type goes to the general junction list.
                Select Case JctObj(PJLIndex).JctType
                    Case GlobalDeclarations.JunctionTypeEnum.PUMP
                        ' JctHasConstraints must be true and NumConstraints must be above zero;
                        ' AndAlso skips reading NumConstraints when the first part is false.
                        If CBool(CBool(JctObj(PJLIndex).SpecificJunctionType.JctHasConstraints) AndAlso JctObj(PJLIndex).SpecificJunctionType.NumConstraints > 0) Then
                            ObjLists(ComponentData.objtypesEnum.objtypeSizingPumpDesignReq).Add(JctObj(PJLIndex).Number, JctObj(PJLIndex).NumberAndName(True, 1, False))
                        End If
                    Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                        If CBool(CBool(JctObj(PJLIndex).SpecificJunctionType.JctHasConstraints) AndAlso JctObj(PJLIndex).SpecificJunctionType.NumConstraints > 0) Then
                            ObjLists(ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq).Add(JctObj(PJLIndex).Number, JctObj(PJLIndex).NumberAndName(True, 1, False))
                        End If
                    Case Else
                        If CBool(CBool(JctObj(PJLIndex).SpecificJunctionType.JctHasConstraints) AndAlso JctObj(PJLIndex).SpecificJunctionType.NumConstraints > 0) Then
                            ObjLists(ComponentData.objtypesEnum.objtypeSizingJctDesignReq).Add(JctObj(PJLIndex).Number, JctObj(PJLIndex).NumberAndName(True, 1, False))
                        End If
                End Select

                Dim numObjs As Integer = 0
                ' These arrays span indices 0 to 29 and receive the junction types from
                ' FillJctTypeArray; numObjs becomes the loop bound, and reading starts at index 1.
                Dim objNames(29) As String
                Dim objType(29) As Integer
                ' In this branch the type array is rebuilt for every junction index, whereas the
                ' branch without sizing builds it once before its loop.
                FillJctTypeArray(numObjs, objNames, objType, True, True, True)
                For iObj As Integer = 1 To numObjs
                    ' Types with no components in the model are skipped. For the rest, a junction
                    ' is added only for the entry whose type equals its JctType, using the same
                    ' optimization-level and ShowInOutput test as for pipes.
                    If (NumberOfComponentTypes(objType(iObj)) > 0) Then
                        If (((ComponentData.OutputData.ShowOptOnly And
                            JctObj(PJLIndex).JctType = objType(iObj) And
                            JctObj(PJLIndex).JctOptimizationLevel > 3) Or
                            (JctObj(PJLIndex).JctType = objType(iObj) And
                            CBool(JctObj(PJLIndex).JctOptimizationLevel))) And
                            JctObj(PJLIndex).ShowInOutput = True) Then
                            ObjLists(ComponentData.objtypesEnum.objtypeCostJctSolverOutput).Add(JctObj(PJLIndex).Number, JctObj(PJLIndex).NumberAndName(True, 1, False))
                        End If
                    End If
                Next

            Next PJLIndex

            ' For each non-empty design-requirement list, the lowest key (a SortedList keeps its
            ' keys in ascending order) is passed to GetSizingDesignReqsParams together with the
            ' list's type.
            If (ObjLists(ComponentData.objtypesEnum.objtypeSizingPipeDesignReq).Keys.Count > 0) Then
                Dim begEndPipeID As Integer = ObjLists(ComponentData.objtypesEnum.objtypeSizingPipeDesignReq).Keys.Item(0)
                GetSizingDesignReqsParams(ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, begEndPipeID)
            End If

            If (ObjLists(ComponentData.objtypesEnum.objtypeSizingJctDesignReq).Keys.Count > 0) Then
                Dim begEndJctID As Integer = ObjLists(ComponentData.objtypesEnum.objtypeSizingJctDesignReq).Keys.Item(0)
                GetSizingDesignReqsParams(ComponentData.objtypesEnum.objtypeSizingJctDesignReq, begEndJctID)
            End If

            If (ObjLists(ComponentData.objtypesEnum.objtypeSizingPumpDesignReq).Keys.Count > 0) Then
                Dim begEndPumpID As Integer = ObjLists(ComponentData.objtypesEnum.objtypeSizingPumpDesignReq).Keys.Item(0)
                GetSizingDesignReqsParams(ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, begEndPumpID)
            End If

            If (ObjLists(ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq).Keys.Count > 0) Then
                Dim begEndCVID As Integer = ObjLists(ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq).Keys.Item(0)
                GetSizingDesignReqsParams(ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq, begEndCVID)
            End If
        Else

            ' CostLevel is tested as a Boolean, so any nonzero level fills the cost-solver lists
            ' and zero leaves them empty.
            If (CostSettings.CostLevel) Then 'only if cost level is 1 or 2 should we fill out these lists
                For PJLIndex = 1 To MaxPipeIndex
                    If (((ComponentData.OutputData.ShowOptOnly And
                        PipeObj(PJLIndex).OptimizeFlag > 3) Or
                        CBool(PipeObj(PJLIndex).OptimizeFlag)) And
                        PipeObj(PJLIndex).ShowInOutput = True) Then
                        ObjLists(ComponentData.objtypesEnum.objtypeCostPipeSolverOutput).Add(PipeObj(PJLIndex).Number, PipeObj(PJLIndex).NumberAndName(True, 1, False))
                    End If
                Next PJLIndex
                Dim numObj As Integer
                Dim objNames(29) As String
                Dim objType(29) As Integer
                ' The type array is built once here and then reused for every junction index.
                FillJctTypeArray(numObj, objNames, objType, True, True, True)
                ' The outer loop runs over junctions and the inner loop over types; the entries
                ' and keys match what the sizing branch adds to the cost-solver junction list.
                For PJLIndex = 1 To MaxJctIndex
                    For iObj As Integer = 1 To numObj
                        If (NumberOfComponentTypes(objType(iObj)) > 0) Then
                            If (((ComponentData.OutputData.ShowOptOnly And
                            JctObj(PJLIndex).JctType = objType(iObj) And
                            JctObj(PJLIndex).JctOptimizationLevel > 3) Or
                            (JctObj(PJLIndex).JctType = objType(iObj) And
                            CBool(JctObj(PJLIndex).JctOptimizationLevel))) And
                            JctObj(PJLIndex).ShowInOutput = True) Then
                                ObjLists(ComponentData.objtypesEnum.objtypeCostJctSolverOutput).Add(JctObj(PJLIndex).Number, JctObj(PJLIndex).NumberAndName(True, 1, False))
                            End If
                        End If
                    Next
                Next PJLIndex
            End If
        End If
    End Sub
End Class
