' Maintains the per-layer display text records and draws the resulting labels, title and legends
' on the workspace diagram. DisplayTextSpecByLayer, keyed by layer ID, holds each layer's applied
' pipe and junction tags and its pipe and junction parameter combinations. Helpers add or remove
' tags, create the "[Object Names]" layer on demand, and load one layer's record into the shared
' Current working collections. ApplyCurrentLayersToWorkspace is the top-level pass: it applies
' object layers, then a comparison, design alert or text layer, then any color map, and finally
' loads the color map and animation legends. Applying text generates label strings, refreshes the
' title and units legend, sets per-layer symbol flags, and then rebuilds every pipe and junction
' label before invalidating the diagram once.
Partial Module Workspace_Layers_Module

    '=============================================================================================================

    Private Sub UpdateParameterUnitsUnitSysDefaults(ByVal Param As ParameterCombination)

        ' Picks the default unit for Param's unit family under the current unit system by walking
        ' the family's unit types from index 1. SI, English or non-common types are skipped when
        ' the matching Skip flag is set. The first remaining type whose name equals the family
        ' default is written to Param.Units. If none matches, for instance because the default was
        ' filtered out by a Skip flag, Param.Units is left as it was.
        Dim UnitFamilyNumber As Integer = GetUnitFamilyIndexFromUnitName(Param.Units)
        Dim UnitTypeCount As Integer = UnitFamily(UnitFamilyNumber).NumUnits
        For UnitTypeIndex As Integer = 1 To UnitTypeCount
            If UnitFamily(UnitFamilyNumber).UnitType(UnitTypeIndex).UnitSystem = unitsystemEnum.unitsystemSI And SkipSIUnits Then Continue For
            If UnitFamily(UnitFamilyNumber).UnitType(UnitTypeIndex).UnitSystem = unitsystemEnum.unitsystemEnglish And SkipImpUnits Then Continue For
            If UnitFamily(UnitFamilyNumber).UnitType(UnitTypeIndex).CommonLevel <> unitcommonlevelEnum.unitcommonlevelCommon And SkipUncommonUnits Then Continue For

            ' The default is looked up by unit system. A UnitSystem of 0 with SIDefault set forces
            ' SI. Any other case parses the integer UnitSystem as a unitsystemEnum value, so a
            ' UnitSystem of 1 selects whichever enum member has value 1.
            If UnitFamily(UnitFamilyNumber).UnitType(UnitTypeIndex).Name = UnitFamily(UnitFamilyNumber).DefaultUnits(If(ParameterData.UnitSystem = 0 AndAlso ParameterData.SIDefault, unitsystemEnum.unitsystemSI, [Enum].Parse(GetType(unitsystemEnum), CStr(ParameterData.UnitSystem)))) Then
                Param.Units = UnitFamily(UnitFamilyNumber).UnitType(UnitTypeIndex).Name
                Exit For
            End If
        Next

    End Sub

    Friend Sub LayerAddObjectToDisplayTextRecord(ByVal ObjType As objtypesEnum, ByVal ObjTag As Integer, ByVal LayerID As Integer)
        ' Layers without a display text entry are ignored, so the call does nothing for them.
        If DisplayTextSpecByLayer.ContainsKey(LayerID) = False Then Exit Sub

        ' Pipes go to the pipe tag set with a True flag, and every other object type is recorded
        ' as a junction with False. A tag that is already present is skipped, so repeated calls
        ' leave one entry per tag.
        If ObjType = objtypesEnum.objtypePipe Then
            If DisplayTextSpecByLayer(LayerID).AppliedPipeTags.ContainsKey(ObjTag) = False Then DisplayTextSpecByLayer(LayerID).AppliedPipeTags.Add(ObjTag, New ObjectDisplayText(True, ObjTag))
        Else
            If DisplayTextSpecByLayer(LayerID).AppliedJctTags.ContainsKey(ObjTag) = False Then DisplayTextSpecByLayer(LayerID).AppliedJctTags.Add(ObjTag, New ObjectDisplayText(False, ObjTag))
        End If
    End Sub

    Friend Sub LayerRemoveObjectFromDisplayTextRecord(ByVal ObjType As objtypesEnum, ByVal ObjTag As Integer, ByVal LayerID As Integer)
        If DisplayTextSpecByLayer.ContainsKey(LayerID) = False Then Exit Sub

        ' Mirrors LayerAddObjectToDisplayTextRecord with the same pipe/junction split; removing a
        ' tag that is not present does nothing.
        If ObjType = objtypesEnum.objtypePipe Then
            If DisplayTextSpecByLayer(LayerID).AppliedPipeTags.ContainsKey(ObjTag) Then DisplayTextSpecByLayer(LayerID).AppliedPipeTags.Remove(ObjTag)
        Else
            If DisplayTextSpecByLayer(LayerID).AppliedJctTags.ContainsKey(ObjTag) Then DisplayTextSpecByLayer(LayerID).AppliedJctTags.Remove(ObjTag)
        End If
    End Sub

    ''' <summary>
    ''' Ensures the "[Object Names]" layer exists. For a positive tag and type, it then puts the
    ''' object on that layer and makes sure the layer carries the special parameter (group special,
    ''' ID 1, units "None") for that object type. With objTag 0 the method only creates the layer if
    ''' it is missing.
    ''' </summary>
    Friend Sub LayerAddObjectToNameLayer(ByVal ObjType As objtypesEnum, ByVal objTag As Integer)
        Dim NewParam As ParameterCombination
        Dim ObjNameLayerID As Integer

        ' The layer is found by its exact name through a DataTable Select filter, both here and
        ' below, rather than by a stored ID.
        If WorkspaceLayersDS.Layer.Select("LayerName = '[Object Names]'").Count = 0 Then
            Dim TempLayerRow As Workspace_Layers_DS.LayerRow = LayerInsert("[Object Names]", LayerCategoryEnum.Standard, False, False, False, False, False, False)
            ' The display text entry for the new ID is indexed directly, so LayerInsert must
            ' already have registered it in DisplayTextSpecByLayer. Sort 0 places the layer first
            ' in the "layersort asc" ordering used elsewhere in this module. The applied tag sets
            ' are emptied so the layer starts with no objects and gains them only through the code
            ' below.
            TempLayerRow.LayerSort = 0
            DisplayTextSpecByLayer(TempLayerRow.LayerID).AppliedObjectsSameAsLayerObjects = False
            DisplayTextSpecByLayer(TempLayerRow.LayerID).AppliedJctTags.Clear()
            DisplayTextSpecByLayer(TempLayerRow.LayerID).AppliedPipeTags.Clear()
            ' The Current selected parameter lists start empty before NewParam is added to them
            ' below and LayerUpdateSelectedTextParameters runs for this layer.
            CurrentPipeSelectedParameters.Clear()
            CurrentJctSelectedParameters.Clear()
            ' Committing here marks the new layer row as unchanged in the dataset before the tree
            ' node is built from it.
            WorkspaceLayersDS.Layer.AcceptChanges()
            WorkspaceLayersDS.AcceptChanges()

            Dim TreeListParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = FORMMDI.WorkspaceLayers.AddLayerNode(TempLayerRow.LayerID, TempLayerRow.LayerSort, CType(TempLayerRow.LayerCategory, LayerCategoryEnum), TempLayerRow.LayerName, TempLayerRow.LayerVisible, TempLayerRow.LayerEditable, Nothing)
            TreeListParentNode.Tag = TempLayerRow


            ' Every saved snapshot in the layer-set tree gets an entry for the new layer ID with
            ' both states False. The list item at the snapshot's index is then replaced, so
            ' LayerSnapshotList stays in step with the tree.
            For Each MyTlnParam As DevExpress.XtraTreeList.Nodes.TreeListNode In FORMMDI.WorkspaceLayers.TreeList_LayerSet.Nodes
                Dim currentSnap As LayerSnapshot = MyTlnParam.GetValue(FORMMDI.WorkspaceLayers.TreeList_LayerSet.Columns.ColumnByName("cl_LayerSnapshotObj"))
                Dim snapshotindex As Integer = LayerSnapshotList.IndexOf(currentSnap)

                currentSnap.LayerStatesDict.Add(TempLayerRow.LayerID, Tuple.Create(False, False))
                TreeListParentNode.SetValue(FORMMDI.WorkspaceLayers.TreeList_LayerSet.Columns.ColumnByName("cl_LayerSnapshotObj"), currentSnap)
                LayerSnapshotList(snapshotindex) = currentSnap
            Next
        End If

        ' If several rows carried the name, the last one returned would set ObjNameLayerID.
        For Each tempRow As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Select("LayerName = '[Object Names]'")
            ObjNameLayerID = tempRow.LayerID
        Next

        ' Both the tag and the object type must be positive; otherwise the method stops after
        ' ensuring the layer exists.
        If objTag > 0 AndAlso ObjType > 0 Then
            If ObjType = objtypesEnum.objtypePipe Then
                NewParam = New ParameterCombination(OutputParamGroupEnum.paramGroupPipeSpecial, 1, "None")
                ' Contains uses ParameterCombination's equality, so the parameter is added to the
                ' layer only once. The layer receives a New ParameterCombination built from
                ' NewParam, and LayerUpdateSelectedTextParameters then runs for this layer with
                ' the CurrentAppliedObjects sync type.
                If DisplayTextSpecByLayer(ObjNameLayerID).PipeParameterCombinations.Contains(NewParam) = False Then
                    CurrentPipeSelectedParameters.Add(NewParam)

                    DisplayTextSpecByLayer(ObjNameLayerID).PipeParameterCombinations.Add(New ParameterCombination(NewParam))
                    LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentAppliedObjects, ObjNameLayerID, False, False)
                End If
                ' The tag is recorded even when the parameter was already present, so each
                ' qualifying call places the object on the name layer.
                DisplayTextSpecByLayer(ObjNameLayerID).AppliedPipeTags.Add(objTag, New ObjectDisplayText(True, objTag))
            Else
                ' The junction branch repeats the same steps with the junction special group and
                ' the junction tag set.
                NewParam = New ParameterCombination(OutputParamGroupEnum.paramGroupJctSpecial, 1, "None")
                If DisplayTextSpecByLayer(ObjNameLayerID).JunctionParameterCombinations.Contains(NewParam) = False Then
                    CurrentJctSelectedParameters.Add(NewParam)

                    DisplayTextSpecByLayer(ObjNameLayerID).JunctionParameterCombinations.Add(New ParameterCombination(NewParam))
                    LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentAppliedObjects, ObjNameLayerID, False, False)
                End If
                DisplayTextSpecByLayer(ObjNameLayerID).AppliedJctTags.Add(objTag, New ObjectDisplayText(False, objTag))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the shared Current working collections from one layer. Tag keys are copied, and each
    ''' parameter combination is passed through New ParameterCombination rather than added directly.
    ''' All four collections are cleared first, so an unknown LayerID leaves them empty instead of
    ''' holding the previous layer's values.
    ''' </summary>
    Friend Sub LayerDisplayTextSyncCurrentObjectsToLayerID(ByVal LayerID As Integer)
        Dim Current_Disp As LayerDisplayTextSpecification

        CurrentDisplayTextApplyJctTags.Clear()
        CurrentDisplayTextApplyPipeTags.Clear()
        CurrentJctSelectedParameters.Clear()
        CurrentPipeSelectedParameters.Clear()

        If DisplayTextSpecByLayer.ContainsKey(LayerID) Then
            Current_Disp = DisplayTextSpecByLayer(LayerID)
            For Each JctTag As Integer In Current_Disp.AppliedJctTags.Keys
                CurrentDisplayTextApplyJctTags.Add(JctTag)
            Next
            For Each PipeTag As Integer In Current_Disp.AppliedPipeTags.Keys
                CurrentDisplayTextApplyPipeTags.Add(PipeTag)
            Next

            For Each JctParam As ParameterCombination In Current_Disp.JunctionParameterCombinations
                CurrentJctSelectedParameters.Add(New ParameterCombination(JctParam))
            Next
            For Each PipeParam As ParameterCombination In Current_Disp.PipeParameterCombinations
                CurrentPipeSelectedParameters.Add(New ParameterCombination(PipeParam))
            Next

            Current_Disp = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns True as soon as any entry is in the pipe special group with ID 5, and False for an
    ''' empty list. The result sets each layer's ShowPipeSymbols.
    ''' </summary>
    Private Function PipeSpecialSymbolsInList(ByVal List As List(Of ParameterCombination)) As Boolean
        For Each tempParam As ParameterCombination In List
            If tempParam.Group = OutputParamGroupEnum.paramGroupPipeSpecial And tempParam.ID = 5 Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Runs the same test for the junction special group with ID 3; the result feeds
    ''' ShowJctSymbols.
    ''' </summary>
    Private Function JctSpecialSymbolsInList(ByVal List As List(Of ParameterCombination))
        For Each tempParam As ParameterCombination In List
            If tempParam.Group = OutputParamGroupEnum.paramGroupJctSpecial And tempParam.ID = 3 Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Rebuilds display text for pipes, junctions or both, then redraws, and does nothing when
    ''' ScenarioMgr is Nothing. The steps run in order: text values for TimeStep are generated and
    ''' the title and legend are refreshed, per-layer symbol flags are updated, and labels are
    ''' rebuilt object by object. TimeStep -1 is passed straight through to
    ''' GenerateAllSelectedDisplayTextValues.
    ''' </summary>
    Public Sub LayerApplySelectedTextParameters(Optional ObjType As objtypesEnum = objtypesEnum.objtypeBoth, Optional TimeStep As Integer = -1)
        'Shared routine to update text output parameters for objects on L=OT layers whose display settings are applied to objects in CurrentDisplayText_?ipeTags
        Dim ColorMapLayerID As Object
        Dim ColorMapLayerRows() As DataRow
        Dim ColorMapLayerRow As Workspace_Layers_DS.LayerRow
        Dim TempObjLayerID As Integer
        If ScenarioMgr Is Nothing Then Exit Sub

        'Generate all the needed objects' text strings
        GenerateAllSelectedDisplayTextValues(TimeStep, ObjType)
        LayerRefreshTitleLegend()

        ' An empty filter returns every layer, sorted by layersort. Only category 0 layers with a
        ' display text entry get their symbol flags recomputed, and this happens before any label
        ' is rebuilt below.
        ColorMapLayerRows = WorkspaceLayersDS.Layer.Select("", "layersort asc")
        For LayerRowIndex As Integer = 0 To ColorMapLayerRows.Length - 1
            ColorMapLayerRow = ColorMapLayerRows(LayerRowIndex)
            TempObjLayerID = ColorMapLayerRow.LayerID
            If ColorMapLayerRow.LayerCategory = 0 Then
                If DisplayTextSpecByLayer.ContainsKey(TempObjLayerID) Then
                    'Set whether the display includes special symbols such as junction types
                    DisplayTextSpecByLayer(TempObjLayerID).ShowPipeSymbols = PipeSpecialSymbolsInList(DisplayTextSpecByLayer(TempObjLayerID).PipeParameterCombinations)
                    DisplayTextSpecByLayer(TempObjLayerID).ShowJctSymbols = JctSpecialSymbolsInList(DisplayTextSpecByLayer(TempObjLayerID).JunctionParameterCombinations)
                End If
            End If
        Next

        ' While a color map layer is active (ID other than -1) and output exists, the MS output
        ' files are closed and the transient output file is opened for the pipe loop, unless it is
        ' already open.
        If ObjType = objtypesEnum.objtypePipe Or ObjType = objtypesEnum.objtypeBoth Then
            ColorMapLayerID = FORMMDI.WorkspaceLayers.CurrentColorMapLayerID
            If ColorMapLayerID <> -1 Then
                If OutputData.IsThereOutput <> 0 Then
                    If TransOutFile.FileIsOpen = False Then
                        CloseMSOutputFiles()
                        TransOutFile.OpenFile(False, -1, False, False)
                    End If
                End If
            End If
            ' Pipes are indexed from 1 to MaxPipeIndex. Without a color map, each pipe's label
            ' color falls back to the workspace preference; with one, the existing label color is
            ' kept. Each pipe gets the global label font before UpdateLabel(True).
            For PipeIndex As Integer = 1 To MaxPipeIndex
                If ColorMapLayerID = -1 Then
                    PipeObj(PipeIndex).WSLabelColor = WorkspacePref.PipeLabelColor
                End If

                PipeObj(PipeIndex).WSLabelFont = GlobalLayerSettings.LabelFont
                PipeObj(PipeIndex).UpdateLabel(True)
            Next
            ' The file is closed whenever it is open at this point, so it ends closed even if it
            ' was already open before this method ran.
            If TransOutFile.FileIsOpen = True Then TransOutFile.CloseFile(False)
        End If

        'Make sure the same object isn't updated multiple times if it has both J and O labels
        PreventJctLabelAlignWorkspaceRefresh = True

        ' Junction labels are rebuilt while the suppression flag set above is True, and the flag
        ' is cleared right after the loop.
        If ObjType = objtypesEnum.objtypeJct Or ObjType = objtypesEnum.objtypeBoth Then
            For JctIndex As Integer = 1 To MaxJctIndex
                JctObj(JctIndex).WSLabelFont = GlobalLayerSettings.LabelFont
                JctObj(JctIndex).UpdateJctLabel(True)
            Next
        End If

        'Restore workspace refreshes for single object label move in workspace
        PreventJctLabelAlignWorkspaceRefresh = False 'for single jct label move in workspace

        ' A single invalidate after all labels are rebuilt repaints the diagram once.
        FORMWorkspace.DiagramWS.Invalidate()
    End Sub

    Friend Sub ApplyCurrentLayersToWorkspace()
        'Applies current layers to all objects in model
        Dim ColorMapLayerID As Integer

        ' The order matters: pipe and junction layers come first, then at most one of scenario
        ' comparison, design alert or plain text is applied, with comparison taking precedence.
        ' Because of AndAlso, ApplyDesignAlertLayer is called only when no comparison was applied,
        ' and text is applied only when neither returned True.
        ApplyPipeAndJunctionLayers()

        'First check for comparison layer
        Dim DidComparisonflag As Boolean = ApplyScenarioComparisonLayer()
        'If no comparison layer active, apply text
        If DidComparisonflag = False AndAlso ApplyDesignAlertLayer() = False Then LayerApplySelectedTextParameters()

        ' The color map is applied only for a positive ID that has an entry in
        ' ColorMapInfoByLayer; an ID of 0 or -1 skips it.
        ColorMapLayerID = FORMMDI.WorkspaceLayers.CurrentColorMapLayerID
        If ColorMapLayerID > 0 Then
            If ColorMapInfoByLayer.ContainsKey(ColorMapLayerID) = True Then
                ColorMapInfoByLayer(ColorMapLayerID).ApplyMapOrAnimationToWorkspace(False)
                FORMMDI.WorkspaceLayers.AnimLayerVisibleCheck() 'In case form is open; extends to simulation
            End If
        End If

        ' The comparison and design alert legends are hidden when their layer IDs are 0 or below;
        ' nothing here shows them.
        If FORMMDI.WorkspaceLayers.CurrentScenarioComparisonLayerID <= 0 Then LBL_ScenarioComparisonLegend.Visible = False
        If FORMMDI.WorkspaceLayers.CurrentDesignAlertLayerID <= 0 Then LBL_DesignAlertLegend.Visible = False

        ' Both legend loaders receive the ID even when it is not positive; LoadAnimationLegends
        ' hides its labels for -1.
        LoadColorMapLegend(ColorMapLayerID)
        LoadAnimationLegends(ColorMapLayerID)
    End Sub

    ''' <summary>
    ''' When the legend-units option is on, the units legend is rebuilt from scratch each time with
    ''' ClearText followed by AddAllLegendText, and LBL_Legend is added to the diagram document the
    ''' first time. When the option is off, the legend is hidden but left in the document.
    ''' </summary>
    Friend Sub LayerRefreshTitleLegend()

        If GlobalLayerSettings.TextOptions.Item(WorkspaceLayers_GlobalSettings.textoptEnum.textoptLegendUnits) Then
            If FORMWorkspace.DiagramWS.Document.Contains(LBL_Legend) = False Then FORMWorkspace.DiagramWS.Document.Add(LBL_Legend)
            LBL_Legend.ClearText()
            AddAllLegendText()
            LBL_Legend.Visible = True
        Else
            LBL_Legend.Visible = False
        End If
        PlaceTitleTextOnWorkspace()

        ' When both labels sit at the origin they would overlap, so the legend is moved below the
        ' title with a gap of 20. For example, a title 40 high puts the legend top at 60.
        If LBL_Title.Visible = True And LBL_Legend.Visible = True Then
            If LBL_Title.Location.X = 0 And LBL_Title.Location.Y = 0 Then
                If LBL_Legend.Location.X = 0 And LBL_Legend.Location.Y = 0 Then
                    LBL_Legend.Top = LBL_Title.Height + 20
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Builds the title block from up to four optional parts in a fixed order: model title, project
    ''' path, scenario path and the current time-step text. A newline is inserted only when text
    ''' already precedes, so with only the file name option on, the text is just ProjectPathName.
    ''' </summary>
    Friend Sub PlaceTitleTextOnWorkspace()

        Dim ModelTitle As String
        Dim CurrentZoom As Single = FORMWorkspace.Zoom
        Dim ShowText As Boolean

        ModelTitle = ""
        ShowText = False
        If GlobalLayerSettings.TextOptions(WorkspaceLayers_GlobalSettings.textoptEnum.textoptTitle) Then
            ModelTitle = OutputData.Title
            ShowText = True
        End If
        If GlobalLayerSettings.TextOptions(WorkspaceLayers_GlobalSettings.textoptEnum.textoptFileName) Then
            If Not (String.IsNullOrEmpty(ModelTitle)) Then ModelTitle = ModelTitle & vbNewLine

            ModelTitle = ModelTitle & ProjectPathName
            ShowText = True
        End If
        If GlobalLayerSettings.TextOptions(WorkspaceLayers_GlobalSettings.textoptEnum.textoptScenarioName) Then
            If Not (String.IsNullOrEmpty(ModelTitle)) Then ModelTitle = ModelTitle & vbNewLine
            ModelTitle = ModelTitle & ScenarioMgr.CurrentPathName
            ShowText = True
        End If

        If GlobalLayerSettings.TextOptions(WorkspaceLayers_GlobalSettings.textoptEnum.textoptXTSTime) Then
            If Not (String.IsNullOrEmpty(ModelTitle)) Then ModelTitle = ModelTitle & vbNewLine
            ModelTitle = ModelTitle & FORMOutput.CurrentTimeText(FORMWorkspace.CurrentStep, True)
            ShowText = True
        End If
        With LBL_Title
            .Text = ModelTitle
            .Font = GlobalLayerSettings.TitleFont
            ' Visibility follows whether any option is on, not whether the text is non-empty. A
            ' blank OutputData.Title with the title option on therefore still shows an empty
            ' label.
            If ShowText = True Then
                If FORMWorkspace.DiagramWS.Document.Contains(LBL_Title) = False Then FORMWorkspace.DiagramWS.Document.Add(LBL_Title)
                LBL_Title.Location = GlobalLayerSettings.TitleLocation

                ' The default from TextColor() is replaced by IdealTextColor of VRBackColor
                ' whenever that background color is set.
                .TextColor = TextColor()

                If VisualOutput.VRBackColor.IsEmpty Then
                Else
                    .TextColor = JunctionImages.IdealTextColor(VisualOutput.VRBackColor)
                End If

                .Visible = True
            Else
                .Visible = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' Collects, for each output parameter group, the distinct parameter combinations used by
    ''' visible category 0 layers. Pipe combinations are gathered in a first pass and junction
    ''' combinations in a second. It then writes one header plus one line per unit-bearing parameter
    ''' into LBL_Legend.
    ''' </summary>
    Private Sub AddAllLegendText()
        Dim Margin1 As New Padding(8, 12, 8, 4)
        Dim Margin2 As New Padding(8, 0, 8, 0)
        Dim Legend_ParametersPerGroup As New Dictionary(Of OutputParamGroupEnum, List(Of ParameterCombination))
        Dim CurrLayerRows() As DataRow
        Dim Layer As Workspace_Layers_DS.LayerRow
        Dim LayerID As Integer

        '**Creates a list of all the param groups & number represented in visible layers and then lists all parameters by unit type
        Dim ParamGroupValue As String
        Dim GroupParams As OutputParameter()
        Dim GroupUnitList As List(Of String)
        Dim GroupParam As ParameterCombination
        Dim ParamName As String
        Dim FontStyle As Font
        Dim CurrentStyle As Boolean

        FontStyle = GlobalLayerSettings.LegendFont
        CurrentStyle = FontStyle.Bold
        'All categories with pipes
        CurrLayerRows = WorkspaceLayersDS.Layer.Select("", "layersort asc")
        For CurrRowIndex As Integer = 0 To CurrLayerRows.Length - 1
            Layer = CurrLayerRows(CurrRowIndex)
            LayerID = Layer.LayerID
            If Layer.LayerCategory = 0 And Layer.LayerVisible Then
                If DisplayTextSpecByLayer.ContainsKey(LayerID) Then
                    For Each tempParam As ParameterCombination In DisplayTextSpecByLayer(LayerID).PipeParameterCombinations
                        If Legend_ParametersPerGroup.ContainsKey(tempParam.Group) = False Then Legend_ParametersPerGroup.Add(tempParam.Group, New List(Of ParameterCombination))
                        ' Duplicates across layers are filtered with List.Contains, which relies
                        ' on ParameterCombination's equality; a New ParameterCombination built
                        ' from tempParam is stored.
                        If Legend_ParametersPerGroup(tempParam.Group).Contains(tempParam) = False Then Legend_ParametersPerGroup(tempParam.Group).Add(New ParameterCombination(tempParam))
                    Next
                End If
            End If
        Next

        'The following is to track transient output parameters for modeling junctions
        'Dictionary order is by group, so each group will appear together in the list
        CurrLayerRows = WorkspaceLayersDS.Layer.Select("", "layersort asc")
        For CurrRowIndex As Integer = 0 To CurrLayerRows.Length - 1
            Layer = CurrLayerRows(CurrRowIndex)
            LayerID = Layer.LayerID
            If Layer.LayerCategory = 0 And Layer.LayerVisible Then
                If DisplayTextSpecByLayer.ContainsKey(LayerID) Then
                    For Each tempParam As ParameterCombination In DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations
                        If Legend_ParametersPerGroup.ContainsKey(tempParam.Group) = False Then Legend_ParametersPerGroup.Add(tempParam.Group, New List(Of ParameterCombination))
                        If Legend_ParametersPerGroup(tempParam.Group).Contains(tempParam) = False Then Legend_ParametersPerGroup(tempParam.Group).Add(New ParameterCombination(tempParam))
                    Next
                End If
            End If
        Next

        ' Groups are written in the dictionary's key enumeration order.
        For Each ParamGroup As OutputParamGroupEnum In Legend_ParametersPerGroup.Keys
            ParamGroupValue = GetOutputGroupNameFromGroupNumber(ParamGroup) & " Units"
            GroupParams = GetOutputParamGroupFromGroupNumber(ParamGroup)
            GroupUnitList = New List(Of String)
            For Each tempParam As ParameterCombination In Legend_ParametersPerGroup(ParamGroup)
                ' The parameter is looked up by the absolute value of its ID, and "=" is stripped
                ' from its text. The sign of the ID matters only for pipe transient parameters: a
                ' positive ID appends the "MxTr" language string and a negative one appends
                ' "MnTr". For example, ID -4 reads GroupParams(4) and takes the "MnTr" suffix.
                ParamName = GroupParams(Math.Abs(tempParam.ID)).VRText.Replace("=", "").Trim
                If ParamGroup = OutputParamGroupEnum.paramGroupPipeTransient Then
                    If tempParam.ID > 0 Then
                        ParamName = ParamName & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "MxTr", "", "", "", "", "", "")
                    Else
                        ParamName = ParamName & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "MnTr", "", "", "", "", "", "")
                    End If
                End If
                With GroupParams(Math.Abs(tempParam.ID))
                    ' Parameters whose output uses no units add no line. Each kept line reads the
                    ' control name, the name passed through AddParen, then the unit from
                    ' GetCustomDisplayUnit for the parameter's own Units.
                    If .UsesUnits = False Then Continue For
                    GroupUnitList.Add(.OutputCtrlName & " " & AddParen(ParamName, False) & " = " & GetCustomDisplayUnit(.UnitType, tempParam.Units))
                End With
            Next
            'Now add any parameters with units to the legend
            If GroupUnitList.Count > 0 Then
                ' The header is bold and centered, takes its 12 top margin from Margin1, and
                ' appears only when the group has at least one unit-bearing line.
                LBL_Legend.AddText(ParamGroupValue.ToUpper, FontStyle, True, ContentAlignment.MiddleCenter, Color.Black, Color.Empty, Margin1)
            End If
            For Each CurrString As String In GroupUnitList
                ' Entries use the legend font's own bold state, left alignment and no vertical
                ' margin.
                LBL_Legend.AddText(CurrString, FontStyle, CurrentStyle, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, Margin2)
            Next
        Next
        'Now relocate the legend
        LBL_Legend.Location = GlobalLayerSettings.LegendLocation
    End Sub

    ''' <summary>
    ''' Both animation labels are shown only when every condition holds: ID above -1, simplified
    ''' view off, a ColorMapInfo for the ID that is an animation layer, output present, and the
    ''' transient WH analysis type. Any failing check hides both labels. When shown, they are added
    ''' to the diagram document on first use and positioned from the global settings.
    ''' </summary>
    Friend Sub LoadAnimationLegends(ByVal ColorMapLayerID As Integer)
        If ColorMapLayerID > -1 AndAlso Not LayersUseSimplifiedView Then
            If ColorMapInfoByLayer.ContainsKey(ColorMapLayerID) Then
                Dim currinfo As ColorMapInfo = ColorMapInfoByLayer(ColorMapLayerID)
                If currinfo.IsAnimLayer AndAlso OutputData.IsThereOutput AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                    If FORMWorkspace.DiagramWS.Document.Contains(LBL_AnimationLegend) = False Then FORMWorkspace.DiagramWS.Document.Add(LBL_AnimationLegend)
                    If FORMWorkspace.DiagramWS.Document.Contains(lbl_AnimationTimeLegend) = False Then FORMWorkspace.DiagramWS.Document.Add(lbl_AnimationTimeLegend)

                    LBL_AnimationLegend.Location = GlobalLayerSettings.ColorMapLegendLocation
                    lbl_AnimationTimeLegend.Location = GlobalLayerSettings.AnimationTimeLabelLocation
                    LBL_AnimationLegend.Visible = True
                    lbl_AnimationTimeLegend.Visible = True
                Else
                    LBL_AnimationLegend.Visible = False
                    lbl_AnimationTimeLegend.Visible = False
                End If
            Else
                LBL_AnimationLegend.Visible = False
                lbl_AnimationTimeLegend.Visible = False
            End If
        Else
            LBL_AnimationLegend.Visible = False
            lbl_AnimationTimeLegend.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike LoadAnimationLegends, which only hides the labels, this removes both from the diagram
    ''' document and hides the animation bar. LoadAnimationLegends adds them back the next time its
    ''' conditions hold.
    ''' </summary>
    Friend Sub ResetAnimBarAndLabels()
        If FORMWorkspace.DiagramWS.Document.Contains(LBL_AnimationLegend) Then FORMWorkspace.DiagramWS.Document.Remove(LBL_AnimationLegend)
        If FORMWorkspace.DiagramWS.Document.Contains(lbl_AnimationTimeLegend) Then FORMWorkspace.DiagramWS.Document.Remove(lbl_AnimationTimeLegend)
        If FORMWorkspace.BAR_Animation.Visible = True Then FORMWorkspace.BAR_Animation.Visible = False
    End Sub
End Module
