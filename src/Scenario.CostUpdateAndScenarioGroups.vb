' Keeps a Scenario's saved data in step with its parent and with the other scenarios. Cost
' settings and GSC control settings are rebuilt as key/value dictionaries, and junction data is
' kept in parallel tag and data lists. Two writers stream the optimization control dictionary and
' the archive cost junction table into sectioned text. Group routines keep three things in step:
' this scenario's 1-based mvarScenarioGroup array, its 0-based parallel change-line lists, and
' membership in the shared GroupMasterRegistry. Creates, deletes and renames are passed down to
' descendant scenarios through ComponentData.ScenarioMgr. Group-changing methods set
' ScenarioGroupDataIsDirty so that UpdateCurrentScenarioGroups can finish by rebuilding group
' strings for every dirty scenario.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Friend Class Scenario
    ''' <summary>
    ''' Fully Updates the scenario cost settings string for the current scenario
    ''' </summary>
    ''' <param name="ForceFullBuild">fully rebuild flag</param>
    ''' <remarks>Does compare with immediate ancestor, but not more remote ancestors</remarks>
    Friend Sub UpdateCurrentScenarioCostSettings(Optional ByRef ForceFullBuild As Boolean = False)
        ' Error trapping is installed only when EXE_Mode is set; otherwise a runtime error reaches
        ' the caller instead of being logged.
        If EXE_Mode Then On Error GoTo UpdateCurrentScenario_Error

        Dim SettingsString As String
        Dim BuildFullString As Boolean
        Dim N As Integer

        ' The dictionary is rebuilt from scratch on every call, so afterwards it holds only the
        ' entries produced by this pass.
        mvarCostSettingsData.Clear()

        BuildFullString = False
        ' Every setting is written for the scenario at index 1, when the caller forces it, or when
        ' this scenario is disconnected; otherwise a setting is written only if it differs from
        ' mvarParentCostSettings, the immediate parent's values.
        If ComponentData.ScenarioMgr.GetScenarioIndex(FullPath) = 1 Then
            BuildFullString = True
        ElseIf ForceFullBuild Then
            BuildFullString = True
        ElseIf DisconnectedFlag Then
            BuildFullString = True
        End If

        With ScenarioCostSettings
            ' A change of CostLevel switches BuildFullString on for everything below. For example,
            ' parent level 0 and this level 2 writes CostLevel plus every later setting in full,
            ' not just the ones that differ.
            If .CostLevel <> mvarParentCostSettings.CostLevel Or BuildFullString Then
                If mvarCostSettingsData.ContainsKey(ToUpperAFT("CostLevel")) Then
                    mvarCostSettingsData(ToUpperAFT("CostLevel")) = ToSTR(.CostLevel)
                Else
                    mvarCostSettingsData.Add("CostLevel", ToSTR(.CostLevel))
                End If
                BuildFullString = True
            End If

            ' The remaining cost settings are recorded only when automated sizing is in use or
            ' CostLevel is above 0; with neither, at most a CostLevel entry is produced.
            If IsAutomatedSizingUsedAny() Or .CostLevel > 0 Then
                If .CostDataType <> mvarParentCostSettings.CostDataType Or BuildFullString Then
                    mvarCostSettingsData.Add("CostDataType", ToSTR(.CostDataType))
                End If

                Dim SubCostsChanged As Boolean
                ' A changed count, or a full build, means the whole list of cost type names is
                ' rewritten, so SubCostsChanged is set without comparing individual names.
                If .NumCostTypes <> mvarParentCostSettings.NumCostTypes Or BuildFullString Then
                    mvarCostSettingsData.Add("NumberOfCostTypes", ToSTR(.NumCostTypes))
                    SubCostsChanged = True
                Else
                    SubCostsChanged = False
                End If
                If Not SubCostsChanged Then
                    ' Reached only when the counts match, so indexing the parent's CostType with
                    ' the same N stays inside both lists; the first differing name is enough to
                    ' rewrite the list.
                    For N = 1 To .NumCostTypes
                        If .CostType(N) <> mvarParentCostSettings.CostType(N) Then
                            SubCostsChanged = True
                            Exit For
                        End If
                    Next N
                End If

                If SubCostsChanged Then
                    ' Names are joined with comma-space, so three types A, B and C give "A, B, C";
                    ' a count of zero gives an empty string.
                    SettingsString = ""
                    For N = 1 To .NumCostTypes
                        If N > 1 Then SettingsString = SettingsString & ", "
                        SettingsString = SettingsString & .CostType(N)
                    Next N
                    mvarCostSettingsData.Add("CostTypes", SettingsString)
                End If

                ' The life value and its units are stored together in one entry, so a change in
                ' either rewrites both.
                If .SystemLife <> mvarParentCostSettings.SystemLife Or .SystemLifeUnits <> mvarParentCostSettings.SystemLifeUnits Or BuildFullString Then
                    mvarCostSettingsData.Add("SystemLife", CDecimalWrite(ToSTR(.SystemLife)) & ", " & .SystemLifeUnits)
                End If

                If .WarnForNoPipeSubCosts <> mvarParentCostSettings.WarnForNoPipeSubCosts Or BuildFullString Then
                    mvarCostSettingsData.Add("WarnPipeSubCosts", ToSTR(.WarnForNoPipeSubCosts))
                End If

                If .InterestRate <> mvarParentCostSettings.InterestRate Or BuildFullString Then
                    ' The interest and inflation entries both append RatePerPeriod, but only the
                    ' rate value itself is compared against the parent.
                    mvarCostSettingsData.Add("InterestRate", CDecimalWrite(ToSTR(.InterestRate)) & ", " & .RatePerPeriod)
                End If

                If .InflationRate <> mvarParentCostSettings.InflationRate Or BuildFullString Then
                    mvarCostSettingsData.Add("InflationRate", CDecimalWrite(ToSTR(.InflationRate)) & ", " & .RatePerPeriod)
                End If

                If .MaxInitialCost <> mvarParentCostSettings.MaxInitialCost Or BuildFullString Then
                    ' The entry combines the value with MaxInitialCostUnits, but only the value is
                    ' compared.
                    mvarCostSettingsData.Add("MaxInitialCost", CDecimalWrite(ToSTR(.MaxInitialCost)) & ", " & .MaxInitialCostUnits)
                End If

                ' A different energy cost source rewrites the source, value-with-units and
                ' per-units entries together; with the same source, value/units and per-units are
                ' compared and written independently.
                If .EnergyCostSource <> mvarParentCostSettings.EnergyCostSource Or BuildFullString Then
                    mvarCostSettingsData.Add("EnergyCostSource", ToSTR(.EnergyCostSource))
                    mvarCostSettingsData.Add("EnergyCost", CDecimalWrite(ToSTR(.EnergyCostValue)) & ", " & .EnergyCostUnits)
                    mvarCostSettingsData.Add("EnergyCostPerUnits", .EnergyCostPerUnits)
                Else
                    If .EnergyCostValue <> mvarParentCostSettings.EnergyCostValue Or .EnergyCostUnits <> mvarParentCostSettings.EnergyCostUnits Then
                        mvarCostSettingsData.Add("EnergyCost", CDecimalWrite(ToSTR(.EnergyCostValue)) & ", " & .EnergyCostUnits)
                    End If
                    If .EnergyCostPerUnits <> mvarParentCostSettings.EnergyCostPerUnits Then
                        mvarCostSettingsData.Add("EnergyCostPerUnits", .EnergyCostPerUnits)
                    End If
                End If
            End If
        End With

        ' Leaves before the error label so that normal completion does not run the logging code.
        Exit Sub

UpdateCurrentScenario_Error:
        WrtieAFTErrorToLogIfActive("An unexpected error has ocurred in a procedure named 'UpdateCurrentScenarioCostSettings'. " &
                                                              Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, ARROWCAPTION)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Fully Updates the scenario GSC Control values for the current scenario
    ''' </summary>
    ''' <param name="ForceFullBuild">fully rebuild flag</param>
    ''' <remarks>Only applies to the primary scenario</remarks>
    Friend Sub UpdateCurrentScenarioGSCCtrl(Optional ByRef ForceFullBuild As Boolean = False)
        If EXE_Mode Then On Error GoTo UpdateCurrentScenario_Error

        Dim SettingsString As String
        Dim BuildFullString As Boolean
        Dim GradientInfoChanged As Boolean
        Dim N As Integer

        ' Same pattern as the cost settings: clear, decide on a full build, then add only the
        ' entries that differ from mvarParentGSCCtrl unless building in full.
        mvarGSCCtrlData.Clear()

        BuildFullString = False
        If ComponentData.ScenarioMgr.GetScenarioIndex(FullPath) = 1 Then
            BuildFullString = True
        ElseIf ForceFullBuild Then
            BuildFullString = True
        ElseIf DisconnectedFlag Then
            BuildFullString = True
        End If
        With ScenarioGSCCtrl
            ' A changed optimization level forces every following entry to be written, as
            ' CostLevel does for the cost settings.
            If .OptimizeLevel <> mvarParentGSCCtrl.OptimizeLevel Or BuildFullString Then
                mvarGSCCtrlData.Add("OptimizationLevel", ToSTR(.OptimizeLevel))
                BuildFullString = True
            End If

            ' Gradient info is handled as one list. A changed count rewrites all of it; otherwise
            ' each ParamVal is compared by position until the first difference.
            If .NumDOTCtrlData <> mvarParentGSCCtrl.NumDOTCtrlData Or BuildFullString Then
                mvarGSCCtrlData.Add("NumGradientInfo", ToSTR(.NumDOTCtrlData))
                GradientInfoChanged = True
            Else
                GradientInfoChanged = False
            End If
            If Not GradientInfoChanged Then
                For N = 1 To .NumDOTCtrlData
                    If .DOTCtrlData(N).ParamVal <> mvarParentGSCCtrl.DOTCtrlData(N).ParamVal Then
                        GradientInfoChanged = True
                        Exit For
                    End If
                Next N
            End If

            If GradientInfoChanged Then
                SettingsString = ""
                For N = 1 To .NumDOTCtrlData
                    If N > 1 Then SettingsString = SettingsString & ", "
                    ' Each ParamVal passes through ToSTR and CDecimalWrite before being joined
                    ' with comma-space, the same formatting the cost entries use for decimal
                    ' values.
                    SettingsString = SettingsString & CDecimalWrite(ToSTR(.DOTCtrlData(N).ParamVal))
                Next N
                mvarGSCCtrlData.Add("GradientInfo", SettingsString)
            End If

            ' Applied variables and goals are added on every call without any comparison to the
            ' parent, so both entries are present whenever the method completes without error.
            SettingsString = ScenarioGSCVariables.BuildDataString(2)
            mvarGSCCtrlData.Add("VariablesApplied", SettingsString)
            SettingsString = ScenarioGSCGoals.BuildDataString(2)
            mvarGSCCtrlData.Add("GoalsApplied", SettingsString)
        End With

        Exit Sub

