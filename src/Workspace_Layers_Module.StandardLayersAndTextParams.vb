' Styles the workspace diagram from layer data, and keeps per-layer display-text settings in step
' with the current selections. ApplyPipeAndJunctionLayersStandard gathers the visible objects of
' visible pipe-type layers into the combined settings table, with the first layer in sort order
' winning. It then resets every pipe, junction and annotation to hidden and re-shows and restyles
' those objects from that table, using setJctImage for junction icons. The membership queries read
' visible LayerObject rows. LayerUpdateSelectedTextParameters uses them to fill the shared current
' tag and parameter collections, then writes those collections into the layer's
' DisplayTextSpecByLayer entry before re-applying text. A unit-system change refreshes parameter
' units on category-0 layers and re-applies text the same way.
Option Strict On
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Grid
Imports ProtoTemp_Mod

Partial Module Workspace_Layers_Module

    ''' <summary>
    ''' Works in two passes. The first builds one settings row per object type and tag from the
    ''' visible layers. The second hides every diagram object and then shows and styles only the
    ''' objects that have a row, unless the simplified view is on. Diagram redraws are held off for
    ''' the second pass and restored in Finally.
    ''' </summary>
    Sub ApplyPipeAndJunctionLayersStandard()
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The table is cleared first so that the first-seen rule below reflects only the
            ' current layers and their current order.
            WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.Rows.Clear()
            LayersPipeAndJunctionsInUse = True

            'create temporary layer style table
            Dim Rows() As System.Data.DataRow = WorkspaceLayersDS.Layer.Select("", "layersort asc")
            ' Rows come sorted by layersort ascending, so an object listed in several layers takes
            ' its settings from the layer with the lowest layersort. The later duplicates fail the
            ' FindBy check and are ignored.
            For Index As Integer = 0 To Rows.Length - 1
                Dim ActiveLayerRow As Workspace_Layers_DS.LayerRow = CType(Rows(Index), Workspace_Layers_DS.LayerRow)
                ' Only visible layers of the default pipe-type category contribute. Objects found
                ' only in other layers get no row, so they stay hidden after the reset pass.
                If ActiveLayerRow.LayerCategory = ComponentData.FOLDERPIPETYPEDEFAULT And ActiveLayerRow.LayerVisible = True Then
                    ' Picks this layer's junction objects that are themselves marked visible. A
                    ' hidden object in a visible layer contributes nothing.
                    Dim Rows2() As System.Data.DataRow = WorkspaceLayersDS.LayerObject.Select("LayerID = " & CStr(ActiveLayerRow.LayerID) & "and " &
                                "LayerObjectType = " & LayerObjectTypeEnum.LayerObjectTypeJunction & " and visible = True ")
                    For Index2 As Integer = 0 To Rows2.Length - 1
                        Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow = CType(Rows2(Index2), Workspace_Layers_DS.LayerObjectRow)
                        ' The lookup is by the (object type, tag) pair. Nothing means no earlier
                        ' layer has already claimed this junction.
                        If WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.FindByObjectTypeObjectTag(CInt(LayerObjectTypeEnum.LayerObjectTypeJunction), LayerObjectRow.LayerObjectTag) Is Nothing Then
                            ' The row takes color and size from the object itself, but all
                            ' variance settings from the owning layer.
                            WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.AddLayerSettingPipesJunctionsCombinedRow(LayerObjectTypeEnum.LayerObjectTypeJunction, LayerObjectRow.LayerObjectTag, LayerObjectRow.Color, LayerObjectRow.Size, ActiveLayerRow.VarianceEnabled, ActiveLayerRow.CustomVarianceEnabled, ActiveLayerRow.VarianceMinimumThickness, ActiveLayerRow.VarianceMaximumThickness, ActiveLayerRow.VarianceMinimumDiameter, ActiveLayerRow.VarianceMaximumDiameter, ActiveLayerRow.VarianceDiameterUnits)
                        End If
                    Next Index2
                    ' The same pass is repeated for the layer's visible pipes. Each pipe is keyed
                    ' by type and tag, so a pipe and a junction with the same tag do not clash.
                    Rows2 = WorkspaceLayersDS.LayerObject.Select("LayerID = " & CStr(ActiveLayerRow.LayerID) & "and " &
                                "LayerObjectType = " & LayerObjectTypeEnum.LayerObjectTypePipe & " and visible = True ")
                    For Index2 As Integer = 0 To Rows2.Length - 1
                        Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow = CType(Rows2(Index2), Workspace_Layers_DS.LayerObjectRow)
                        If WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.FindByObjectTypeObjectTag(CInt(LayerObjectTypeEnum.LayerObjectTypePipe), LayerObjectRow.LayerObjectTag) Is Nothing Then
                            WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.AddLayerSettingPipesJunctionsCombinedRow(LayerObjectTypeEnum.LayerObjectTypePipe, LayerObjectRow.LayerObjectTag, LayerObjectRow.Color, LayerObjectRow.Size, ActiveLayerRow.VarianceEnabled, ActiveLayerRow.CustomVarianceEnabled, ActiveLayerRow.VarianceMinimumThickness, ActiveLayerRow.VarianceMaximumThickness, ActiveLayerRow.VarianceMinimumDiameter, ActiveLayerRow.VarianceMaximumDiameter, ActiveLayerRow.VarianceDiameterUnits)
                        End If
                    Next Index2
                    ' Annotations are gathered the same way. They carry the layer's variance
                    ' fields too, although only the pipe branch below reads them.
                    Rows2 = WorkspaceLayersDS.LayerObject.Select("LayerID = " & CStr(ActiveLayerRow.LayerID) & "and " &
                                "LayerObjectType = " & LayerObjectTypeEnum.LayerObjectTypeAnnotation & " and visible = True ")
                    For Index2 As Integer = 0 To Rows2.Length - 1
                        Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow = CType(Rows2(Index2), Workspace_Layers_DS.LayerObjectRow)
                        If WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.FindByObjectTypeObjectTag(CInt(LayerObjectTypeEnum.LayerObjectTypeAnnotation), LayerObjectRow.LayerObjectTag) Is Nothing Then
                            WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.AddLayerSettingPipesJunctionsCombinedRow(LayerObjectTypeEnum.LayerObjectTypeAnnotation, LayerObjectRow.LayerObjectTag, LayerObjectRow.Color, LayerObjectRow.Size, ActiveLayerRow.VarianceEnabled, ActiveLayerRow.CustomVarianceEnabled, ActiveLayerRow.VarianceMinimumThickness, ActiveLayerRow.VarianceMaximumThickness, ActiveLayerRow.VarianceMinimumDiameter, ActiveLayerRow.VarianceMaximumDiameter, ActiveLayerRow.VarianceDiameterUnits)
                        End If
                    Next Index2
                End If
            Next Index

            ' Held off until Finally, so the many property changes below do not each trigger a
            ' redraw.
            FORMWorkspace.DiagramWS.Document.SuspendsUpdates = True

            'Apply layer style to all pipes
            Dim MinDiameter As Double
            Dim MaxDiameter As Double
            ' Reset pass over pipe indices 1 to MaxPipeIndex: a transparent color, no blend,
            ' thickness -1 and hidden. In simplified view only the label is re-shown, because the
            ' styling loop below is skipped in that case.
            For J = 1 To MaxPipeIndex
                PipeObj(J).GoPipe.LayerColor = Color.Transparent
                PipeObj(J).GoPipe.ColorBlend = Nothing
                PipeObj(J).GoPipe.LayerThickness = -1
                PipeObj(J).GoPipe.VisibleInLayer = False
                PipeObj(J).GoPipe.AFTLabel.Visible = False
                If LayersUseSimplifiedView = True Then PipeObj(J).GoPipe.AFTLabel.Visible = True
            Next J

            ' Junctions are hidden as well. In simplified view each one gets the size at
            ' JunctionSizes(4) and its type's default color through setJctImage with -1.
            For J = 1 To MaxJctIndex
                JctObj(J).GoJunction.VisibleInLayer = False
                JctObj(J).GoJunction.AFTLabel.Visible = False
                If LayersUseSimplifiedView = True Then
                    JctObj(J).GoJunction.AFTLabel.Visible = True
                    JctObj(J).ImageSize = JunctionSizes(4)
                    setJctImage(JctObj(J), -1)
                End If
            Next J

            'Apply layer style to annotations
            For J = 1 To AnnotationMgr.NumAnnotations
                ' Every annotation is hidden first. In simplified view the ones shown in the
                ' current scenario are re-shown at once.
                AnnotationMgr.Annotation(J).GoAnnotation.Visible = False
                If LayersUseSimplifiedView = True AndAlso AnnotationMgr.IsAnnotationShownInCurrentScenario(AnnotationMgr.Annotation(J)) Then
                    AnnotationMgr.Annotation(J).GoAnnotation.Visible = True
                End If
                ' Graph annotations also need HideAnnotation and ShowAnnotation besides the
                ' Visible flag, so both are called.
                If TypeOf AnnotationMgr.Annotation(J).GoAnnotation Is Graphics.AFTView_GraphAnnotation Then
                    CType(AnnotationMgr.Annotation(J).GoAnnotation, Graphics.AFTView_GraphAnnotation).HideAnnotation()
                    If LayersUseSimplifiedView = True AndAlso AnnotationMgr.IsAnnotationShownInCurrentScenario(AnnotationMgr.Annotation(J)) Then
                        CType(AnnotationMgr.Annotation(J).GoAnnotation, Graphics.AFTView_GraphAnnotation).ShowAnnotation()
                    End If
                End If
            Next

            Dim VarianceMinimumThickness As Double
            Dim VarianceMaximumThickness As Double
            ' After AcceptChanges the rows are Unchanged, so LayerSetting.Delete below only marks
            ' a row Deleted instead of removing it. This keeps the For Each over Rows from
            ' changing the collection while it runs.
            WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.AcceptChanges()

            If LayersUseSimplifiedView = False Then
                ' Each combined row styles exactly one diagram object. Which branch runs is chosen
                ' by the row's ObjectType.
                For Each LayerSetting As Workspace_Layers_DS.LayerSettingPipesJunctionsCombinedRow In WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.Rows
                    'set diameter cutoff for variance
                    If LayerSetting.ObjectType = LayerObjectTypeEnum.LayerObjectTypePipe Then
                        ' The preference diameter range is the default, and it is reset for each
                        ' pipe row so an earlier row's custom range does not carry over.
                        MinDiameter = WorkspacePref.MinDiameter
                        MaxDiameter = WorkspacePref.MaxDiameter
                        If LayerSetting.CustomVarianceEnabled = True Then
                            Try
                                Dim TempMinDiameter As Double = CDouble(LayerSetting.VarianceMinimumDiameter)
                                Dim TempMaxDiameter As Double = CDouble(LayerSetting.VarianceMaximumDiameter)
                                ' A custom range is used only when units are chosen and max
                                ' exceeds min. Otherwise the preference range stays in effect.
                                ' A failed conversion is swallowed and also leaves the
                                ' preference range.
                                If LayerSetting.VarianceDiameterUnits <> ComponentData.PARAMETER_UNITTYPE_FOR_NONE_CHOICE AndAlso TempMaxDiameter > TempMinDiameter Then
                                    ' Both bounds are converted to feet with the same factor,
                                    ' which lets them compare directly with the pipe diameter that
                                    ' is converted to feet below.
                                    MinDiameter = Units_Mod.Convert_To_Feet(LayerSetting.VarianceDiameterUnits) * TempMinDiameter
                                    MaxDiameter = Units_Mod.Convert_To_Feet(LayerSetting.VarianceDiameterUnits) * TempMaxDiameter
                                End If
                            Catch ex As Exception
                            End Try
                        End If

                        ' The thickness bounds always come from the row, whichever diameter range
                        ' ends up in use.
                        VarianceMinimumThickness = LayerSetting.VarianceMinimumThickness
                        VarianceMaximumThickness = LayerSetting.VarianceMaximumThickness
                        ' Tags that no longer match a pipe give a non-positive index and the row
                        ' is skipped. The pipe then stays hidden from the reset pass.
                        Dim PipeIndex As Integer = PipeIndexFromTag(LayerSetting.ObjectTag)
                        If PipeIndex > 0 Then
                            ' The color is stored as an OLE color integer.
                            PipeObj(PipeIndex).GoPipe.LayerColor = System.Drawing.ColorTranslator.FromOle(CInt(LayerSetting.Color))
                            ' A zero-width diameter range would divide by zero in the
                            ' interpolation below, so such pipes get a fixed thickness of 1. Pipes
                            ' whose ID units are the none choice skip both variance branches.
                            If LayerSetting.VarianceEnabled = True AndAlso MinDiameter = MaxDiameter AndAlso PipeObj(PipeIndex).IDUnits <> ComponentData.PARAMETER_UNITTYPE_FOR_NONE_CHOICE Then
                                PipeObj(PipeIndex).GoPipe.LayerThickness = 1
                            ElseIf LayerSetting.VarianceEnabled = True AndAlso MinDiameter <> Double.PositiveInfinity AndAlso MaxDiameter <> Double.NegativeInfinity AndAlso MaxDiameter <> MinDiameter AndAlso PipeObj(PipeIndex).IDUnits <> ComponentData.PARAMETER_UNITTYPE_FOR_NONE_CHOICE Then
                                ' Thickness grows linearly with diameter and is clamped to the
                                ' range. For example, a range of 0.5 to 2 ft with thickness 1 to 7
                                ' gives a 1.25 ft pipe 1 + 0.75 × (6 / 1.5) = 4. CInt rounds to
                                ' the nearest integer, with halves going to the even number.
                                Dim PipeDiameterFeet As Double = Units_Mod.Convert_To_Feet(PipeObj(PipeIndex).IDUnits) * PipeObj(PipeIndex).ID
                                If PipeDiameterFeet > MaxDiameter Then PipeDiameterFeet = MaxDiameter
                                If PipeDiameterFeet < MinDiameter Then PipeDiameterFeet = MinDiameter
                                PipeObj(PipeIndex).GoPipe.LayerThickness = CInt(VarianceMinimumThickness + (PipeDiameterFeet - MinDiameter) * ((VarianceMaximumThickness - VarianceMinimumThickness) / (MaxDiameter - MinDiameter)))
                            Else
                                ' Without variance, or with an unusable range, the pipe uses the
                                ' object's stored size as its thickness.
                                PipeObj(PipeIndex).GoPipe.LayerThickness = LayerSetting.Size
                            End If
                            ' A pipe whose color is transparent stays hidden from the reset pass.
                            ' Any other color shows both the pipe and its label.
                            If PipeObj(PipeIndex).GoPipe.LayerColor.Equals(Color.Transparent) Then
                            Else
                                PipeObj(PipeIndex).GoPipe.VisibleInLayer = True
                                PipeObj(PipeIndex).GoPipe.AFTLabel.Visible = True
                            End If
                        End If
                    ElseIf LayerSetting.ObjectType = LayerObjectTypeEnum.LayerObjectTypeJunction Then
                        Dim JctIndex As Integer = JctIndexFromTag(LayerSetting.ObjectTag)
                        If JctIndex > 0 Then
                            ' Size is used as an index into JunctionSizes, so it must be a valid
                            ' index there. The stored color goes to setJctImage, which falls back
                            ' to the type default only for -1.
                            JctObj(JctIndex).ImageSize = JunctionSizes(CInt(LayerSetting.Size))
                            JctObj(JctIndex).GoJunction.VisibleInLayer = True
                            JctObj(JctIndex).GoJunction.AFTLabel.Visible = True
                            setJctImage(JctObj(JctIndex), LayerSetting.Color)
                        End If
                    ElseIf LayerSetting.ObjectType = LayerObjectTypeEnum.LayerObjectTypeAnnotation Then
                        ' Annotations are found by ID rather than by index. A missing annotation
                        ' means the settings row is stale.
                        Dim NewAnnotationToSelect As Annotation = AnnotationMgr.GetAnnotationByID(LayerSetting.ObjectTag)
                        If NewAnnotationToSelect IsNot Nothing Then
                            ' An annotation is shown only if it is shown in some scenario and also
                            ' in the current one. Otherwise it stays hidden from the reset pass.
                            If NewAnnotationToSelect.ShowInAllScenarios <> SHOW_IN_NO_SCENARIOS OrElse NewAnnotationToSelect.NumScenariosShown > 0 Then
                                If AnnotationMgr.IsAnnotationShownInCurrentScenario(NewAnnotationToSelect) Then
                                    CType(NewAnnotationToSelect.GoAnnotation, Northwoods.Go.GoObject).Visible = True
                                    If TypeOf NewAnnotationToSelect.GoAnnotation Is Graphics.AFTView_GraphAnnotation Then CType(NewAnnotationToSelect.GoAnnotation, Graphics.AFTView_GraphAnnotation).ShowAnnotation()
                                End If
                            End If
                        Else
                            ' Because the rows were accepted earlier, this only marks the stale
                            ' row. The AcceptChanges after the loop then removes it for good.
                            LayerSetting.Delete()
                        End If
                    Else
                        ' Any other object type pauses in the debugger when one is attached.
                        ' Nothing else is done with the row.
                        Debugger.Break()
                    End If
                Next
            End If
            WorkspaceLayersDS.LayerSettingPipesJunctionsCombined.AcceptChanges()

        Catch ex As Exception
            ' Any failure is shown to the user as text and not rethrown. Finally still resumes
            ' updates, redraws and restores the cursor.
            MsgBox(ex.ToString)

        Finally
            FORMWorkspace.DiagramWS.Document.SuspendsUpdates = False
            FORMWorkspace.DiagramWS.Invalidate()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Picks the color, rotation and icon for a junction. It sets them on the junction's image and
    ''' uses the same color for its workspace label.
    ''' </summary>
    Function setJctImage(ByVal jct As JunctionCommon, ByVal newColor As Integer) As Image
        With jct
            Dim useColor As Color = ComponentData.ToolboxData(.JctType).UserDefaultColor
            ' A color of -1, or the simplified view, keeps the toolbox default color for the
            ' junction type. Any other value is read as an OLE color.
            If newColor = -1 Or LayersUseSimplifiedView = True Then
            Else
                useColor = System.Drawing.ColorTranslator.FromOle(newColor)
            End If
            Dim iRot As RotateFlipType = CType(.IconRotation, RotateFlipType)
            ' A negative stored rotation falls back to the toolbox default rotation for the
            ' junction type.
            If CType(iRot, Integer) < 0 Then iRot = CType(ComponentData.ToolboxData(.JctType).UserDefaultRotation, RotateFlipType)
            'if junction library is empty or it has an icon value of -1 then use the hard coded default icons
            If jct.IconIndex = -1 Then
                .GoJunction.Image.Image = Junction_Mod.GetJunctionIcon(CType(.JctType, JunctionTypeEnum), ComponentData.ToolboxData(.JctType).UserDefaultIcon, iRot, useColor, False)
            Else
                .GoJunction.Image.Image = Junction_Mod.GetJunctionIcon(CType(.JctType, JunctionTypeEnum), jct.IconIndex, iRot, useColor, False)
            End If
            jct.WSLabelColor = useColor
        End With
    End Function

    ''' <summary>
    ''' Returns True as soon as a matching pipe row is marked visible. It returns False when there
    ''' is no row or every matching row is hidden.
    ''' </summary>
    Friend Function PipeExistsInLayer(ByVal LayerID As Integer, ByVal PipeTag As Integer) As Boolean
        Dim ChildRows As System.Data.DataRow() = WorkspaceLayersDS.LayerObject.Select("LayerID = " & CStr(LayerID) & "AND LayerObjectTag = " & CStr(PipeTag) & "AND LayerObjectType = " & CStr(LayerObjectTypeEnum.LayerObjectTypePipe))
        For J = 0 To ChildRows.Length - 1
            Dim LayerObjectTableRow As Workspace_Layers_DS.LayerObjectRow = CType(ChildRows(J), Workspace_Layers_DS.LayerObjectRow)
            If LayerObjectTableRow.Visible = True Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same test as PipeExistsInLayer, but for junction rows of the layer.
    ''' </summary>
    Friend Function JctExistsInLayer(ByVal LayerID As Integer, ByVal JctTag As Integer) As Boolean
        Dim ChildRows As System.Data.DataRow() = WorkspaceLayersDS.LayerObject.Select("LayerID = " & CStr(LayerID) & "AND LayerObjectTag = " & CStr(JctTag) & "AND LayerObjectType = " & CStr(LayerObjectTypeEnum.LayerObjectTypeJunction))
        For J = 0 To ChildRows.Length - 1
            Dim LayerObjectTableRow As Workspace_Layers_DS.LayerObjectRow = CType(ChildRows(J), Workspace_Layers_DS.LayerObjectRow)
            If LayerObjectTableRow.Visible = True Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Collects the tags of the layer's visible pipe rows in table order. No duplicate check is
    ''' made, and an empty list means none were found.
    ''' </summary>
    Friend Function GetAllPipeTagsInLayer(ByVal LayerID As Integer) As List(Of Integer)
        Dim RowsInLayer As New List(Of Integer)
        For Each LayerObjectRow As Workspace_Layers_DS.LayerObjectRow In WorkspaceLayersDS.LayerObject.Rows
            If LayerObjectRow.LayerID = LayerID AndAlso LayerObjectRow.LayerObjectType = LayerObjectTypeEnum.LayerObjectTypePipe AndAlso LayerObjectRow.Visible = True Then
                RowsInLayer.Add(LayerObjectRow.LayerObjectTag)
            End If
        Next
        Return RowsInLayer
    End Function

    ''' <summary>
    ''' Same as GetAllPipeTagsInLayer, but for the layer's visible junction rows.
    ''' </summary>
    Friend Function GetAllJctTagsInLayer(ByVal LayerID As Integer) As List(Of Integer)
        Dim RowsInLayer As New List(Of Integer)
        For Each LayerObjectRow As Workspace_Layers_DS.LayerObjectRow In WorkspaceLayersDS.LayerObject.Rows
            If LayerObjectRow.LayerID = LayerID AndAlso LayerObjectRow.LayerObjectType = LayerObjectTypeEnum.LayerObjectTypeJunction AndAlso LayerObjectRow.Visible = True Then
                RowsInLayer.Add(LayerObjectRow.LayerObjectTag)
            End If
        Next
        Return RowsInLayer
    End Function


    ''' <summary>
    ''' Returns GroupInvalid when the group number maps to no group. Otherwise the first parameter
    ''' whose ID matches decides the result.
    ''' </summary>
    Friend Function IsDTParamValidForApp(ByVal paramID As Integer, ByVal OutputGroup As ComponentData.OutputParamGroupEnum) As ParamValidEnum
        Dim Group As OutputParameter() = ComponentData.GetOutputParamGroupFromGroupNumber(OutputGroup)
        If Group Is Nothing Then Return ParamValidEnum.GroupInvalid

        ' The sign of the ID is dropped, so -5 and 5 match the same parameter.
        paramID = Math.Abs(paramID)
        Dim groupList As New List(Of OutputParameter)
        groupList.AddRange(Group)
        Dim paramsInGroup = groupList.Where(Function(param) param.ID = paramID).Select(Function(param) param)
        If paramsInGroup IsNot Nothing Then
            For Each param As OutputParameter In paramsInGroup
                ' A parameter counts as invalid when its display status is negative, or its
                ' control name is empty or reads UNDEFINED in any letter case.
                If param.DisplayStatus < 0 OrElse String.IsNullOrEmpty(param.OutputCtrlName) _
                OrElse param.OutputCtrlName.ToUpper = "UNDEFINED" Then
                    Return ParamValidEnum.ParamInvalid
                Else
                    Return ParamValidEnum.ParamValid
                End If
            Next
        Else
            Return ParamValidEnum.ParamInvalid
        End If
        ' This is reached when no parameter in the group has the ID.
        Return ParamValidEnum.ParamInvalid
    End Function

    ''' <summary>
    ''' Takes the current layer text spec and applies it to the layer
    ''' </summary>
    ''' <param name="SyncType">
    ''' CurrentLayerObjects: the current pipes/jcts shown in the layer are replaced with the current selected objects.
    ''' CurrentSelectedParameters: the current text parameters are replaced with the selected parameters.
    ''' CurrentAppliedObjects: the currently applied/selected objects/parameters are replaced with the stored values from the layer.
    ''' </param>
    ''' <param name="LayerID">If not supplied or -999, the layer for the currently selected layer is used</param>
    ''' <param name="SkipWorkspaceUpdate">Set to True if you don't want the workspace updated.  Probably won't need its own ever.</param>
    Public Sub LayerUpdateSelectedTextParameters(Optional ByVal SyncType As LayerDisplayTextSyncType = LayerDisplayTextSyncType.CurrentLayerObjects, _
    Optional ByVal LayerID As Integer = -999, _
    Optional ByVal SkipWorkspaceUpdate As Boolean = False, _
    Optional ByVal SettingUpBlank As Boolean = False)

        ' The -999 default is resolved from the focused node of the layer tree, whose Tag must
        ' hold a LayerRow.
        If LayerID = -999 Then LayerID = CType(FORMMDI.WorkspaceLayers.TreeList_Layer.FocusedNode.Tag, Workspace_Layers_DS.LayerRow).LayerID
        ' An empty spec is created on first use, so every later DisplayTextSpecByLayer(LayerID)
        ' lookup in this method finds an entry.
        If DisplayTextSpecByLayer.ContainsKey(LayerID) = False Then DisplayTextSpecByLayer.Add(LayerID, New LayerDisplayTextSpecification)

        ' Clearing all four current collections and jumping to the write-back step leaves the
        ' layer with an empty text spec.
        If SettingUpBlank Then
            CurrentDisplayTextApplyPipeTags.Clear()
            CurrentDisplayTextApplyJctTags.Clear()
            CurrentPipeSelectedParameters.Clear()
            CurrentJctSelectedParameters.Clear()
            GoTo BlankOverrideForConstructor
        End If

        'Update selected objects/parameters based on the specified sync type
        If SyncType = LayerDisplayTextSyncType.CurrentAppliedObjects Then
            'Update the selected objects to the objects that were last applied in the layer
            CurrentDisplayTextApplyPipeTags.Clear()
            ' The applied objects are taken either from the layer's live membership or from the
            ' tags stored in the spec, depending on the spec's flag.
            CurrentDisplayTextApplyJctTags.Clear()
            If DisplayTextSpecByLayer(LayerID).AppliedObjectsSameAsLayerObjects = True Then
                Dim pipetags As List(Of Integer) = GetAllPipeTagsInLayer(LayerID)
                For Each PipeTag In pipetags
                    CurrentDisplayTextApplyPipeTags.Add(PipeTag)
                Next
                Dim jcttags As List(Of Integer) = GetAllJctTagsInLayer(LayerID)
                For Each JctTag In jcttags
                    CurrentDisplayTextApplyJctTags.Add(JctTag)
                Next
            Else
                For Each Key As Integer In DisplayTextSpecByLayer(LayerID).AppliedPipeTags.Keys
                    CurrentDisplayTextApplyPipeTags.Add(Key)
                Next
                For Each Key As Integer In DisplayTextSpecByLayer(LayerID).AppliedJctTags.Keys
                    CurrentDisplayTextApplyJctTags.Add(Key)
                Next
            End If

        ElseIf SyncType = LayerDisplayTextSyncType.CurrentSelectedParameters Then
            'Update the selected parameters to the parameters that were last applied in the layer
            CurrentPipeSelectedParameters.Clear()
            CurrentJctSelectedParameters.Clear()
            ' The current parameter lists are rebuilt from the layer's stored combinations. The
            ' write-back step below then rebuilds the layer's lists from these.
            For Each ParamComb In DisplayTextSpecByLayer(LayerID).PipeParameterCombinations
                CurrentPipeSelectedParameters.Add(New ParameterCombination(ParamComb))
            Next
            For Each ParamComb In DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations
                CurrentJctSelectedParameters.Add(New ParameterCombination(ParamComb))
            Next

        ElseIf SyncType = LayerDisplayTextSyncType.CurrentLayerObjects Then
            'Update the selected objects to the pipes/junctions currently in the layer
            If DisplayTextSpecByLayer(LayerID).AppliedObjectsSameAsLayerObjects = True Then
                CurrentDisplayTextApplyPipeTags.Clear()
                CurrentDisplayTextApplyJctTags.Clear()
                Dim pipetags As List(Of Integer) = GetAllPipeTagsInLayer(LayerID)
                For Each PipeTag In pipetags
                    CurrentDisplayTextApplyPipeTags.Add(PipeTag)
                Next
                Dim jcttags As List(Of Integer) = GetAllJctTagsInLayer(LayerID)
                For Each JctTag In jcttags
                    CurrentDisplayTextApplyJctTags.Add(JctTag)
                Next
            End If

        ElseIf SyncType = LayerDisplayTextSyncType.SelectedWorkspaceObjects Then
            ' Unlike the CurrentLayerObjects case, this reloads the layer's visible pipes and
            ' junctions whatever the spec's flag says.
            CurrentDisplayTextApplyPipeTags.Clear()
            CurrentDisplayTextApplyJctTags.Clear()
            Dim pipetags As List(Of Integer) = GetAllPipeTagsInLayer(LayerID)
            For Each PipeTag In pipetags
                CurrentDisplayTextApplyPipeTags.Add(PipeTag)
            Next
            Dim jcttags As List(Of Integer) = GetAllJctTagsInLayer(LayerID)
            For Each JctTag In jcttags
                CurrentDisplayTextApplyJctTags.Add(JctTag)
            Next

        End If

