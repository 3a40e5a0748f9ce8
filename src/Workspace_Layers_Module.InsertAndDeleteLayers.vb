' Manages the workspace layers held in WorkspaceLayersDS and in the per-layer dictionaries keyed
' by layer ID: display text, color maps, scenario comparison and design alerts. LayerInsert adds a
' Layer row, its pipe and junction appearance row, and one LayerObject row for each pipe, junction
' and annotation in the model. It then seeds the layer's display-text parameters. LayerDelete
' removes the same rows and dictionary entries. InitializeLayers and LayerClearSettingsObjects
' reset this shared state. The parse routines rebuild the dictionaries from saved strings, and
' LoadColorMapLegend draws the legend label for a layer's color map.
Imports Northwoods.Go
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraLayout.Resizing
Imports System.Text.RegularExpressions
Imports System.Web
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports CodeBase.Graphics

Partial Module Workspace_Layers_Module

    'For older and 2020 Beta 2 models, set this to true if Layers simplified.
    'Then the saving of them should save that way.
#Region "Layer Object Fills"

#End Region



#Region " Layers: Add new entities/Initialize"

    ''' <summary>
    ''' Rebuilds the color map legend label from scratch each time it is called. The label is hidden
    ''' when the ID is -1 or less, when the layer has no color map, when the simplified layers view
    ''' is on, or when the map is an animation layer.
    ''' </summary>
    Friend Sub LoadColorMapLegend(ColorMapLayerID As Integer)
        If ColorMapLayerID > -1 AndAlso ColorMapInfoByLayer.ContainsKey(ColorMapLayerID) AndAlso Not LayersUseSimplifiedView Then
            Dim ColorMapObject As ColorMapInfo
            ColorMapObject = ColorMapInfoByLayer(ColorMapLayerID)

            If Not ColorMapObject.IsAnimLayer Then
                ' The same label object is reused across calls, so it is added to the diagram
                ' document only when it is not already there; adding it again would put it in the
                ' document twice.
                If Not FORMWorkspace.DiagramWS.Document.Contains(LBL_ColorMapLegend) Then
                    FORMWorkspace.DiagramWS.Document.Add(LBL_ColorMapLegend)
                End If
                ' Old lines are cleared before new ones are appended. Without this, each call
                ' would stack another full legend under the previous one.
                LBL_ColorMapLegend.ClearText()

                Dim TextPadding As Padding = New Padding(8, 12, 8, 4)
                Dim Padding2 As Padding = New Padding(8, 0, 8, 0)
                Dim LegendFont As Font = GlobalLayerSettings.LegendFont
                Dim LegendFontBold As Boolean = LegendFont.Bold

                ' The first line is the upper-cased "Colors" heading. It uses the larger top
                ' padding, and every later line uses Padding2.
                Dim TxtSTR As String = CommonStrings.ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Colors"))
                LBL_ColorMapLegend.AddText(TxtSTR, LegendFont, True, ContentAlignment.MiddleCenter, Color.Black, Color.Empty, TextPadding)
                If ColorMapObject.Group = OutputParamGroupEnum.paramGroupPipe Then
                    TxtSTR = PipeOutputParams(ColorMapObject.ParamID).OutputCtrlName
                ElseIf ColorMapObject.Group = OutputParamGroupEnum.paramGroupSlurry Then
                    TxtSTR = SlurryOutputParams(ColorMapObject.ParamID).OutputCtrlName
                Else
                    ' For transient parameters the sign of ParamID picks the label and its
                    ' absolute value picks the parameter. For example, ParamID -3 gives "Min" plus
                    ' the name of PipeTransOutputParams(3), while 3 gives "Max" with the same
                    ' name. A ParamID of 0 falls into the "Max" branch.
                    If ColorMapObject.ParamID < 0 Then
                        TxtSTR = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Min") & " " & PipeTransOutputParams(Math.Abs(ColorMapObject.ParamID)).OutputCtrlName
                    Else
                        TxtSTR = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Max") & " " & PipeTransOutputParams(Math.Abs(ColorMapObject.ParamID)).OutputCtrlName
                    End If
                End If


                LBL_ColorMapLegend.AddText(TxtSTR, LegendFont, False, ContentAlignment.MiddleCenter, Color.Black, Color.Empty, Padding2)

                ' The units line is added only when the color map has units.
                If CommonStrings.UnitsExist(ColorMapObject.Units) Then
                    TxtSTR = "(" & GetCustomDisplayUnit(ColorMapObject.Units) & ")"
                    LBL_ColorMapLegend.AddText(TxtSTR, LegendFont, False, ContentAlignment.MiddleCenter, Color.Black, Color.Empty, Padding2)
                End If
                ' Color rows are listed only when the parameter's InputType is set or output data
                ' exists. The parameter is found in its group's table by the absolute ParamID, as
                ' in the transient case above. Because this is a non-short-circuit Or, both
                ' operands are always evaluated.
                If (GetOutputParamGroupFromGroupNumber(ColorMapObject.Group)(Math.Abs(ColorMapObject.ParamID)).InputType Or OutputData.IsThereOutput) Then
                    ' Each color key gives one legend row. The row has the comparison operator
                    ' text and the threshold value, and the key color is used as the row's
                    ' background.
                    For Each ColorKey In ColorMapObject.ColorMap.Keys
                        Dim OLEColor As Integer
                        ' The key is converted to an OLE color integer and back with FromOle
                        ' before it is used as the background color.
                        OLEColor = ColorTranslator.ToOle(ColorKey)

                        TxtSTR = ColorMapInfo.OperatorText(ColorMapObject.ColorMap(ColorKey).Item1)
                        TxtSTR &= " " & CStr(ColorMapObject.ColorMap(ColorKey).Item2)

                        LBL_ColorMapLegend.AddText(TxtSTR, LegendFont, False, ContentAlignment.MiddleLeft, Color.Black, ColorTranslator.FromOle(OLEColor), Padding2)
                    Next
                End If
                ' The position comes from the global layer settings, so the legend reappears where
                ' it was last placed rather than at a fixed spot.
                LBL_ColorMapLegend.Location = GlobalLayerSettings.ColorMapLegendLocation
                LBL_ColorMapLegend.Visible = True
            Else
                LBL_ColorMapLegend.Visible = False
            End If
        Else
            LBL_ColorMapLegend.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the current pipe and junction parameter lists from the workspace label preferences,
    ''' then pushes them to the layer. Each preference entry becomes a ParameterCombination of its
    ''' group, its Item1 and its Item2.
    ''' </summary>
    Public Sub LayerSetCurrentDisplayTextToDefaults(LayerID As Integer, Optional SetFromWSSelectionLayerCreation As Boolean = False)
        CurrentPipeSelectedParameters.Clear()
        For Each OutParamGroup As OutputParamGroupEnum In WorkspaceLabelsPref.PipeParameters.Keys
            For Each Param In WorkspaceLabelsPref.PipeParameters(OutParamGroup)
                CurrentPipeSelectedParameters.Add(New ParameterCombination(OutParamGroup, Param.Item1, Param.Item2))
            Next
        Next
        CurrentJctSelectedParameters.Clear()
        For Each OutParamGroup As OutputParamGroupEnum In WorkspaceLabelsPref.JctParameters.Keys
            For Each Param In WorkspaceLabelsPref.JctParameters(OutParamGroup)
                CurrentJctSelectedParameters.Add(New ParameterCombination(OutParamGroup, Param.Item1, Param.Item2))
            Next
        Next
        ' The flag picks which objects receive the text. Layers created from the workspace
        ' selection sync from the selected workspace objects; all others sync from the objects
        ' already on the layer.
        If SetFromWSSelectionLayerCreation Then
            LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.SelectedWorkspaceObjects, LayerID, False, False)
        Else
            LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentLayerObjects, LayerID, False, False)
        End If
    End Sub

    'Called for New Model for example
    Friend Sub LayerClearSettingsObjects()
        ' Every per-layer dictionary is emptied, so no entry keyed by an old layer ID can attach
        ' to a new model's layer with the same ID.
        CurrentPipeSelectedParameters.Clear()
        CurrentJctSelectedParameters.Clear()
        CurrentDisplayTextApplyPipeTags.Clear()
        CurrentDisplayTextApplyJctTags.Clear()
        DisplayTextSpecByLayer.Clear()
        ScenarioComparisonSpecByLayer.Clear()
        DesignAlertSpecByLayer.Clear()
        ColorMapInfoByLayer.Clear()
        LayerSnapshotList.Clear()
        ' The snapshot tree is refilled after LayerSnapshotList is cleared, so the tree shows the
        ' empty list.
        FORMMDI.WorkspaceLayers.FillSnapshotTreeList()
        ' Global layer settings go back to the saved preferences.
        GlobalLayerSettings.CopyMeFrom(GlobalLayerPrefs)
    End Sub

    ''' <summary>
    ''' Builds a display-text specification from each layer's pair of saved strings, skipping layers
    ''' whose entry is Nothing. Dictionary.Add throws if a layer ID is already present, so
    ''' DisplayTextSpecByLayer is expected to be free of these IDs beforehand.
    ''' </summary>
    Friend Sub LayerDisplayTextParseDataStrings(DisplayTextInputStringsByLayerID As Dictionary(Of Integer, Tuple(Of String, String)), Optional ByRef OnConversion As Boolean = False)
        For Each LayerID As Integer In DisplayTextInputStringsByLayerID.Keys
            If DisplayTextInputStringsByLayerID(LayerID) Is Nothing Then
                Continue For
            End If
            DisplayTextSpecByLayer.Add(LayerID, New LayerDisplayTextSpecification(DisplayTextInputStringsByLayerID(LayerID).Item1, DisplayTextInputStringsByLayerID(LayerID).Item2, LayerID, OnConversion))
            ' When GetAppNumber returns 1 or 6, the newly parsed specification has its transient
            ' parameter combinations removed right after it is built.
            If GetAppNumber() = 1 Or GetAppNumber() = 6 Then
                RemoveAllXTSTransientParams(DisplayTextSpecByLayer(LayerID))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes every pipe and junction parameter combination that belongs to one of the seven
    ''' transient groups listed below. It changes the passed specification in place and returns no
    ''' value.
    ''' </summary>
    Private Function RemoveAllXTSTransientParams(DTSpec As LayerDisplayTextSpecification)
        Dim XTSGroups As New List(Of OutputParamGroupEnum) From {OutputParamGroupEnum.paramGroupPipeTransient, OutputParamGroupEnum.paramGroupSlurryTransient, OutputParamGroupEnum.paramGroupHexTransient,
                                                                  OutputParamGroupEnum.paramGroupJctTransient, OutputParamGroupEnum.paramGroupPmpTransient,
                                                                  OutputParamGroupEnum.paramGroupTankTransient, OutputParamGroupEnum.paramGroupValveTransient}
        ' Matches are gathered first and removed afterwards, because removing items from a
        ' collection while For Each walks it raises an exception.
        Dim PipeCombinationsToRemove As New List(Of Workspace_Layers_Module.ParameterCombination)
        For Each Combination In DTSpec.PipeParameterCombinations
            If XTSGroups.Contains(Combination.Group) Then
                PipeCombinationsToRemove.Add(Combination)
            End If
        Next
        For Each Item In PipeCombinationsToRemove
            DTSpec.PipeParameterCombinations.Remove(Item)
        Next
        Dim JCTCombinationsToRemove As New List(Of Workspace_Layers_Module.ParameterCombination)
        For Each Combination In DTSpec.JunctionParameterCombinations
            If XTSGroups.Contains(Combination.Group) Then
                JCTCombinationsToRemove.Add(Combination)
            End If
        Next
        For Each Item In JCTCombinationsToRemove
            DTSpec.JunctionParameterCombinations.Remove(Item)
        Next
    End Function

    ''' <summary>
    ''' Creates a ColorMapInfo from each layer's saved string. Duplicate layer IDs make
    ''' Dictionary.Add throw.
    ''' </summary>
    Friend Sub LayerColorMapParseDataStrings(ColorMapStringsByLayerID As Dictionary(Of Integer, String), Optional FromLTF As Boolean = False)
        For Each LayerID As Integer In ColorMapStringsByLayerID.Keys
            ColorMapInfoByLayer.Add(LayerID, New ColorMapInfo(ColorMapStringsByLayerID(LayerID)))
            If FromLTF Then
                'we need to generate the color map
                Dim DSLayer As Workspace_Layers_DS.LayerRow
                ' When FromLTF is set, the matching Layer row is looked up by ID, marked not
                ' visible, and committed with AcceptChanges.
                DSLayer = WorkspaceLayersDS.Layer.FindByLayerID(LayerID)
                DSLayer.LayerVisible = False
                WorkspaceLayersDS.AcceptChanges()

                ' A color map is generated only when there is no user input, so user-entered
                ' colors read from the string are kept.
                If Not ColorMapInfoByLayer(LayerID).UserInputExists Then
                    ColorMapInfoByLayer(LayerID).GenerateColorMap()
                End If


            End If

        Next

    End Sub

    Friend Sub LayerAddColorMapInfo(NewColorMapInfo As ColorMapInfo)
        Dim LayerID As Integer
        ' The target layer is taken from the focused node of the layers tree, whose Tag holds the
        ' Layer row, and not from a parameter. A focused node must exist when this is called.
        LayerID = CType(FORMMDI.WorkspaceLayers.TreeList_Layer.FocusedNode.Tag, Workspace_Layers_DS.LayerRow).LayerID
        ' Adds the color map for a new layer or replaces the existing one, so each layer keeps at
        ' most one color map.
        If Not ColorMapInfoByLayer.ContainsKey(LayerID) Then
            ColorMapInfoByLayer.Add(LayerID, NewColorMapInfo)
        Else
            ColorMapInfoByLayer(LayerID) = NewColorMapInfo
        End If
    End Sub

    Friend Sub ApplyColorMapLayer(LayerID As Integer)
        If ColorMapInfoByLayer.ContainsKey(LayerID) Then
            ' Does nothing for a layer without a color map. The False argument is passed through
            ' to ApplyMapOrAnimationToWorkspace.
            ColorMapInfoByLayer(LayerID).ApplyMapOrAnimationToWorkspace(False)
        End If
    End Sub

    Friend Function LayerGetColorMapInfoForCurrentLayer(LayerID As Integer) As ColorMapInfo
        ' Returns Nothing for a layer without a color map, so callers must check the result.
        If ColorMapInfoByLayer.ContainsKey(LayerID) Then
            Return ColorMapInfoByLayer(LayerID)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>Add redundant copies of base layer objects for animation and processing on Layers</summary>
    ''' <param name="InsertBase"></param>
    ''' <param name="InitializeConverted"></param>
    ''' <remarks></remarks>
    Friend Sub InitializeLayers(InsertBase As Boolean, Optional InitializeConverted As Boolean = False)
        ' Resets presets and the import flyout before the layer data is wiped. Preset numbering
        ' starts again at 1.
        CanShowLayersImportFlyout = False
        NextPresetID = 1
        FORMMDI.WorkspaceLayers.HideImportInfoFlyout()

        ' Clears all tables in the layer dataset first, so the optional base layer below is
        ' inserted into an empty dataset and gets LayerID 1.
        WorkspaceLayersDS.Clear()
        If InsertBase = True Then
            ' The starting layer has all pipes, junctions and annotations visible, since
            ' IncludePipesAndJunctions is True. Because isBase is False, it is named "Layer 1"
            ' rather than the all-objects name.
            LayerInsert("Layer 1", LayerCategoryEnum.Standard, True, False, InitializeConverted, False, False, False)
            ' sets the current layer to the new row and the new instance of the layer object type array
            FORMMDI.WorkspaceLayers.LoadNodes()
        End If
        HTPipe.Clear()
        HTJct.Clear()
        HTAnnot.Clear()
        HTPipeNotInScenario.Clear() ' holds GoPipes for Paste/Repeat function and animate to show the layers
        HTJctNotInScenario.Clear()

        FORMMDI.WorkspaceLayers.FolderCollection.Clear()
    End Sub

    ''' <summary>
    ''' Returns the new Layer row, or Nothing when the name is empty or any step throws. On an error
    ''' the exception text is shown in a message box instead of being passed up.
    ''' </summary>
    Friend Function LayerInsert(NewName As String, Category As LayerCategoryEnum, Optional IncludePipesAndJunctions As Boolean = False, Optional isBase As Boolean = False, Optional InitializeConverted As Boolean = False, Optional InitializeObjsFromWS As Boolean = False, Optional SkipWSUpdate As Boolean = False, Optional LayerFromOutputControl As Boolean = False) As Workspace_Layers_DS.LayerRow

        If NewName > "" Then

            Try
                Dim WSLayerDS_Row As Workspace_Layers_DS.LayerRow
                WSLayerDS_Row = WorkspaceLayersDS.Layer.NewRow
                Dim HighLayerID As Integer
                Dim HighLayerSort As Integer

                ' The new ID is one above the current highest LayerID, or 1 when isBase is set or
                ' the table is empty. For example, with existing IDs 1, 2 and 5 the new layer gets
                ' 6. A deleted ID is reused only if it was the highest one.
                If isBase Then
                    HighLayerID = 0
                Else
                    HighLayerID = 0
                    If WorkspaceLayersDS.Layer.Rows.Count > 0 Then HighLayerID = Convert.ToInt32(WorkspaceLayersDS.Layer.Compute("max([LayerId])", String.Empty))
                End If

                HighLayerSort = 0


                WSLayerDS_Row.LayerCategory = CInt(Category)
                WSLayerDS_Row.LayerID = HighLayerID + 1
                If isBase = True Then
                    WSLayerDS_Row.LayerName = "[All Objects Layer]"
                    WSLayerDS_Row.LayerEditable = True
                Else
                    WSLayerDS_Row.LayerName = NewName
                    WSLayerDS_Row.LayerEditable = True
                End If
                ' HighLayerSort is never raised above 0, so every new layer gets LayerSort 1.
                WSLayerDS_Row.LayerSort = HighLayerSort + 1
                WSLayerDS_Row.LayerVisible = True
                WorkspaceLayersDS.Layer.Rows.Add(WSLayerDS_Row)
                Dim AppearanceDS_Row As Workspace_Layers_DS.LayerSettingPipesJunctionsRow
                AppearanceDS_Row = WorkspaceLayersDS.LayerSettingPipesJunctions.NewRow
                AppearanceDS_Row.LayerID = HighLayerID + 1
                AppearanceDS_Row.PipeColor = ColorTranslator.ToOle(WorkspacePref.PipeColor)
                AppearanceDS_Row.PipeThickness = WorkspacePref.PipeLineThickness
                ' The layer's appearance row starts from the workspace pipe color, pipe thickness
                ' and junction icon size. JunctionColor is set to -1 instead of a color.
                AppearanceDS_Row.JunctionColor = -1
                AppearanceDS_Row.JunctionSize = JunctionSizesPct(WorkspacePref.JunctionIconSize)
                WorkspaceLayersDS.LayerSettingPipesJunctions.Rows.Add(AppearanceDS_Row)

                ' With no pipe array the pipe loop is skipped, but the junction and annotation
                ' steps still run. Each jump skips only its own block.
                If PipeObj Is Nothing Then GoTo SkipToEndOfInsert

                Dim Num As Integer
                '--update the LayerObject table ----

                'For the new layer, add each of the exising pipe and junction instances to the LayerObject tree

                ' ***** Connections

                For Num = 1 To MaxPipeIndex
                    Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow
                    LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                    LayerObjectRow.LayerID = WSLayerDS_Row.LayerID
                    LayerObjectRow.LayerObjectType = LayerObjectTypeEnum.Pipe
                    ' Rows are keyed by the pipe's number, not its array index. Their visibility
                    ' follows IncludePipesAndJunctions, so a layer is either fully populated or
                    ' starts empty.
                    LayerObjectRow.LayerObjectTag = PipeObj(Num).Number

                    LayerObjectRow.Color = ColorTranslator.ToOle(WorkspacePref.PipeColor)
                    LayerObjectRow.Size = WorkspacePref.PipeLineThickness

                    LayerObjectRow.Visible = IncludePipesAndJunctions
                    WorkspaceLayersDS.LayerObject.AddLayerObjectRow(LayerObjectRow)

                Next Num
                ' ******* Junctions

SkipToEndOfInsert:

                If JctObj Is Nothing Then GoTo SkipToEndOfInsert2



                For Num = 1 To MaxJctIndex
                    Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow

                    LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                    LayerObjectRow.LayerID = WSLayerDS_Row.LayerID
                    LayerObjectRow.LayerObjectType = LayerObjectTypeEnum.Junction
                    LayerObjectRow.LayerObjectTag = JctObj(Num).Number
                    LayerObjectRow.Size = JunctionSizesPct(WorkspacePref.JunctionIconSize)
                    ' Each junction's default color comes from the toolbox entry for its junction
                    ' type, so junctions of different types start with different colors.
                    LayerObjectRow.Color = ColorTranslator.ToOle(ToolboxData(JctObj(Num).JctType).UserDefaultColor)

                    LayerObjectRow.Visible = IncludePipesAndJunctions

                    WorkspaceLayersDS.LayerObject.AddLayerObjectRow(LayerObjectRow)
                Next

SkipToEndOfInsert2:

                If AnnotationMgr Is Nothing Then GoTo SkipToEndOfInsert3

                'Insert Annot
                For Num = 1 To AnnotationMgr.NumAnnotations
                    Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow

                    LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                    LayerObjectRow.LayerID = WSLayerDS_Row.LayerID
                    LayerObjectRow.LayerObjectType = LayerObjectTypeEnum.Annotation
                    LayerObjectRow.LayerObjectTag = AnnotationMgr(Num).ID
                    ' Annotations get zero size and color because the layer does not style them;
                    ' the values only fill the columns.
                    LayerObjectRow.Size = 0 'Annotations do not have layer used sizes. Just for fill in
                    LayerObjectRow.Color = 0
                    LayerObjectRow.Visible = IncludePipesAndJunctions

                    WorkspaceLayersDS.LayerObject.AddLayerObjectRow(LayerObjectRow)
                Next

SkipToEndOfInsert3:

                ' Makes visible the rows of the workspace objects currently selected, on this new
                ' layer only.
                If InitializeObjsFromWS = True Then
                    'Set the objects to the current WS selection visible
                    Dim AllSelObjs As GoCollectionEnumerator
                    AllSelObjs = FORMWorkspace.DiagramWS.Selection.GetEnumerator

                    For Each GoObj In AllSelObjs
                        If TypeOf GoObj Is AFTView_Pipe Then
                            Dim RENVEVIAViewPipe As AFTView_Pipe
                            RENVEVIAViewPipe = DirectCast(GoObj, AFTView_Pipe)
                            ' Pipe, junction and annotation tags share one column and can share
                            ' numbers. The Select filter therefore matches by tag and layer, and
                            ' the type check picks the row of the right kind.
                            For Each ThisObjRow As Workspace_Layers_DS.LayerObjectRow In WorkspaceLayersDS.LayerObject.Select("LayerObjectTag = " & RENVEVIAViewPipe.AFTPipe.Number & " AND LayerID = " & WSLayerDS_Row.LayerID)
                                'Since layers no longer unique for pipes and junctions have to set the correct type visible
                                If ThisObjRow.LayerObjectType = LayerObjectTypeEnum.Pipe Then
                                    ThisObjRow.Visible = True
                                End If
                            Next
                        ElseIf TypeOf GoObj Is AFTView_Junction Or TypeOf GoObj Is AFTDiagramImage Then ' Juncs/Pumps/valves 
                            Dim RENVEVIAViewJunc As AFTView_Junction
                            If TypeOf GoObj Is AFTView_Junction Then
                                RENVEVIAViewJunc = DirectCast(GoObj, AFTView_Junction)
                            Else
                                ' A selected diagram image stands for its junction, so its Parent
                                ' is cast to the junction view and that junction's row is made
                                ' visible.
                                RENVEVIAViewJunc = DirectCast(CType(GoObj, AFTDiagramImage).Parent, AFTView_Junction)
                            End If
                            For Each ThisObjRow As Workspace_Layers_DS.LayerObjectRow In WorkspaceLayersDS.LayerObject.Select("LayerObjectTag = " & RENVEVIAViewJunc.AFTJunction.Number & " AND LayerID = " & WSLayerDS_Row.LayerID)
                                'Since layers no longer unique for pipes and junctions have to set the correct type visible
                                If ThisObjRow.LayerObjectType = LayerObjectTypeEnum.Junction Then
                                    ThisObjRow.Visible = True
                                End If
                            Next
                        ElseIf TypeOf GoObj Is AFTView_Annotation Or TypeOf GoObj Is AFTView_GraphAnnotation Then
                            Dim RENVEVIAViewAnnotation As AFTView_Annotation
                            ' Graph annotations are handled through the same AFTView_Annotation
                            ' cast and use the annotation's ID as the tag.
                            RENVEVIAViewAnnotation = DirectCast(GoObj, AFTView_Annotation)
                            For Each ThisObjRow As Workspace_Layers_DS.LayerObjectRow In WorkspaceLayersDS.LayerObject.Select("LayerObjectTag = " & RENVEVIAViewAnnotation.AFTAnnotation.ID & " AND LayerID = " & WSLayerDS_Row.LayerID)
                                'Since layers no longer unique for pipes and junctions have to set the correct type visible
                                If ThisObjRow.LayerObjectType = LayerObjectTypeEnum.Annotation Then
                                    ThisObjRow.Visible = True
                                End If

                            Next
                        End If ' End IF type Pipe
                    Next
                End If
                ' Commits all the added and changed rows, so they are stored as unchanged rather
                ' than pending.
                WorkspaceLayersDS.LayerObject.AcceptChanges()
                WorkspaceLayersDS.AcceptChanges()

                ' When not converting, the layer's text uses the label preferences. When
                ' converting, it is either built from the output control's display order or synced
                ' from the current selected parameters.
                If Not InitializeConverted Then
                    LayerSetCurrentDisplayTextToDefaults(WSLayerDS_Row.LayerID, InitializeObjsFromWS)
                Else 'Save the order of Parameters from the Workspace Labels Control to the Layer DS
                    If LayerFromOutputControl Then
                        ' Builds a new specification from the OutputData display order for each
                        ' group. Pipe parameters go to the pipe list; junction, pump, valve, heat
                        ' exchanger and tank summary parameters all go to the junction list in
                        ' that order.
                        DisplayTextSpecByLayer.Add(WSLayerDS_Row.LayerID, New LayerDisplayTextSpecification())

                        For iDisp = 1 To OutputData.NumPipeParamsUsed
                            DisplayTextSpecByLayer(WSLayerDS_Row.LayerID).PipeParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupPipe, OutputData.DisplayOrderPipe(iDisp).ParamID, OutputData.DisplayOrderPipe(iDisp).OutputDisplayUnits))
                        Next iDisp
                        For iDisp = 1 To OutputData.NumJctParamsUsed
                            DisplayTextSpecByLayer(WSLayerDS_Row.LayerID).JunctionParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupJct, OutputData.DisplayOrderJct(iDisp).ParamID, OutputData.DisplayOrderJct(iDisp).OutputDisplayUnits))
                        Next iDisp

                        For iDisp = 1 To OutputData.NumPumpSumParamsUsed
                            DisplayTextSpecByLayer(WSLayerDS_Row.LayerID).JunctionParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupPmpSmry, OutputData.DisplayOrderPumpSum(iDisp).ParamID, OutputData.DisplayOrderPumpSum(iDisp).OutputDisplayUnits))
                        Next iDisp

                        For iDisp = 1 To OutputData.NumValveSumParamsUsed
                            DisplayTextSpecByLayer(WSLayerDS_Row.LayerID).JunctionParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupValveSmry, OutputData.DisplayOrderValveSum(iDisp).ParamID, OutputData.DisplayOrderValveSum(iDisp).OutputDisplayUnits))
                        Next iDisp

                        For iDisp = 1 To OutputData.NumHexSumParamsUsed
                            DisplayTextSpecByLayer(WSLayerDS_Row.LayerID).JunctionParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupHexSmry, OutputData.DisplayOrderHexSum(iDisp).ParamID, OutputData.DisplayOrderHexSum(iDisp).OutputDisplayUnits))
                        Next iDisp

                        For iDisp = 1 To OutputData.NumTankSumParamsUsed
                            DisplayTextSpecByLayer(WSLayerDS_Row.LayerID).JunctionParameterCombinations.Add(New Workspace_Layers_Module.ParameterCombination(OutputParamGroupEnum.paramGroupTankSmry, OutputData.DisplayOrderTankSum(iDisp).ParamID, OutputData.DisplayOrderTankSum(iDisp).OutputDisplayUnits))
                        Next iDisp
                        ' This specification is applied to an explicit tag list instead of the
                        ' layer's objects. The tag lists are filled from every pipe and junction,
                        ' starting at index 1 of each array.
                        DisplayTextSpecByLayer(WSLayerDS_Row.LayerID).AppliedObjectsSameAsLayerObjects = False
                        CurrentDisplayTextApplyPipeTags.Clear()
                        For Num = 1 To PipeObj.Length - 1
                            CurrentDisplayTextApplyPipeTags.Add(PipeObj(Num).Number)
                        Next

                        CurrentDisplayTextApplyJctTags.Clear()
                        For Num = 1 To JctObj.Length - 1

                            CurrentDisplayTextApplyJctTags.Add(JctObj(Num).Number)
                        Next

                        ' Syncs the parameters to this layer without the workspace update.
                        LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentSelectedParameters, WSLayerDS_Row.LayerID, False, False)
                    Else
                        ' SkipWSUpdate decides whether the workspace is refreshed during this
                        ' sync.
                        LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentSelectedParameters, WSLayerDS_Row.LayerID, SkipWSUpdate, True)
                    End If
                End If

                Return WSLayerDS_Row

            Catch ex As Exception
                MsgBox(ex.ToString)
                Return Nothing
            End Try

        Else 'IF NewName....
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns True after removing the layer, or False after showing any exception in a message
    ''' box.
    ''' </summary>
    Friend Function LayerDelete(LayerRow As Workspace_Layers_DS.LayerRow) As Boolean

        Try

            ' first delete layersettings
            Dim SettingPipesJunctionsDS_Rows As Workspace_Layers_DS.LayerSettingPipesJunctionsRow()
            ' Child rows in LayerSettingPipesJunctions and LayerObject are deleted before the
            ' Layer row. None of them is left pointing at a layer that no longer exists.
            SettingPipesJunctionsDS_Rows = WorkspaceLayersDS.LayerSettingPipesJunctions.Select("LayerID = " & LayerRow.LayerID)
            For Each i As Workspace_Layers_DS.LayerSettingPipesJunctionsRow In SettingPipesJunctionsDS_Rows
                i.Delete()
            Next

            ' second delete the layerObjects

            Dim ObjectDS_Rows As Workspace_Layers_DS.LayerObjectRow()
            ObjectDS_Rows = WorkspaceLayersDS.LayerObject.Select("LayerID = " & LayerRow.LayerID)

            For Each z As Workspace_Layers_DS.LayerObjectRow In ObjectDS_Rows
                z.Delete()
            Next

            ' Dictionary.Remove does not throw for a missing key, so a layer without text, color
            ' map, comparison or alert settings is deleted the same way.
            DisplayTextSpecByLayer.Remove(LayerRow.LayerID)
            ColorMapInfoByLayer.Remove(LayerRow.LayerID)
            ScenarioComparisonSpecByLayer.Remove(LayerRow.LayerID)
            DesignAlertSpecByLayer.Remove(LayerRow.LayerID)

            LayerRow.Delete()
            ' AcceptChanges commits the deletions, removing the rows from their tables instead of
            ' leaving them marked as deleted.
            WorkspaceLayersDS.AcceptChanges()

            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

#End Region

End Module