UpdateCurrentScenario_Error:
        WrtieAFTErrorToLogIfActive("An unexpected error has ocurred in a procedure named 'UpdateCurrentScenarioGSCCtrl'. " &
                                                              Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, ARROWCAPTION)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Updates the scenario-specific information for a junction
    ''' </summary>
    Friend Sub UpdateScenarioJct(ByRef JctIndex As Integer, ByRef ParentDoneArray() As Boolean, ByRef ForceBuildingArray As Boolean)

        Dim ScenString, ParentScenString As String
        Dim ParentJctIndex, ParentScenarioJctIndex As Integer
        Dim Jct As JunctionCommon

        If EXE_Mode Then On Error GoTo UpdateScenarioJct_Error

        Jct = JctObj(JctIndex)
        ' ScenString starts as the junction's complete data string; below it is combined with the
        ' parent's entry when one exists.
        ScenString = Jct.BuildData
        AddJctTagNameToList(Jct.Number, Jct.Name, Jct.JctType)

        ' A positive index means the parent scenario holds an entry for this junction number.
        ParentJctIndex = ComponentData.ScenarioMgr.FindParentArrayIndex(1, Jct.Number)
        If ParentJctIndex > 0 Then
            If Not DisconnectedFlag Then
                ' For a connected scenario, the parent's string is fetched and
                ' BuildJctScenarioData combines it with this junction's string; a disconnected
                ' scenario keeps its full string.
                ComponentData.ScenarioMgr.GetParentJctInfo(ParentJctIndex, Jct.Number, ParentScenString)
                ScenString = ComponentData.ScenarioMgr.BuildJctScenarioData(2, ParentScenString, ScenString)
            End If
            ' Marked whether or not the scenario is disconnected, so the caller can tell which
            ' parent entries already had a matching junction.
            ParentDoneArray(ParentJctIndex) = True
        End If

        ' When the caller is building the lists afresh, no lookup is done and the entry is always
        ' treated as new.
        If ForceBuildingArray Then
            ParentScenarioJctIndex = -1
        Else
            ParentScenarioJctIndex = FindObjIndexInScenarioList(1, Jct.Number)
        End If

        ' mvarScenarioJctTagsList and mvarScenarioJctDataList are parallel. An existing slot is
        ' overwritten in both at the same index, even with an empty string; a new slot is appended
        ' to both only when ScenString is not empty.
        If ParentScenarioJctIndex > -1 Then
            mvarScenarioJctTagsList(ParentScenarioJctIndex) = Jct.Number
            mvarScenarioJctDataList(ParentScenarioJctIndex) = ScenString
        Else
            If Not String.IsNullOrEmpty(ScenString) Then
                mvarScenarioJctTagsList.Add(Jct.Number)
                mvarScenarioJctDataList.Add(ScenString)
            End If
        End If

        ' Drops the local reference only; the junction object stays in JctObj.
        Jct = Nothing

        Exit Sub

UpdateScenarioJct_Error:
        WrtieAFTErrorToLogIfActive("An unexpected error has ocurred in a procedure named 'UpdateScenarioJct'. " &
                                                              Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, ARROWCAPTION)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Writes the file data about Optimization Control Settings
    ''' </summary>
    Friend Sub WriteScenarioOptControl(ByRef StreamWriter As StreamWriter, ByRef ScenarioNum As Integer)

        Dim SectionTitle As String
        Dim Key As String

        If EXE_Mode Then On Error GoTo WriteScenarioOptControl_Error

        ' When there are no optimization control lines, nothing is written, not even the blank
        ' line or the title.
        If NumOptCtrlLines = 0 Then Exit Sub

        ' Scenario 1 gets the plain title; any other number embeds the number and name, so
        ' ScenarioNum 3 with Name Alt gives "[SIZING CONTROL -- SCENARIO #3 -- Alt]".
        If ScenarioNum = 1 Then
            SectionTitle = "[SIZING CONTROL]"
        Else
            SectionTitle = "[SIZING CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If

        With StreamWriter
            .WriteLine()
            .WriteLine(SectionTitle)
            ' Each entry is written as "Key = Value", in the dictionary's enumeration order.
            For Each Key In mvarOptCtrlData.Keys
                .WriteLine(Key & " = " & mvarOptCtrlData(Key))
            Next Key
        End With

        Exit Sub