' Every path, including the blank setup, ends here and overwrites the layer's spec from the
' current collections.
BlankOverrideForConstructor:

        'Set the layer parameters to the current text parameters
        DisplayTextSpecByLayer(LayerID).PipeParameterCombinations.Clear()
        For Each ParamComb In CurrentPipeSelectedParameters
            DisplayTextSpecByLayer(LayerID).PipeParameterCombinations.Add(New ParameterCombination(ParamComb))
        Next
        DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations.Clear()
        For Each ParamComb In CurrentJctSelectedParameters
            DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations.Add(New ParameterCombination(ParamComb))
        Next

        'Set the layer pipes and junctions to the current selected objects on the workspace
        DisplayTextSpecByLayer(LayerID).AppliedPipeTags.Clear()
        ' Each applied tag is stored with a new ObjectDisplayText built from True and that tag.
        For Each PipeTag In CurrentDisplayTextApplyPipeTags
            DisplayTextSpecByLayer(LayerID).AppliedPipeTags.Add(PipeTag, New ObjectDisplayText(True, PipeTag))
        Next
        DisplayTextSpecByLayer(LayerID).AppliedJctTags.Clear()
        For Each JctTag In CurrentDisplayTextApplyJctTags
            ' The workspace is then re-applied for both object types with -1, unless
            ' SkipWorkspaceUpdate is set.
            DisplayTextSpecByLayer(LayerID).AppliedJctTags.Add(JctTag, New ObjectDisplayText(True, JctTag))
        Next

        'Apply the text parameters to the workspace
        If SkipWorkspaceUpdate = False Then LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, -1)

    End Sub

    ''' <summary>
    ''' Sets the unit-skip flags for the new system. SI units are skipped under English units,
    ''' imperial units under SI, and uncommon units when the filter is Common with no industries
    ''' chosen.
    ''' </summary>
    Friend Sub UpdateAllLayerParametersOnUnitsysChange()
        SkipSIUnits = ComponentData.ParameterData.UnitSystem = Units_Mod.unitsystemEnum.unitsystemEnglish
        SkipImpUnits = ComponentData.ParameterData.UnitSystem = Units_Mod.unitsystemEnum.unitsystemSI
        SkipUncommonUnits = ComponentData.ParameterData.UnitFilter = Units_Mod.unitcommonlevelEnum.unitcommonlevelCommon _
        And ComponentData.ParameterData.UnitIndustries.Count <= 0
        For Each Row As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer
            ' Only layers of category 0 are refreshed. Each is looked up in DisplayTextSpecByLayer
            ' by its LayerID.
            If Row.LayerCategory = 0 Then
                Dim LayerID As Integer = Row.LayerID
                For Each PipeParamComb In DisplayTextSpecByLayer(Row.LayerID).PipeParameterCombinations
                    ' Combinations whose units are "None" are left as they are.
                    If PipeParamComb.Units = "None" Then Continue For
                    UpdateParameterUnitsUnitSysDefaults(PipeParamComb)
                Next
                For Each JctParamComb In DisplayTextSpecByLayer(Row.LayerID).JunctionParameterCombinations
                    If JctParamComb.Units = "None" Then Continue For
                    UpdateParameterUnitsUnitSysDefaults(JctParamComb)
                Next
            End If
        Next
        ' Text is re-applied once, for both object types, after all the layers have been updated.
        LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, -1)
    End Sub

End Module 'Workspace_Layers
