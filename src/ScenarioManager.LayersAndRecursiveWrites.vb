' Turns workspace display settings read from older files into read-only display layers, walks the
' scenario tree, writes a scenario branch to a stream and sets up and tears down the manager's
' state. The scenario tree is held in the 1-based mvarScenario array of mvarNumScenarios entries.
' A child is any scenario whose Parent equals another scenario's FullPath, and each walk visits a
' scenario before its children, depth first. The PipesWithWS and JctsWithWS collections are filled
' elsewhere and only read here. New creates those collections before Class_Initialize_Renamed adds
' the base scenario, so they exist from the start.
Option Strict Off
Option Explicit On

Imports Arrow.CommonData
Imports Arrow.FileIO
Imports Arrow.FileIO.EPANETFileIO
Imports Arrow.FileIO.EPASWMMIO
Imports Arrow.FileIO.FileIOCommonModule
Imports Arrow.FileIO.SWMMOutputReader
Imports Arrow.OutputData
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Partial Friend Class ScenarioManager

#Region "Layers from old workspace display settings"

    ''' <summary>
    ''' Creates display layers from the workspace names, numbers, colors, object sizes, pipe sizes and pipe schedules read from older files.
    ''' </summary>
    ''' <param name="ScenarioIndex">Scenario whose path is shown in the layer names, or -1 for none.</param>
    ''' <param name="InitialAnalysis">When True, only counts the layers that would be created.</param>
    ''' <returns>Number of layers.</returns>
    Friend Function CreateLayersFromOldWorkspaceDisplaySettings(Optional ByVal ScenarioIndex As Integer = -1, Optional ByVal InitialAnalysis As Boolean = False) As Integer
        ' Reused for every parameter selection below. The instance itself goes into the Current
        ' selection lists, while each layer's text spec receives a new ParameterCombination built
        ' from it.
        Dim ParamCombo As Workspace_Layers_Module.ParameterCombination
        Dim NumLayers As Integer = 0

        ' Counting mode touches no layer state, so the same method can report how many layers an
        ' import would add. Otherwise layer 1's text selection is reset to pipe special parameter
        ' 5 and junction special parameter 3 first. The Contains checks add each of these to layer
        ' 1's combination lists only when the list does not already contain it.
        If Not InitialAnalysis Then
            Workspace_Layers_Module.CurrentPipeSelectedParameters.Clear()
            Workspace_Layers_Module.CurrentJctSelectedParameters.Clear()
            ParamCombo = New Workspace_Layers_Module.ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial, 5, "None")
            Workspace_Layers_Module.CurrentPipeSelectedParameters.Add(ParamCombo)
            If Not Workspace_Layers_Module.DisplayTextSpecByLayer(1).PipeParameterCombinations.Contains(ParamCombo) Then Workspace_Layers_Module.DisplayTextSpecByLayer(1).PipeParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(ParamCombo))
            ParamCombo = New Workspace_Layers_Module.ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupJctSpecial, 3, "None")
            Workspace_Layers_Module.CurrentJctSelectedParameters.Add(ParamCombo)
            If Not Workspace_Layers_Module.DisplayTextSpecByLayer(1).JunctionParameterCombinations.Contains(ParamCombo) Then Workspace_Layers_Module.DisplayTextSpecByLayer(1).JunctionParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(ParamCombo))
            Workspace_Layers_Module.LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentAppliedObjects, 1, True, False)
        End If

        'Names
        If PipesWithWSName.Count > 0 Or JctsWithWSName.Count > 0 Then
            If Not InitialAnalysis Then
                Dim LayerName As String = "[Imported Workspace Names]"
                ' With ScenarioIndex 3 whose FullPath is "Base Scenario/Alt", the name becomes
                ' "[Imported 'Base Scenario/Alt' Workspace Names]". The same pattern is used for
                ' every layer below.
                If Not ScenarioIndex = -1 Then LayerName = "[Imported '" & ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath & "' Workspace Names]"
                Dim NewLayer As Workspace_Layers_DS.LayerRow = Workspace_Layers_Module.LayerInsert(LayerName, Workspace_Layers_Module.LayerCategoryEnum.Standard, False, False, True, False, True, False)
                ' Every imported layer gets LayerSort 0 and is made non-editable, so all of them
                ' share the same sort value.
                NewLayer.LayerSort = 0
                NewLayer.LayerEditable = False
                ' With the flag off and both applied-tag collections emptied, the text applies
                ' only to the tags added below, not to every object in the layer.
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedObjectsSameAsLayerObjects = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Clear()
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Clear()
                ' Clearing the shared current selections ensures that only this layer's parameters
                ' are applied when LayerUpdateSelectedTextParameters runs at the end of the block.
                Workspace_Layers_Module.CurrentPipeSelectedParameters.Clear()
                Workspace_Layers_Module.CurrentJctSelectedParameters.Clear()
                If PipesWithWSName.Count > 0 Then
                    ParamCombo = New Workspace_Layers_Module.ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial, 1, "None")
                    Workspace_Layers_Module.CurrentPipeSelectedParameters.Add(ParamCombo)
                    Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).PipeParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(ParamCombo))
                    ' Each tag is added with itself as the key, paired with an ObjectDisplayText
                    ' built from True and that same tag.
                    For PipeNum As Integer = 0 To PipesWithWSName.Count - 1
                        Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Add(PipesWithWSName(PipeNum), New Workspace_Layers_Module.ObjectDisplayText(True, PipesWithWSName(PipeNum)))
                    Next
                End If
                If JctsWithWSName.Count > 0 Then
                    ParamCombo = New Workspace_Layers_Module.ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupJctSpecial, 1, "None")
                    Workspace_Layers_Module.CurrentJctSelectedParameters.Add(ParamCombo)
                    Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).JunctionParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(ParamCombo))
                    For JctNum As Integer = 0 To JctsWithWSName.Count - 1
                        Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Add(JctsWithWSName(JctNum), New Workspace_Layers_Module.ObjectDisplayText(True, JctsWithWSName(JctNum)))
                    Next
                End If
                Workspace_Layers_Module.LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentAppliedObjects, NewLayer.LayerID, True, False)
            End If
            NumLayers = NumLayers + 1
        End If

        'Numbers
        If PipesWithWSNumber.Count > 0 Or JctsWithWSNumber.Count > 0 Then
            If Not InitialAnalysis Then
                Dim LayerName As String = "[Imported Workspace Numbers]"
                If Not ScenarioIndex = -1 Then LayerName = "[Imported '" & ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath & "' Workspace Numbers]"
                Dim NewLayer As Workspace_Layers_DS.LayerRow = Workspace_Layers_Module.LayerInsert(LayerName, Workspace_Layers_Module.LayerCategoryEnum.Standard, False, False, True, False, True, False)
                NewLayer.LayerSort = 0
                NewLayer.LayerEditable = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedObjectsSameAsLayerObjects = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Clear()
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Clear()
                Workspace_Layers_Module.CurrentPipeSelectedParameters.Clear()
                Workspace_Layers_Module.CurrentJctSelectedParameters.Clear()
                If PipesWithWSNumber.Count > 0 Then
                    ParamCombo = New Workspace_Layers_Module.ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial, 2, "None")
                    Workspace_Layers_Module.CurrentPipeSelectedParameters.Add(ParamCombo)
                    Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).PipeParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(ParamCombo))
                    For PipeNum As Integer = 0 To PipesWithWSNumber.Count - 1
                        Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Add(PipesWithWSNumber(PipeNum), New Workspace_Layers_Module.ObjectDisplayText(True, PipesWithWSNumber(PipeNum)))
                    Next
                End If
                If JctsWithWSNumber.Count > 0 Then
                    ParamCombo = New Workspace_Layers_Module.ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupJctSpecial, 2, "None")
                    Workspace_Layers_Module.CurrentJctSelectedParameters.Add(ParamCombo)
                    Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).JunctionParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(ParamCombo))
                    For JctNum As Integer = 0 To JctsWithWSNumber.Count - 1
                        Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Add(JctsWithWSNumber(JctNum), New Workspace_Layers_Module.ObjectDisplayText(True, JctsWithWSNumber(JctNum)))
                    Next
                End If
                Workspace_Layers_Module.LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentAppliedObjects, NewLayer.LayerID, True, False)
            End If
            NumLayers = NumLayers + 1
        End If

        'Colors
        If PipesWithWSColor.Count > 0 Or JctsWithWSColor.Count > 0 Then
            If Not InitialAnalysis Then
                Dim LayerName As String = "[Imported Workspace Colors]"
                If Not ScenarioIndex = -1 Then LayerName = "[Imported '" & ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath & "' Workspace Colors]"
                Dim NewLayer As Workspace_Layers_DS.LayerRow = Workspace_Layers_Module.LayerInsert(LayerName, Workspace_Layers_Module.LayerCategoryEnum.Standard, True, False, True, False, True, False)
                NewLayer.LayerSort = 0
                NewLayer.LayerEditable = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedObjectsSameAsLayerObjects = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Clear()
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Clear()
                Workspace_Layers_Module.CurrentPipeSelectedParameters.Clear()
                Workspace_Layers_Module.CurrentJctSelectedParameters.Clear()
                If PipesWithWSColor.Count > 0 Then
                    For PipeNum As Integer = 0 To PipesWithWSColor.Count - 1
                        ' PipeWSColorList runs parallel to PipesWithWSColor: the color at index i
                        ' belongs to the tag at index i. A tag with no matching row in the new
                        ' layer is left unchanged.
                        For Each LayerObject As Workspace_Layers_DS.LayerObjectRow In Workspace_Layers_Module.WorkspaceLayersDS.LayerObject.Select("LayerID=" & CStr(NewLayer.LayerID) & " AND LayerObjectType=" & CStr(2) & " AND LayerObjectTag=" & CStr(PipesWithWSColor(PipeNum)))
                            ' ColorTranslator.ToOle turns the Color into the integer OLE color
                            ' form that the Color column holds.
                            LayerObject.Color = ColorTranslator.ToOle(PipeWSColorList(PipeNum))
                        Next
                    Next
                End If
                If JctsWithWSColor.Count > 0 Then
                    For JctNum As Integer = 0 To JctsWithWSColor.Count - 1
                        For Each LayerObject As Workspace_Layers_DS.LayerObjectRow In Workspace_Layers_Module.WorkspaceLayersDS.LayerObject.Select("LayerID=" & CStr(NewLayer.LayerID) & " AND LayerObjectType=" & CStr(1) & " AND LayerObjectTag=" & CStr(JctsWithWSColor(JctNum)))
                            LayerObject.Color = ColorTranslator.ToOle(JctWSColorList(JctNum))
                        Next
                    Next
                End If
                Workspace_Layers_Module.LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentAppliedObjects, NewLayer.LayerID, True, False)
                ' Commits the color edits made on the LayerObject rows.
                Workspace_Layers_Module.WorkspaceLayersDS.LayerObject.AcceptChanges()
            End If
            NumLayers = NumLayers + 1
        End If

        'Object sizes
        If PipesWithWSImageSize.Keys.Count > 0 Or JctsWithWSImageSize.Keys.Count > 0 Then
            If Not InitialAnalysis Then
                Dim LayerName As String = "[Imported Workspace Object Sizes]"
                If Not ScenarioIndex = -1 Then LayerName = "[Imported '" & ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath & "' Workspace Object Sizes]"
                Dim NewLayer As Workspace_Layers_DS.LayerRow = Workspace_Layers_Module.LayerInsert(LayerName, Workspace_Layers_Module.LayerCategoryEnum.Standard, True, False, True, False, True, False)
                NewLayer.LayerSort = 0
                NewLayer.LayerEditable = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedObjectsSameAsLayerObjects = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Clear()
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Clear()
                Workspace_Layers_Module.CurrentPipeSelectedParameters.Clear()
                Workspace_Layers_Module.CurrentJctSelectedParameters.Clear()
                If PipesWithWSImageSize.Keys.Count > 0 Then
                    For Each PipeTag As Integer In PipesWithWSImageSize.Keys
                        For Each LayerObject As Workspace_Layers_DS.LayerObjectRow In Workspace_Layers_Module.WorkspaceLayersDS.LayerObject.Select("LayerID=" & CStr(NewLayer.LayerID) & " AND LayerObjectType=" & CStr(2) & " AND LayerObjectTag=" & CStr(PipeTag))
                            LayerObject.Size = PipesWithWSImageSize(PipeTag)
                        Next
                    Next
                End If
                If JctsWithWSImageSize.Keys.Count > 0 Then
                    For Each JctTag As Integer In JctsWithWSImageSize.Keys
                        For Each LayerObject As Workspace_Layers_DS.LayerObjectRow In Workspace_Layers_Module.WorkspaceLayersDS.LayerObject.Select("LayerID=" & CStr(NewLayer.LayerID) & " AND LayerObjectType=" & CStr(1) & " AND LayerObjectTag=" & CStr(JctTag))
                            ' Junction sizes are stored as Single and converted with CInt, which
                            ' rounds half to even. For example, 2.5 becomes 2, 3.5 becomes 4 and
                            ' 2.6 becomes 3.
                            LayerObject.Size = CInt(JctsWithWSImageSize(JctTag))
                        Next
                    Next
                End If
                Workspace_Layers_Module.LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentAppliedObjects, NewLayer.LayerID, True, False)
                Workspace_Layers_Module.WorkspaceLayersDS.LayerObject.AcceptChanges()
            End If
            NumLayers = NumLayers + 1
        End If

        'Pipe sizes
        If PipesWithWSSize.Count > 0 Then
            If Not InitialAnalysis Then
                Dim LayerName As String = "[Imported Workspace Pipe Sizes]"
                If Not ScenarioIndex = -1 Then LayerName = "[Imported '" & ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath & "' Workspace Pipe Sizes]"
                Dim NewLayer As Workspace_Layers_DS.LayerRow = Workspace_Layers_Module.LayerInsert(LayerName, Workspace_Layers_Module.LayerCategoryEnum.Standard, False, False, True, False, True, False)
                NewLayer.LayerSort = 0
                NewLayer.LayerEditable = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedObjectsSameAsLayerObjects = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Clear()
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Clear()
                Workspace_Layers_Module.CurrentPipeSelectedParameters.Clear()
                Workspace_Layers_Module.CurrentJctSelectedParameters.Clear()
                ' Special parameter 3 is used for pipe sizes; the schedules block below uses 4.
                ParamCombo = New Workspace_Layers_Module.ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial, 3, "None")
                Workspace_Layers_Module.CurrentPipeSelectedParameters.Add(ParamCombo)
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).PipeParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(ParamCombo))
                For PipeNum As Integer = 0 To PipesWithWSSize.Count - 1
                    Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Add(PipesWithWSSize(PipeNum), New Workspace_Layers_Module.ObjectDisplayText(True, PipesWithWSSize(PipeNum)))
                Next
                Workspace_Layers_Module.LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentAppliedObjects, NewLayer.LayerID, True, False)
            End If
            NumLayers = NumLayers + 1
        End If

        'Pipe schedules
        If PipesWithWSSchedule.Count > 0 Then
            If Not InitialAnalysis Then
                Dim LayerName As String = "[Imported Workspace Pipe Schedules]"
                If Not ScenarioIndex = -1 Then LayerName = "[Imported '" & ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath & "' Workspace Pipe Schedules]"
                Dim NewLayer As Workspace_Layers_DS.LayerRow = Workspace_Layers_Module.LayerInsert(LayerName, Workspace_Layers_Module.LayerCategoryEnum.Standard, False, False, True, False, True, False)
                NewLayer.LayerSort = 0
                NewLayer.LayerEditable = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedObjectsSameAsLayerObjects = False
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Clear()
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Clear()
                Workspace_Layers_Module.CurrentPipeSelectedParameters.Clear()
                Workspace_Layers_Module.CurrentJctSelectedParameters.Clear()
                ParamCombo = New Workspace_Layers_Module.ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial, 4, "None")
                Workspace_Layers_Module.CurrentPipeSelectedParameters.Add(ParamCombo)
                Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).PipeParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(ParamCombo))
                For PipeNum As Integer = 0 To PipesWithWSSchedule.Count - 1
                    Workspace_Layers_Module.DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Add(PipesWithWSSchedule(PipeNum), New Workspace_Layers_Module.ObjectDisplayText(True, PipesWithWSSchedule(PipeNum)))
                Next
                Workspace_Layers_Module.LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentAppliedObjects, NewLayer.LayerID, True, False)
            End If
            NumLayers = NumLayers + 1
        End If

        ' Commits every pending change to the LayerObject table and then to the whole layer
        ' dataset.
        If Not InitialAnalysis Then
            Workspace_Layers_Module.WorkspaceLayersDS.LayerObject.AcceptChanges()
            Workspace_Layers_Module.WorkspaceLayersDS.AcceptChanges()
        End If

        ' The count is at most 6, one per non-empty category. It is 0 when all the lists are
        ' empty, and in that case counting mode does nothing at all.
        Return NumLayers
    End Function