WriteScenarioOptControl_Error:
        WrtieAFTErrorToLogIfActive("An unexpected error has ocurred in a procedure named 'WriteScenarioOptControl'. " &
                                                              Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, ARROWCAPTION)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Writes the scenario file data about archive sets
    ''' </summary>
    Friend Sub WriteScenarioArchiveCostJctData(ByRef StreamWriter As StreamWriter)

        Dim iRow As Integer
        Dim ArcSetIndex As Integer

        If EXE_Mode Then On Error GoTo WriteArchiveCostJctData_Error

        ' The header line carries only the junction count; the number of archive sets is not
        ' written.
        StreamWriter.WriteLine("NumberOfArchiveCostJcts= " & ToSTR(mvarNumArchiveCostJcts))
        ' Rows are grouped by archive set: mvarCostJctArchiveData is indexed (row, set) and the
        ' set loop is outermost. So 2 junctions and 3 sets give the header plus 6 lines, with set
        ' 1's two rows first.
        For ArcSetIndex = 1 To mvarNumArchiveSets
            For iRow = 1 To mvarNumArchiveCostJcts
                StreamWriter.WriteLine(mvarCostJctArchiveData(iRow, ArcSetIndex))
            Next iRow
        Next ArcSetIndex

        Exit Sub

WriteArchiveCostJctData_Error:
        WrtieAFTErrorToLogIfActive("An unexpected error has ocurred in a procedure named 'WriteScenarioArchiveCostJctData'. " &
                                                              Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, ARROWCAPTION)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Swaps out up/down junction names for all entries that reference a junction
    ''' </summary>
    Friend Sub ChangeJctDeltaTags(ByRef OldTagValue As Integer, ByRef NewTagValue As Integer)

        Dim Row As Integer

        If EXE_Mode Then On Error GoTo ChangeJctDeltaTags_Error

        For Row = 1 To NumScenarioJctDeltas
            ' Tags are matched by absolute value and the stored sign is kept. For example, UpJct
            ' -5 with OldTagValue 5 and NewTagValue 8 becomes -8.
            If System.Math.Abs(ScenarioJctDeltas(Row).UpJct) = OldTagValue Then
                ScenarioJctDeltas(Row).UpJct = NewTagValue * System.Math.Sign(ScenarioJctDeltas(Row).UpJct)
            ElseIf System.Math.Abs(ScenarioJctDeltas(Row).DownJct) = OldTagValue Then
                ScenarioJctDeltas(Row).DownJct = NewTagValue * System.Math.Sign(ScenarioJctDeltas(Row).DownJct)
            End If
        Next Row

        Exit Sub

ChangeJctDeltaTags_Error:
        WrtieAFTErrorToLogIfActive("An unexpected error has ocurred in a procedure named 'ChangeJctDeltaTags'. " &
                                                              Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, ARROWCAPTION)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Adds scenario access and cost calculation settings
    ''' </summary>
    Friend Sub AddSizingForMercuryImport()
        Dim Key As String
        Dim DictKey As String = ""
        ' Keys are compared through ToUpperAFT, so an existing entry is found whatever its casing,
        ' and its own key text is kept for later use.
        For Each Key In mvarSettingsData.Keys
            If ToUpperAFT(Key) = "SIZINGACCESS" Then
                DictKey = Key
                Exit For
            End If
        Next Key
        ' SizingAccess is added only when absent; an existing value is left as it is.
        If DictKey = "" Then
            mvarSettingsData.Add("SizingAccess", ToSTR(3))
        End If

        DictKey = ""
        For Each Key In mvarSettingsData.Keys
            If ToUpperAFT(Key) = "COSTCALCMODE" Then
                DictKey = Key
                Exit For
            End If
        Next Key
        ' CostCalcMode ends up as 2 either way; updating through the found key avoids adding a
        ' second entry that differs only in case.
        If DictKey = "" Then
            mvarSettingsData.Add("CostCalcMode", ToSTR(2))
        Else
            mvarSettingsData.Item(DictKey) = "2"
        End If
    End Sub


    ''' <summary>
    ''' When coming in from a non-student file, changes all unavailable juntion types to available ones
    ''' </summary>
    Friend Sub ChangeToStudentJunctionsTypes()

        Dim NewJunctionNum, JctNum, NewJctIndex As Integer
        Dim ErrorMessage As Integer

        ' The For bound is evaluated once, so junctions created inside the loop, which are
        ' appended past the original MaxJctIndex, are not revisited.
        For JctNum = 1 To MaxJctIndex
            If Not Version.IsJctTypeValidForApp(JctObj(JctNum).JctType) Then
                ' Each replacement gets a free junction number and the next slot after the current
                ' MaxJctIndex.
                NewJunctionNum = FindAvailJctNum()
                MaxJctIndex = MaxJctIndex + 1
                NewJctIndex = MaxJctIndex
                ' The new object is created, numbered, and given an icon and label on the
                ' workspace diagram before MorphJunction moves the old junction onto it.
                ComponentData.CreateJctObject("", NewJctIndex, 1, False, ErrorMessage)
                JctObj(NewJctIndex).Number = NewJunctionNum
                LoadAndSetupJctIcon(NewJctIndex, FORMWorkspace.DiagramWS, True)
                SetupObjectLabel(JctObj(NewJctIndex).GoJunction)
                JctObj(NewJctIndex).GoJunction.AFTLabel.Text = JctObj(NewJctIndex).LabelText
                JctObj(NewJctIndex).GoJunction.AFTAlignLabel(AFTDiagramAlign.TopCenter)
                JctObj(NewJctIndex).UpdateJctLabel(True)
                FORMWorkspace.MorphJunction(JctObj(JctNum), JctObj(NewJctIndex), True)
                NewJctIndex = MaxJctIndex
            End If
        Next JctNum

    End Sub

    ''' <summary>
    ''' Removes a scenario group name from the workspace
    ''' </summary>
    ''' <param name="DeletedGroupName">the name of the group being deleted</param>
    ''' <param name="DeletedGroupType">the type of the group being deleted</param>
    ''' <param name="DeleteScenarioChangeLines">flag to delete the scenario chaneg information and its saved branch.node info</param>
    Friend Sub DeleteScenarioGroup(ByVal DeletedGroupName As String, ByVal DeletedGroupType As Group_Cls.grouptypeEnum, ByVal DeleteScenarioChangeLines As Boolean)
        Dim SaveRow As Integer = 0


        ' GetScenarioGroupIndex returns 0 when no group has this name and type, and nothing is
        ' removed from the array in that case.
        SaveRow = GetScenarioGroupIndex(DeletedGroupName, DeletedGroupType)
        If SaveRow > 0 Then
            With Me
                ' Later entries shift down one place and the array shrinks. For example, deleting
                ' index 2 of 4 moves entries 3 and 4 to 2 and 3 and leaves NumScenarioGroups at 3.
                For N As Integer = SaveRow + 1 To NumScenarioGroups
                    .mvarScenarioGroup(N - 1) = .mvarScenarioGroup(N)
                Next N
                .NumScenarioGroups -= 1
                ReDim Preserve .mvarScenarioGroup(.NumScenarioGroups)
            End With
        End If

        If DeleteScenarioChangeLines Then
            SaveRow = -1
            ' The change-line lists are 0-based. The loop has no early exit, so the last line
            ' whose group name matches is chosen, and the group type is not compared.
            For N As Integer = 0 To NumScenarioGroupDataLines - 1
                If mvarScenarioGroupDataGroupName(N) = DeletedGroupName Then SaveRow = N
            Next N
            If SaveRow > -1 Then
                ' All five lists are indexed together, so each one loses the same position to stay
                ' aligned.
                mvarScenarioGroupDataLineTitle.RemoveAt(SaveRow)
                mvarScenarioGroupDataLine.RemoveAt(SaveRow)
                mvarScenarioGroupDataOperation.RemoveAt(SaveRow)
                mvarScenarioGroupDataGroupName.RemoveAt(SaveRow)
                mvarScenarioGroupDataGroupType.RemoveAt(SaveRow)
            End If
        End If
        ' Set even when nothing was found to delete.
        ScenarioGroupDataIsDirty = True


    End Sub

    ''' <summary>
    ''' Clears all of the saved group info for this scenario
    ''' </summary>
    Friend Sub ClearAllScenarioGroups()

        ' Only an actual change marks the data dirty. The ReDim leaves a single element at index
        ' 0, which the 1-based loops in this class never read.
        If NumScenarioGroups <> 0 Then
            NumScenarioGroups = 0
            ScenarioGroupDataIsDirty = True
            ReDim mvarScenarioGroup(NumScenarioGroups)
        End If

    End Sub

    ''' <summary>
    ''' Adds a completely new group to this scenario adn all the scenarios coming after this one (if access is pushed to all children)
    ''' </summary>
    ''' <param name="GroupDataLine">self generating data line to add to the scenario data group</param>
    ''' <param name="GroupName">name of the group</param>
    ''' <param name="GroupType">type of the group</param>
    ''' <param name="PushGroupAccessToChildren">flag to set group to pass through to all child scenarios</param>
    Friend Function CreateNewGroupStartAtThisSceanrio(ByVal GroupDataLine As String, ByVal GroupName As String, ByVal GroupType As Group_Cls.grouptypeEnum, ByVal PushGroupAccessToChildren As Boolean) As Boolean

        Dim GroupID, thisscenario, childscenario As Integer

        ' General groups are refused when they are not allowed as scenario groups; the function
        ' then returns without touching this scenario or the registry.
        If GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral And Not GlobalDeclarations.AllowGeneralScenarioGroups Then
            Exit Function
        End If

        ' The group is added to this scenario first and then registered in the shared
        ' GroupMasterRegistry.
        AddScenarioGroup(GroupDataLine)

        ComponentData.GroupMasterRegistry.AddGroup(GroupName, GroupType)
        GroupID = ComponentData.GroupMasterRegistry.GetGroupNameIndex(GroupName, GroupType)
        ' The registry entry is reset to belong to this scenario alone, dropping any earlier
        ' scenario membership for this name and type.
        If GroupID > 0 Then
            thisscenario = ComponentData.ScenarioMgr.GetScenarioIndex(FullPath)
            ComponentData.GroupMasterRegistry.Group(GroupID).IsUsedInAllScenarios = False
            ComponentData.GroupMasterRegistry.Group(GroupID).ClearAllScenarios()
            ComponentData.GroupMasterRegistry.Group(GroupID).AddScenario(thisscenario)
        End If

        If PushGroupAccessToChildren Then
            With ComponentData.ScenarioMgr
                ' Every scenario is tested. Each connected descendant, as judged by
                ' IsScenarioADescendantOf, gets its own copy of the group and is added to the
                ' registry entry; disconnected descendants are skipped.
                For childscenario = 1 To ComponentData.ScenarioMgr.NumScenarios
                    If .IsScenarioADescendantOf(.Scenario(childscenario).FullPath, FullPath) And
                      Not .Scenario(childscenario).DisconnectedFlag Then
                        .Scenario(childscenario).AddScenarioGroup(GroupDataLine)
                        ComponentData.GroupMasterRegistry.Group(GroupID).AddScenario(childscenario)
                    End If
                Next childscenario
            End With
        End If

        Exit Function

    End Function

    ''' <summary>
    ''' Deletes an existing group to this scenario and all the scenarios coming after this one (if access is pushed to all children)
    ''' </summary>
    ''' <param name="GroupName">name of the group</param>
    ''' <param name="GroupType">type of the group</param>
    ''' <param name="RemoveFromChildren">flag to set group to pass through to all child scenarios</param>
    ''' <param name="DeleteScenarioChangeLines">flag to delete the information in the scenario change lines in a custom scenario.dat file</param>
    Friend Function DeleteGroupStartAtThisSceanrio(ByVal GroupName As String, ByVal GroupType As Group_Cls.grouptypeEnum, ByVal RemoveFromChildren As Boolean, ByVal DeleteScenarioChangeLines As Boolean) As Boolean

        Dim thisscenario, childscenario As Integer
        Dim GroupID As Integer

        ' The group is removed locally before this scenario's registry membership is updated.
        DeleteScenarioGroup(GroupName, GroupType, DeleteScenarioChangeLines)

        GroupID = ComponentData.GroupMasterRegistry.GetGroupNameIndex(GroupName, GroupType)
        If GroupID > 0 Then
            thisscenario = ComponentData.ScenarioMgr.GetScenarioIndex(FullPath)
            ComponentData.GroupMasterRegistry.Group(GroupID).RemoveScenario(thisscenario)
        End If

        ' Connected descendants lose the group too, with the same DeleteScenarioChangeLines
        ' choice.
        If RemoveFromChildren Then
            With ComponentData.ScenarioMgr
                For childscenario = 1 To ComponentData.ScenarioMgr.NumScenarios
                    If .IsScenarioADescendantOf(.Scenario(childscenario).FullPath, FullPath) And
                      Not .Scenario(childscenario).DisconnectedFlag Then
                        .Scenario(childscenario).DeleteScenarioGroup(GroupName, GroupType, DeleteScenarioChangeLines)
                        ComponentData.GroupMasterRegistry.Group(GroupID).RemoveScenario(childscenario)
                    End If
                Next childscenario
            End With
        End If

        ' The registry entry itself is deleted only once no scenario uses it and it is not marked
        ' as used in all scenarios.
        If ComponentData.GroupMasterRegistry.Group(GroupID).NumScenarios = 0 And Not ComponentData.GroupMasterRegistry.Group(GroupID).IsUsedInAllScenarios Then
            ComponentData.GroupMasterRegistry.DeleteGroup(GroupName, GroupType)
        End If

        Exit Function

    End Function
    ''' <summary>
    ''' Renames an exisitng group in the scenario and all the child scenarios (if access is pushed to child scenarios)
    ''' </summary>
    ''' <param name="OldGroupName">original name of the group</param>
    ''' <param name="NewGroupName">new name of the group</param>
    ''' <param name="GroupType">type of the group</param>
    ''' <param name="MasterRegistryAction">flag (0-3) when group name changes affect the name in the master registry list</param>
    Friend Function RenameScenarioGroup(ByVal OldGroupName As String, ByVal NewGroupName As String, ByVal GroupType As Group_Cls.grouptypeEnum, ByVal MasterRegistryAction As Integer) As Boolean

        Dim ScenGroupIndex, MasterRegIndex, MasterOldGroupIndex, MasterNewGroupIndex, thisscenario, childscenario As Integer
        Dim GroupArrayIndex As Integer

        ScenGroupIndex = 0
        ' A scenario without the old name returns False at once. This also ends repeated visits: a
        ' descendant is reached both from this loop and from its own ancestors' recursive calls,
        ' and after the first rename the old name no longer matches.
        ScenGroupIndex = GetScenarioGroupIndex(OldGroupName, GroupType)
        If ScenGroupIndex > 0 Then
            mvarScenarioGroup(ScenGroupIndex).GroupName = NewGroupName
        Else
            RenameScenarioGroup = False
            Exit Function
        End If

        ' GroupArrayIndex keeps the group's array position, while ScenGroupIndex is reused for the
        ' 0-based change-line search.
        GroupArrayIndex = ScenGroupIndex
        ScenGroupIndex = -1
        ' Unlike DeleteScenarioGroup, this search stops at the first change line with the old
        ' name.
        For MasterRegIndex = 0 To NumScenarioGroupDataLines - 1
            If mvarScenarioGroupDataGroupName(MasterRegIndex) = OldGroupName Then
                ScenGroupIndex = MasterRegIndex
                Exit For
            End If
        Next MasterRegIndex
        If ScenGroupIndex > -1 Then
            mvarScenarioGroupDataGroupName(ScenGroupIndex) = NewGroupName
            ' Action 3 rebuilds the whole change line from NEW, the name, the type and the group's
            ' current BuildData, joined with commas.
            If MasterRegistryAction = 3 Then
                mvarScenarioGroupDataLine(ScenGroupIndex) = "NEW"
                mvarScenarioGroupDataLine(ScenGroupIndex) += "," & mvarScenarioGroupDataGroupName(ScenGroupIndex)
                mvarScenarioGroupDataLine(ScenGroupIndex) += "," & mvarScenarioGroupDataGroupType(ScenGroupIndex)
                mvarScenarioGroupDataLine(ScenGroupIndex) += "," & mvarScenarioGroup(GroupArrayIndex).BuildData()
            Else
                ' Otherwise the existing line is split on commas and the fields at zero-based
                ' positions 1 and 3 take the new name, so fields a,b,c,d,e become a,New,c,New,e.
                Dim TempArray = mvarScenarioGroupDataLine(ScenGroupIndex).Split(","c)
                TempArray(1) = NewGroupName
                TempArray(3) = NewGroupName
                mvarScenarioGroupDataLine(ScenGroupIndex) = String.Join(",", TempArray)
            End If
        End If

        ' Action 3 registers the new name with an empty scenario list and then continues as action
        ' 2, so the membership moves below and in descendants still happen.
        If MasterRegistryAction = 3 Then
            ComponentData.GroupMasterRegistry.AddGroup(NewGroupName, GroupType, True)
            MasterNewGroupIndex = ComponentData.GroupMasterRegistry.GetGroupNameIndex(NewGroupName, GroupType)
            ComponentData.GroupMasterRegistry.Group(MasterNewGroupIndex).ClearAllScenarios
            MasterRegistryAction = 2
        End If

        Select Case MasterRegistryAction
            Case 0
                '0 - don't change master list, but still pass down, either changed or unchanged
            Case 1
                '1 - this scenario changed the name of a saved group - update it in the master list and don't pass down
                MasterOldGroupIndex = ComponentData.GroupMasterRegistry.GetGroupNameIndex(OldGroupName, GroupType)
                ' Renames the registry entry once and then passes 0 down, so descendants rename
                ' only their own data.
                If MasterOldGroupIndex > 0 Then ComponentData.GroupMasterRegistry.Group(MasterOldGroupIndex).GroupName = NewGroupName
                MasterRegistryAction = 0
            Case 2
                '2 - this scenario captured a new, unsaved group -  add it to the master list, add to registry, and pass down
                thisscenario = ComponentData.ScenarioMgr.GetScenarioIndex(FullPath)
                ' Moves this scenario's membership from the old registry entry to the new one. The
                ' action stays 2, so each descendant moves its own membership the same way.
                MasterOldGroupIndex = ComponentData.GroupMasterRegistry.GetGroupNameIndex(OldGroupName, GroupType)
                MasterNewGroupIndex = ComponentData.GroupMasterRegistry.GetGroupNameIndex(NewGroupName, GroupType)
                If MasterOldGroupIndex > 0 Then ComponentData.GroupMasterRegistry.Group(MasterOldGroupIndex).RemoveScenario(thisscenario)
                If MasterNewGroupIndex > 0 Then ComponentData.GroupMasterRegistry.Group(MasterNewGroupIndex).AddScenario(thisscenario)
            Case 3
                '3 - this scenario captured data (like change line comparison) on a saved group - it was handled already so don't pass down
        End Select

        With ComponentData.ScenarioMgr
            For childscenario = 1 To ComponentData.ScenarioMgr.NumScenarios
                ' Unlike create and delete, renaming is also passed to disconnected descendants.
                If .IsScenarioADescendantOf(.Scenario(childscenario).FullPath, FullPath) Then
                    .Scenario(childscenario).RenameScenarioGroup(OldGroupName, NewGroupName, GroupType, MasterRegistryAction)
                End If
            Next childscenario
        End With
        ' Marks this scenario for the group string rebuild at the end of
        ' UpdateCurrentScenarioGroups.
        ScenarioGroupDataIsDirty = True
        Return True

    End Function

    ''' <summary>
    ''' Adds or changes one of the available scenario groups into the workspace
    ''' </summary>
    Friend Overloads Sub AddScenarioGroup(ByRef NewGroup As Group_Cls)

        ScenarioGroupDataIsDirty = True
        ' Grows the 1-based array by one slot and stores a new Group_Cls filled by parsing the
        ' source's BuildData, not the passed object itself.
        NumScenarioGroups = NumScenarioGroups + 1
        ReDim Preserve mvarScenarioGroup(NumScenarioGroups)
        mvarScenarioGroup(NumScenarioGroups) = New Group_Cls
        mvarScenarioGroup(NumScenarioGroups).ParseData(NewGroup.BuildData)

    End Sub
    ''' <summary>
    ''' Adds or changes one of the available scenario groups into the workspace
    ''' </summary>
    Friend Overloads Sub AddScenarioGroup(ByVal GroupDataLine As String)

        ScenarioGroupDataIsDirty = True
        ' Same growth as the Group_Cls overload, but the given data line is parsed directly.
        NumScenarioGroups = NumScenarioGroups + 1
        ReDim Preserve mvarScenarioGroup(NumScenarioGroups)
        mvarScenarioGroup(NumScenarioGroups) = New Group_Cls
        mvarScenarioGroup(NumScenarioGroups).ParseData(GroupDataLine)

    End Sub
    ''' <summary>
    ''' Makes any revisions to the scenario group information
    ''' </summary>
    Friend Sub AdjustScenarioGroups()

        Dim GroupDataLine, GroupName, ChangeLineChunk As String
        Dim ScenGroupIndex, ScenGroupLineIndex As Integer
        Dim Pos1Comma, Pos2Comma As Integer

        For ScenGroupLineIndex = 0 To NumScenarioGroupDataLines - 1
            ' The group name is the text between the first and second commas of each change line.
            Pos1Comma = FindNthCharacterOccurrence(mvarScenarioGroupDataLine(ScenGroupLineIndex), ",", 1)
            Pos2Comma = FindNthCharacterOccurrence(mvarScenarioGroupDataLine(ScenGroupLineIndex), ",", 2)
            GroupName = mvarScenarioGroupDataLine(ScenGroupLineIndex).Substring(Pos1Comma + 1, Pos2Comma - Pos1Comma - 1)
            ' The operation comes from the parallel mvarScenarioGroupDataOperation list, not from
            ' the line text.
            Select Case mvarScenarioGroupDataOperation(ScenGroupLineIndex)
                ' NEW and DISCONNECT recreate the group from the part of the line cut at the third
                ' comma, on this scenario only, with no push to children.
                Case "NEW", "DISCONNECT"
                    Pos1Comma = FindNthCharacterOccurrence(mvarScenarioGroupDataLine(ScenGroupLineIndex), ",", 3)
                    GroupDataLine = RightX(mvarScenarioGroupDataLine(ScenGroupLineIndex), 1 + Pos1Comma)
                    CreateNewGroupStartAtThisSceanrio(GroupDataLine, GroupName, mvarScenarioGroupDataGroupType(ScenGroupLineIndex), False)
                ' DELETED removes the group here and from connected descendants but keeps the
                ' change lines.
                Case "DELETED"
                    DeleteGroupStartAtThisSceanrio(GroupName, mvarScenarioGroupDataGroupType(ScenGroupLineIndex), True, False)
                ' CHANGED applies the line's tail to the first local group matching both name and
                ' type; without such a match the line has no effect.
                Case "CHANGED"
                    For ScenGroupIndex = 1 To NumScenarioGroups
                        If mvarScenarioGroup(ScenGroupIndex).GroupName = GroupName Then
                            If mvarScenarioGroup(ScenGroupIndex).GroupType = mvarScenarioGroupDataGroupType(ScenGroupLineIndex) Then
                                Pos1Comma = FindNthCharacterOccurrence(mvarScenarioGroupDataLine(ScenGroupLineIndex), ",", 3)
                                ChangeLineChunk = RightX(mvarScenarioGroupDataLine(ScenGroupLineIndex), 1 + Pos1Comma)
                                mvarScenarioGroup(ScenGroupIndex).UpdateGroupItemsWithChanges(ChangeLineChunk)
                                Exit For
                            End If
                        End If
                    Next ScenGroupIndex
            End Select
        Next ScenGroupLineIndex

    End Sub

    ''' <summary>
    ''' Finds whether a group with the input name and type is available to this scenario
    ''' </summary>
    ''' <param name="GroupName">name of the group</param>
    ''' <param name="GroupType">type of the group</param>
    Friend Function GetScenarioGroupIndex(ByVal GroupName As String, ByVal GroupType As Group_Cls.grouptypeEnum) As Integer

        Dim ScenGroupIndex As Integer

        ' Returns 0 when nothing matches; otherwise the 1-based index of the first group with
        ' exactly this name and type.
        GetScenarioGroupIndex = 0
        For ScenGroupIndex = 1 To NumScenarioGroups
            If mvarScenarioGroup(ScenGroupIndex).GroupName = GroupName Then
                If mvarScenarioGroup(ScenGroupIndex).GroupType = GroupType Then
                    GetScenarioGroupIndex = ScenGroupIndex
                    Exit For
                End If
            End If
        Next ScenGroupIndex

    End Function

    ''' <summary>
    ''' Updates the data for the available scenario groups
    ''' </summary>
    ''' <param name="ForceFullBuild">fully rebuild flag</param>
    ''' <remarks>Does compare with immediate ancestor, but not more remote ancestors</remarks>
    Friend Sub UpdateCurrentScenarioGroups(Optional ByRef ForceFullBuild As Boolean = False)

        ' This scenario's group list is rebuilt from the workspace groups on every call, and each
        ' copied group also gets this scenario recorded in its matching registry entry.
        ClearAllScenarioGroups()

        Dim WkspGroupIndex, GroupNameIndex As Integer
        Dim ScenIndex, ScenGroupIndex As Integer
        Dim ScenAddedExtraGroup As Boolean
        Dim ExtraGroupType As String

        For WkspGroupIndex = 1 To ComponentData.WkspGroups.NumGroups
            AddScenarioGroup(ComponentData.WkspGroups(WkspGroupIndex))
            GroupNameIndex = ComponentData.GroupMasterRegistry.GetGroupNameIndex(ComponentData.WkspGroups(WkspGroupIndex).GroupName,
                                                                             ComponentData.WkspGroups(WkspGroupIndex).GroupType)
            If GroupNameIndex > 0 Then ComponentData.GroupMasterRegistry.Group(GroupNameIndex).AddScenario(ComponentData.ScenarioMgr.GetScenarioIndex(FullPath))
        Next WkspGroupIndex

        ' When general scenario groups are not allowed, general groups are kept identical across
        ' scenarios: each other scenario's copy is cleared and reparsed from the workspace group,
        ' or added if missing.
        If Not AllowGeneralScenarioGroups Then
            ScenAddedExtraGroup = False
            For WkspGroupIndex = 1 To ComponentData.WkspGroups.NumGroups
                If ComponentData.WkspGroups(WkspGroupIndex).GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral Then
                    For ScenIndex = 1 To ComponentData.ScenarioMgr.NumScenarios
                        If Not ScenIndex = ComponentData.ScenarioMgr.CurrentNumber Then
                            ScenGroupIndex = ComponentData.ScenarioMgr.Scenario(ScenIndex).GetScenarioGroupIndex(ComponentData.WkspGroups(WkspGroupIndex).GroupName, Group_Cls.grouptypeEnum.grouptypeGeneral)
                            If ScenGroupIndex > 0 Then
                                ComponentData.ScenarioMgr.Scenario(ScenIndex).ScenarioGroup(ScenGroupIndex).ClearAllObjs(False)
                                ComponentData.ScenarioMgr.Scenario(ScenIndex).ScenarioGroup(ScenGroupIndex).ParseData(ComponentData.WkspGroups(WkspGroupIndex).BuildData())
                            Else
                                ComponentData.ScenarioMgr.Scenario(ScenIndex).AddScenarioGroup(ComponentData.WkspGroups(WkspGroupIndex))
                                ScenAddedExtraGroup = True
                            End If
                        End If
                    Next ScenIndex
                End If
            Next WkspGroupIndex
            For ScenIndex = 1 To ComponentData.ScenarioMgr.NumScenarios
                If Not ScenIndex = ComponentData.ScenarioMgr.CurrentNumber Then
                    ' Walks backwards so that a deletion does not shift groups not yet visited.
                    For ScenGroupIndex = ComponentData.ScenarioMgr.Scenario(ScenIndex).NumScenarioGroups To 1 Step -1
                        ' ExtraGroupType holds the group name. Any group of another scenario whose
                        ' name has no general-type match here is passed to DeleteScenarioGroup as
                        ' a general group, with its change lines removed too.
                        ExtraGroupType = ComponentData.ScenarioMgr.Scenario(ScenIndex).ScenarioGroup(ScenGroupIndex).GroupName
                        WkspGroupIndex = GetScenarioGroupIndex(ExtraGroupType, Group_Cls.grouptypeEnum.grouptypeGeneral)
                        If WkspGroupIndex = 0 Then
                            ComponentData.ScenarioMgr.Scenario(ScenIndex).DeleteScenarioGroup(ExtraGroupType, Group_Cls.grouptypeEnum.grouptypeGeneral, True)
                        End If
                    Next ScenGroupIndex
                End If
            Next ScenIndex
            If ScenAddedExtraGroup Then
            End If
        End If

        ' String building for this scenario runs after the membership changes above.
        CompareAndBuildScenarioGroupStrings()
        SetGroupApplyForFluidGroups()

        'finally, if the master scenario group info has changed, push to all members of this scenario.  Never compare for children
        For N As Integer = 1 To ComponentData.ScenarioMgr.NumScenarios
            ' Any scenario touched above, including those changed through AddScenarioGroup or
            ' DeleteScenarioGroup, has its group strings rebuilt here.
            If ComponentData.ScenarioMgr.Scenario(N).ScenarioGroupDataIsDirty Then
                ComponentData.ScenarioMgr.Scenario(N).CompareAndBuildScenarioGroupStrings()
            End If
        Next N

    End Sub

End Class