#End Region

#Region "Recursion through scenarios"

    ''' <summary>
    ''' Debug routine that loads every scenario in tree order.
    ''' </summary>
    Friend Sub dbgRecurseAllSceanrios()
        ' The array gets upper bound mvarNumScenarios. Slot 0 stays unused because the count is
        ' raised before each store. The walk starts at scenario 1, the top of the tree.
        Dim ScenarioNumOrder(mvarNumScenarios) As Integer
        Dim NumScenariosDone As Integer = 0
        dbgRecurseAllSceanrios(1, NumScenariosDone, ScenarioNumOrder)
        Debug.Print("ALL DONE")
    End Sub

    ''' <summary>
    ''' Records the visit order, then loads this scenario in batch mode. It then scans all scenarios
    ''' for those whose Parent equals this FullPath and recurses into each one. Because every level
    ''' scans the whole array, N scenarios cost about N×N comparisons.
    ''' </summary>
    Friend Sub dbgRecurseAllSceanrios(ByRef CurrentScenarioNum As Integer, ByRef NumScenariosDone As Integer, ByRef ScenarioNumOrder() As Integer)
        NumScenariosDone = NumScenariosDone + 1
        ScenarioNumOrder(NumScenariosDone) = CurrentScenarioNum
        Dim ScenarioPath As String = mvarScenario(CurrentScenarioNum).FullPath
        Debug.Print("DOING #" & NumScenariosDone.ToString & ": " & ScenarioPath)
        ' BatchMode is raised only around the load and update of this one scenario. It is lowered
        ' before any child is visited, and each child raises it again for itself.
        GlobalDeclarations.BatchMode = True
        ComponentData.ScenarioMgr.CurrentPathName = ScenarioPath
        ' CurrentPathName and mvarCurrentNumber are set before the load, so the manager's current
        ' pointers name this scenario while LoadNewScenario and UpdateCurrentScenario run.
        mvarCurrentNumber = CurrentScenarioNum
        ComponentData.ScenarioMgr.LoadNewScenario(ScenarioPath, False, True, False)
        ComponentData.ScenarioMgr.UpdateCurrentScenario(True, True, False)
        GlobalDeclarations.BatchMode = False

        For NextScenarioNum As Integer = 1 To mvarNumScenarios
            If mvarScenario(NextScenarioNum).Parent = ScenarioPath Then dbgRecurseAllSceanrios(NextScenarioNum, NumScenariosDone, ScenarioNumOrder)
        Next
    End Sub

    ''' <summary>
    ''' Builds the full data strings of a scenario and then of all its children, passing each child the parent's data.
    ''' </summary>
    Friend Sub RecurseAndBuildFullDataStrings(ByRef CurrentScenarioNum As Integer, ByRef OrigFileAppNum As GlobalDeclarations.appNumbers, ByRef OrigFileVer As Single,
                                              ByRef NumScenariosDone As Integer, ByRef ScenarioNumOrder() As Integer,
                                              Optional ByVal DoConversion As Boolean = True, Optional ByVal PreventStatusUpdates As Boolean = False)
        ' NumJcts and NumPipes start at 0. After SetFullDataStrings they are read as this
        ' scenario's junction and pipe counts, and they size the parent arrays handed to its
        ' children.
        NumScenariosDone = NumScenariosDone + 1
        ScenarioNumOrder(NumScenariosDone) = CurrentScenarioNum
        Dim ScenarioPath As String = mvarScenario(CurrentScenarioNum).FullPath
        Dim NumJcts As Integer, NumPipes As Integer

        mvarScenario(CurrentScenarioNum).SetFullDataStrings(NumJcts, NumPipes, DoConversion, OrigFileAppNum, OrigFileVer, PreventStatusUpdates)

        ' DoEvents lets the cancel form process clicks. A Cancel result returns from this level,
        ' and each caller checks the same flag on its next loop pass, so the whole walk unwinds.
        Application.DoEvents()
        If GlobalDeclarations.FormCancelGlobal IsNot Nothing Then
            If GlobalDeclarations.FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Sub
        End If

        Dim NextScenarioNum As Integer, ItemNum As Integer
        For NextScenarioNum = 1 To mvarNumScenarios
            Application.DoEvents()
            If GlobalDeclarations.FormCancelGlobal IsNot Nothing Then
                If GlobalDeclarations.FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Sub
            End If
            If Not PreventStatusUpdates Then GlobalDeclarations.FORMMDI.displayStatus("Recurse and Build Full Data Strings - " & CStr(NextScenarioNum))

            ' The mvarParent arrays are shared across the whole recursion, and a child's own
            ' recursion overwrites them for its children. They are therefore rebuilt from this
            ' scenario before each child, not once before the loop.
            If mvarScenario(NextScenarioNum).Parent = ScenarioPath Then
                NumParentJcts = NumJcts
                ' ReDim to NumParentJcts gives indices 0 to NumParentJcts. Slots 1 to N are filled
                ' from list positions 0 to N−1. With 3 junctions, list items 0, 1 and 2 land in
                ' slots 1, 2 and 3.
                ReDim mvarParentJctTags(NumParentJcts)
                ReDim mvarParentJctData(NumParentJcts)
                NumParentPipes = NumPipes
                ReDim mvarParentPipeTags(NumParentPipes)
                ReDim mvarParentPipeData(NumParentPipes)

                With mvarScenario(CurrentScenarioNum)
                    For ItemNum = 1 To NumParentJcts
                        ' The tag read from the list is converted with CInt, and the data for the
                        ' same position goes into the matching slot of the data array.
                        mvarParentJctTags(ItemNum) = CInt(.GetJctTagAndNameFromList(ItemNum - 1, 1))
                        mvarParentJctData(ItemNum) = .ScenarioJctListData(ItemNum - 1, True)
                    Next
                    For ItemNum = 1 To NumParentPipes
                        mvarParentPipeTags(ItemNum) = CInt(.GetPipeTagAndNameFromList(ItemNum - 1, 1))
                        mvarParentPipeData(ItemNum) = .ScenarioPipeListData(ItemNum - 1, True)
                    Next
                End With

                RecurseAndBuildFullDataStrings(NextScenarioNum, OrigFileAppNum, OrigFileVer, NumScenariosDone, ScenarioNumOrder, DoConversion, PreventStatusUpdates)
            End If
        Next
    End Sub

#End Region

#Region "Write Scenarios Recursively from specified start"

    ''' **************************************************************************************
    ''' <summary>
    ''' Writes out the scenarios starting with the one specified.
    ''' </summary>
    ''' <param name="StreamWriter"></param>
    ''' <param name="StartingScenarioIndex"></param>
    ''' <param name="IncludeChildren"></param>
    ''' <param name="ShowStatusMsgs"></param>
    ''' EndHeader
    Friend Sub WriteScenariosStartingAt(ByRef StreamWriter As System.IO.StreamWriter, ByRef StartingScenarioIndex As Integer,
                                      ByRef IncludeChildren As Boolean, ByVal ShowStatusMsgs As Boolean)
        ' Both arrays are 1-based and sized for the worst case, where every scenario is written.
        ' Slot 1 always holds the starting scenario.
        Dim NumChildrenScenarios As Integer
        Dim ChildrenScenarioNumbers(mvarNumScenarios) As Integer 'Includes starting scenario #
        Dim ChildrenNames(mvarNumScenarios) As String

        ' In EXE_Mode a runtime error skips to the next statement instead of raising, so writing
        ' continues past a failing line.
        If EXE_Mode Then 'kind of error handling for release version so don't crash the program over a bug somewhere.
            On Error Resume Next
        End If


        Dim StartingScenarioFullPath As String = mvarScenario(StartingScenarioIndex).FullPath
        ' The parent path's length plus one separator character. For a parent "Base Scenario" (13
        ' characters) this gives 14. When starting at a scenario with an empty Parent it gives 1.
        ' It is passed to RightX with each descendant's Parent to build the parent name written in
        ' that descendant's record.
        Dim ParentPathLengthPlusSep As Integer = mvarScenario(StartingScenarioIndex).Parent.Length + 1

        Dim FormattedString As String
        Dim NextScenarioNum As Integer, ScenarioRealIndex As Integer, DotSplitPos As Integer
        Dim TempName As String

        'Clear out all the PrunedScenarioIndex values used to write the data for the ancestors of the starting scenario.
        For NextScenarioNum = 1 To mvarNumScenarios
            'only the ancestors had their PrunedScenarioIndex set to 0 previously.
            mvarScenario(NextScenarioNum).PrunedScenarioIndex = 0 'set to nonzero when written out. DO NOT SET delta flag to FALSE - BUT WHY?
        Next

        ' The starting scenario is written with an empty parent name, so in the written records it
        ' has no parent.
        NumChildrenScenarios = 1
        ChildrenScenarioNumbers(NumChildrenScenarios) = StartingScenarioIndex
        ChildrenNames(NumChildrenScenarios) = ""

        If IncludeChildren Then
            For NextScenarioNum = 1 To mvarNumScenarios
                ' Descendants are taken in array-index order, not tree order. The starting index
                ' is skipped because it already fills slot 1.
                If IsScenarioADescendantOf(mvarScenario(NextScenarioNum).FullPath, StartingScenarioFullPath) _
                            And NextScenarioNum <> StartingScenarioIndex Then
                    NumChildrenScenarios = NumChildrenScenarios + 1
                    ChildrenScenarioNumbers(NumChildrenScenarios) = NextScenarioNum
                    ChildrenNames(NumChildrenScenarios) = CommonStrings.RightX(mvarScenario(NextScenarioNum).Parent, ParentPathLengthPlusSep)

                End If
            Next
        End If

        ' The header count includes the starting scenario. A single scenario written without
        ' children gives "Number of Scenarios= 1".
        FormattedString = "Number of Scenarios= " & ToSTR(NumChildrenScenarios)
        If DemoType <> ComponentData.DemoStatusEnum.DemoStatusNone Then
            FormattedString = FormattedString & " "
        End If
        StreamWriter.WriteLine(FormattedString)

        'Write scenario records
        For NextScenarioNum = 1 To NumChildrenScenarios
            ' Records are numbered 1 to NumChildrenScenarios in the order collected, not by their
            ' index in mvarScenario.
            FormattedString = "Scenario #" & ToSTR(NextScenarioNum) & "= "
            ScenarioRealIndex = ChildrenScenarioNumbers(NextScenarioNum)

            If mvarScenario(ScenarioRealIndex).DisconnectedFlag = True Then
                'strip any .<disconnecttag#> from name.
                DotSplitPos = FindDisconnectTagInName(mvarScenario(ScenarioRealIndex).Name)
                If DotSplitPos >= 0 Then
                    TempName = mvarScenario(ScenarioRealIndex).Name.Substring(0, DotSplitPos)
                End If
                TempName = RemoveFluidComma(mvarScenario(ScenarioRealIndex).Name, "", True) 'removes any doubled comma in name with grayspace char
            Else
                TempName = RemoveFluidComma(mvarScenario(ScenarioRealIndex).Name, "", True)
            End If

            ' Fields are written comma-separated in this order: name, parent name, notes length,
            ' notes, disconnected flag, batch flag, read-only flag, type flag and layer preset ID.
            ' Notes are trimmed for both the length and the text, so the length matches the
            ' characters written.
            FormattedString = FormattedString & TempName
            FormattedString = FormattedString & "," & RemoveFluidComma(ChildrenNames(NextScenarioNum), "", True)
            FormattedString = FormattedString & "," & CStr(mvarScenario(ScenarioRealIndex).Notes.Trim.Length)
            FormattedString = FormattedString & "," & CStr(mvarScenario(ScenarioRealIndex).Notes.Trim)
            FormattedString = FormattedString & "," & CommonNumbers.CBooleanWrite(mvarScenario(ScenarioRealIndex).DisconnectedFlag)
            FormattedString = FormattedString & "," & CommonNumbers.CBooleanWrite(mvarScenario(ScenarioRealIndex).IncludeInBatchFile)
            FormattedString = FormattedString & "," & mvarScenario(ScenarioRealIndex).ReadOnlyScenarioFlag.ToString
            FormattedString = FormattedString & "," & mvarScenario(ScenarioRealIndex).ScenarioTypeFlag.ToString
            FormattedString = FormattedString & "," & mvarScenario(ScenarioRealIndex).ScenarioLayerPresetID.ToString


            'Do KeyLayerDatasets separately - Update - Changed to read at end of file
            StreamWriter.WriteLine(FormattedString)

        Next

        ' GetDataToWriteToFile on the starting scenario is called with False before the data
        ' writes and with True after them. The writes must stay between these two calls.
        mvarScenario(StartingScenarioIndex).GetDataToWriteToFile(False, False)

        'Now Rewrite actual datasets for what is now an entire file

        For NextScenarioNum = 1 To NumChildrenScenarios
            ScenarioRealIndex = ChildrenScenarioNumbers(NextScenarioNum)
            ' Each scenario's data is written under its new record number. That number is then
            ' stored in PrunedScenarioIndex, which was zeroed for all scenarios earlier, so a
            ' nonzero value marks a written scenario and its position in the file.
            Call WriteScenarioToFile(StreamWriter, ScenarioRealIndex, NextScenarioNum, ShowStatusMsgs)
            'Mark that this scenario has been pruned/saved.
            mvarScenario(ScenarioRealIndex).PrunedScenarioIndex = NextScenarioNum
        Next

        mvarScenario(StartingScenarioIndex).GetDataToWriteToFile(True, False)

    End Sub

#End Region

#Region "CLASS MANAGEMENT AND SUBROUTINES"

    ''' <summary>
    ''' Shuts down class and releases memory of all stored projects
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Class_Terminate_Renamed()
        ' In EXE_Mode a failure while releasing one entry does not stop the rest from being
        ' released.
        If EXE_Mode Then 'kind of error handling for release version so don't crash the program over a bug somewhere.
            On Error Resume Next
        End If

        Dim NextScenarioNum As Integer
        ' Releases the entries from last to first, then the array itself.
        For NextScenarioNum = mvarNumScenarios To 1 Step -1
            mvarScenario(NextScenarioNum) = Nothing
        Next
        mvarScenario = Nothing

    End Sub

    ''' <summary>
    ''' Performs class initialization when class is created.
    ''' </summary>
    ''' <remarks>No arguments since occurs when class is created and therefore no data exists.
    ''' </remarks>
    ''' EndHeader
    Private Sub Class_Initialize_Renamed()
        ' The current number and InitialScenarioNum both expect the base scenario added below to
        ' sit at index 1.
        mvarNumScenarios = 0
        mvarCurrentPathName = "Base Scenario"
        mvarCurrentNumber = 1 'This variable set to current scenario number.  Not any other scenarios.  Used to speed up indexing.
        ' Paths are joined with the forward-slash separator character.
        ScenarioPathSeparator = CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.septypeForwardSlash)
        InitialScenarioNum = 1

        ' All scenario numbers can change as scenarios are added/removed. 
        'Use paths/names to find specific scenarios.

        'Multi-Scenario model running parameters
        mvarNumMSOutputScenarios = 0 ' (used to store output for every nth scenario)
        ' Upper bound 0 gives one-element arrays, so both exist before any multi-scenario output
        ' is counted.
        mvarMSOutputScenarioOrder = New Integer(mvarNumMSOutputScenarios) {}
        mvarMSOutputScenarioError = New MultiScenErrorEnum(mvarNumMSOutputScenarios) {}
        MSOutputNameFormat = outscenNameEnum.outscenNameShort
        MSOutputDispCurrent = outscenDispCurrentEnum.outscenDispCurrentInOrder

        'Add a top level scenario so it displays in UI correctly.
        AddScenario(mvarCurrentPathName, mvarCurrentPathName, "", "", 0, False, False, 0, 0, False, 0)

        'Tag registers are pointers to objects
        PipeTagRegister = New TagRegistry
        PipeTagRegister.RegisterType = RegisterTypeEnum.Pipe
        JctTagRegister = New TagRegistry
        JctTagRegister.RegisterType = RegisterTypeEnum.Junction

        mvarGeneration = 0

    End Sub

    ''' <summary>
    ''' Every collection is created before Class_Initialize_Renamed runs, so all of them exist when
    ''' it calls AddScenario. The workspace lists start empty, so
    ''' CreateLayersFromOldWorkspaceDisplaySettings returns 0 until they are filled.
    ''' </summary>
    Friend Sub New()
        mvarScenarioNameIndexDictionary = New Dictionary(Of String, Integer)
        mvarScenarioHierarchyDictionary = New Dictionary(Of String, List(Of String))
        DisplayInterval = 1
        PipesWithWSName = New List(Of Integer)
        PipesWithWSNumber = New List(Of Integer)
        PipesWithWSSize = New List(Of Integer)
        PipesWithWSSchedule = New List(Of Integer)
        JctsWithWSName = New List(Of Integer)
        JctsWithWSNumber = New List(Of Integer)
        PipesWithWSColor = New List(Of Integer)
        PipeWSColorList = New List(Of Color)
        JctsWithWSColor = New List(Of Integer)
        JctWSColorList = New List(Of Color)
        PipesWithWSImageSize = New Dictionary(Of Integer, Integer)
        JctsWithWSImageSize = New Dictionary(Of Integer, Single)
        AllPipes = New List(Of Integer)
        AllJcts = New List(Of Integer)
        SettingScenario = False
        Class_Initialize_Renamed()
    End Sub

#End Region

End Class
