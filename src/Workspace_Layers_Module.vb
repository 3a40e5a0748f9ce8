' Keeps the workspace layer tables in step with the model's pipes, junctions and annotations after
' objects are added, copied, deleted or renumbered. LayerAddOrRemoveItems compares the model with
' the HTPipe, HTJct and HTAnnot tag tables. It gives each layer a LayerObject row for every new
' object, styled from a copied source row, from model colors or from the layer defaults, deletes
' rows of removed objects, and then reapplies the layer displays. Its inputs
' LayerCopiedTagMapPipes, LayerCopiedTagMapJcts, DuplicateSpecial_CopyLayerStyle and the
' UseOldModel color flags are shared state that it clears or resets, so they must be set just
' before each call. LayerRenumberObject moves rows, tag-table keys and display text entries from
' an old number to a new one, keeping the old tag where a parent scenario still uses it.
Partial Module Workspace_Layers_Module


#Region " Import from Workspaces"



    'used for duplicate special: go through layer tables and compare object tags in each layer to scenario, add missing objects to the layer tables using parameters of existing ones
    Public Sub LayerAddOrRemoveItems(BaseLayerOnly As Boolean, Optional OldMorphTag As Integer = -1)
        Dim PipeTagList As New List(Of Integer) 'list of pipe numbers added in scenario
        Dim JctTagList As New List(Of Integer) 'list of junction numbers added in scenario
        Dim AnnotationTagList As New List(Of Integer) 'list of annotation IDs added in scenario
        Dim DeletedPipeNumberList As New List(Of Integer)   'list of pipe numbers deleted from the model
        Dim DeletedJctNumberList As New List(Of Integer)    'list of junction numbers deleted from the model
        Dim DeletedAnnotationList As New List(Of Integer)    'list of annotation numbers deleted from the model

        ' GetTagDictionary(True, True) supplies the keys copied into HTPipeNotInScenario and
        ' HTJctNotInScenario below; tags in those tables are never removed from HTPipe/HTJct or
        ' from any layer, even when the model no longer has the object.
        Dim PipeTagDict As Dictionary(Of Integer, Boolean) = ComponentData.PipeTagRegister.GetTagDictionary(True, True)
        Dim JctTagDict As Dictionary(Of Integer, Boolean) = ComponentData.JctTagRegister.GetTagDictionary(True, True)

        ' Each tag is stored as both key and value, and keys already present are skipped, so
        ' repeated calls do not raise duplicate-key errors.
        For Each Jtag As Integer In JctTagDict.Keys
            If HTJctNotInScenario.ContainsKey(Jtag) Then Continue For
            HTJctNotInScenario.Add(Jtag, Jtag)
        Next

        For Each Ptag As Integer In PipeTagDict.Keys
            If HTPipeNotInScenario.ContainsKey(Ptag) Then Continue For
            HTPipeNotInScenario.Add(Ptag, Ptag)
        Next

        If GlobalDeclarations.JctObj IsNot Nothing Then

            'find any junctions not listed in layer tables and add them
            For M1 As Integer = 1 To GlobalDeclarations.MaxJctIndex
                ' Junctions already in HTJct are known to the layers; each new number is mapped to
                ' its array index and queued in JctTagList so every layer gets a row for it below.
                ' Example: HTJct holds 1 and 2 and the model has 1, 2 and 7, so only 7 is queued.
                If HTJct.ContainsKey(GlobalDeclarations.JctObj(M1).Number) Then Continue For
                HTJct.Add(GlobalDeclarations.JctObj(M1).Number, M1)
                JctTagList.Add(GlobalDeclarations.JctObj(M1).Number)
            Next

            'find any junctions not listed in the list and remove them, BUT don't remove pipes or junctions not in scenario
            For Each JTag As Integer In HTJct.Keys
                ' A tag whose index lookup returns 0 is no longer in the model. Tags are only
                ' collected here because removing keys from HTJct while enumerating its Keys would
                ' fail; removal happens after all scans.
                If Workspace_Mod.JctIndexFromTag(JTag) = 0 Then
                    DeletedJctNumberList.Add(JTag)
                End If
            Next
        End If

        If GlobalDeclarations.PipeObj IsNot Nothing Then
            'find any pipes not listed in layer tables and add them
            For M1 As Integer = 1 To GlobalDeclarations.MaxPipeIndex
                ' Same pass for pipes: new numbers are mapped to their index in HTPipe and queued
                ' in PipeTagList.
                If HTPipe.ContainsKey(GlobalDeclarations.PipeObj(M1).Number) Then Continue For
                HTPipe.Add(GlobalDeclarations.PipeObj(M1).Number, M1)
                PipeTagList.Add(GlobalDeclarations.PipeObj(M1).Number)
            Next

            'find any pipes not listed in the list and remove them, BUT don't remove pipes or junctions not in scenario
            For Each Ptag As Integer In HTPipe.Keys
                ' Pipes whose tag no longer resolves to an index are queued; the actual removal
                ' happens later, outside this enumeration.
                If Workspace_Mod.PipeIndexFromTag(Ptag) = 0 Then
                    DeletedPipeNumberList.Add(Ptag)
                End If
            Next
        End If

        'find any annotations not listed in layer tables and add them
        If ComponentData.AnnotationMgr IsNot Nothing Then
            ' Annotations with no positive ID get one before the tables are compared, because IDs
            ' are the keys of HTAnnot and of the layer rows. GetMaxID is called again for each
            ' annotation rather than once, so each assignment runs after the IDs given before it.
            For I As Integer = 1 To ComponentData.AnnotationMgr.NumAnnotations
                If ComponentData.AnnotationMgr.Annotation(I).ID <= 0 Then
                    ComponentData.AnnotationMgr.Annotation(I).ID = ComponentData.AnnotationMgr.GetMaxID + 1
                End If
            Next
            For M1 As Integer = 1 To ComponentData.AnnotationMgr.NumAnnotations
                ' New annotation IDs go into HTAnnot with their position and are queued for row
                ' creation in every layer.
                If HTAnnot.ContainsKey(ComponentData.AnnotationMgr.Annotation(M1).ID) Then Continue For
                HTAnnot.Add(ComponentData.AnnotationMgr.Annotation(M1).ID, M1)
                AnnotationTagList.Add(ComponentData.AnnotationMgr.Annotation(M1).ID)
            Next

            'find any annotations not listed in the list and remove them, BUT don't remove annotations not in scenario
            For Each ATag As Integer In HTAnnot.Keys
                ' An ID that the annotation manager can no longer resolve marks a deleted
                ' annotation.
                If ComponentData.AnnotationMgr.GetAnnotationByID(ATag) Is Nothing Then
                    DeletedAnnotationList.Add(ATag)
                End If
            Next
        End If


        ' Pipe and junction tags in the not-in-scenario tables stay in HTPipe/HTJct; annotations
        ' have no such exemption and are always dropped.
        For Each Ptag As Integer In DeletedPipeNumberList
            If HTPipeNotInScenario.Contains(Ptag) Then Continue For
            HTPipe.Remove(Ptag)
        Next


        For Each Jtag As Integer In DeletedJctNumberList
            If HTJctNotInScenario.Contains(Jtag) Then Continue For
            HTJct.Remove(Jtag)
        Next

        For Each Atag As Integer In DeletedAnnotationList
            HTAnnot.Remove(Atag)
        Next


        Dim LayerRow As Workspace_Layers_DS.LayerRow
        Dim LayerSettingsRow As Workspace_Layers_DS.LayerSettingPipesJunctionsRow


        ' Each layer is handled on its own: add rows for queued new objects the layer lacks, then
        ' delete rows for queued removed objects.
        For Each LayerRow In WorkspaceLayersDS.Layer.Rows

            ' The settings row supplies default color, thickness and size. It is read without a
            ' Nothing check whenever a new object falls back to defaults, so each layer needs one.
            LayerSettingsRow = WorkspaceLayersDS.LayerSettingPipesJunctions.FindByLayerID(LayerRow.LayerID)
            ' Only pipes with no row in this layer get one, so a pipe already present keeps its
            ' existing style.
            For Each Ptag As Integer In PipeTagList
                If WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypePipe), Ptag) Is Nothing Then
                    Dim Ptag2 As Integer = 0
                    ' LayerCopiedTagMapPipes maps a new pipe tag to the tag it was copied from;
                    ' with no entry the lookup uses tag 0, which normally finds no row and sends
                    ' the new pipe down the default-style path.
                    If LayerCopiedTagMapPipes.ContainsKey(Ptag) Then
                        Ptag2 = LayerCopiedTagMapPipes(Ptag)
                    End If
                    Dim ObjRow As Workspace_Layers_DS.LayerObjectRow
                    ObjRow = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypePipe), Ptag2)

                    Dim NewRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow()
                    NewRow.LayerID = LayerRow.LayerID
                    NewRow.LayerObjectType = CInt(ComponentData.objtypesEnum.objtypePipe)
                    NewRow.LayerObjectTag = Ptag
                    Dim ObjRowUnMapped As Workspace_Layers_DS.LayerObjectRow = Nothing
                    ' Without a mapped source row, style comes from model colors or layer
                    ' defaults, or, when DuplicateSpecial_CopyLayerStyle is set, from the row of
                    ' the pipe's SourcePipeNumber in this layer.
                    If ObjRow Is Nothing Then
                        If Workspace_Mod.DuplicateSpecial_CopyLayerStyle = False Then
                            ' The pipe's own PipeColor, converted to an OLE color integer, is used
                            ' only while UseOldModelPipeColors is set and the color is not empty.
                            If UseOldModelPipeColors = True And GlobalDeclarations.PipeObj(Workspace_Mod.PipeIndexFromTag(NewRow.LayerObjectTag)).PipeColor <> Color.Empty Then
                                NewRow.Color = ColorTranslator.ToOle(GlobalDeclarations.PipeObj(Workspace_Mod.PipeIndexFromTag(NewRow.LayerObjectTag)).PipeColor)
                            Else
                                NewRow.Color = LayerSettingsRow.PipeColor
                            End If
                            NewRow.Size = LayerSettingsRow.PipeThickness
                            NewRow.Visible = True
                            ' Layer ID 1 always shows new objects; any other layer that is not
                            ' editable gets them hidden.
                            If LayerRow.LayerID <> 1 Then
                                If LayerRow.LayerEditable = False Then
                                    NewRow.Visible = False
                                End If
                            End If
                        Else
                            Dim pindx As Integer = Workspace_Mod.PipeIndexFromTag(NewRow.LayerObjectTag)
                            Dim sourcepindx As Integer = 0
                            Dim sourceptag As Integer = PipeObj(pindx).SourcePipeNumber
                            sourcepindx = Workspace_Mod.PipeIndexFromTag(sourceptag)
                            ' The source tag is used only if it resolves to an index from 1 to
                            ' MaxPipeIndex; an index of 0 means the source pipe is gone, and the
                            ' defaults below apply.
                            If sourcepindx > 0 And sourcepindx <= GlobalDeclarations.MaxPipeIndex Then
                                ObjRowUnMapped = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypePipe), sourceptag)
                            End If
                            If ObjRowUnMapped IsNot Nothing Then
                                NewRow.Color = ObjRowUnMapped.Color
                                NewRow.Size = ObjRowUnMapped.Size
                                NewRow.Visible = ObjRowUnMapped.Visible
                            Else
                                NewRow.Color = LayerSettingsRow.PipeColor
                                NewRow.Size = LayerSettingsRow.PipeThickness
                                NewRow.Visible = True
                            End If
                            ' Applied after the copy, so a non-editable layer other than ID 1
                            ' hides the new pipe even when its source row was visible.
                            If LayerRow.LayerID <> 1 Then
                                If LayerRow.LayerEditable = False Then
                                    NewRow.Visible = False
                                End If
                            End If
                        End If
                    Else
                        ' A mapped source row is copied as is, including its visibility; the hide
                        ' rule for non-editable layers does not apply on this path.
                        NewRow.Color = ObjRow.Color
                        NewRow.Size = ObjRow.Size
                        NewRow.Visible = ObjRow.Visible
                    End If
                    WorkspaceLayersDS.LayerObject.AddLayerObjectRow(NewRow)
                    ' The unmapped source row, when found, stands in for ObjRow so the
                    ' display-text decision below treats it like a mapped source.
                    If ObjRowUnMapped IsNot Nothing Then
                        ObjRow = ObjRowUnMapped
                    End If
                    ' When there is no source row, or the layer category is not 0, display text is
                    ' added only on editable layers; a category-0 layer with a source row follows
                    ' CopiedObjNeedsLabel instead, whether or not it is editable.
                    If ObjRow IsNot Nothing AndAlso LayerSettingsRow.LayerRow.LayerCategory = 0 Then 'only do changes to existing Workspace layer if it's the base or current scenario layer, scenario comparison,design alerts, and ani make adjustments to display of layer, and layers imported from workspaces will not have any display text           
                        If CopiedObjNeedsLabel(ObjRow) Then
                            LayerAddObjectToDisplayTextRecord(ComponentData.objtypesEnum.objtypePipe, Ptag, NewRow.LayerID) 'call this after new row is added
                        End If
                    ElseIf LayerRow.LayerEditable Then    'for imported workspaces only change color and display text if layer is editable
                        LayerAddObjectToDisplayTextRecord(ComponentData.objtypesEnum.objtypePipe, Ptag, NewRow.LayerID)  'call this after new row is added
                    End If
                End If
            Next
            ' Cleared after the first layer's pipe pass, so model pipe colors only style rows in
            ' the first layer of Layer.Rows; later layers use their defaults.
            If UseOldModelPipeColors Then UseOldModelPipeColors = False
            For Each JTag As Integer In JctTagList
                If WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypeJct), JTag) Is Nothing Then
                    Dim Jtag2 As Integer = 0
                    ' Junction sources come from LayerCopiedTagMapJcts first; OldMorphTag is the
                    ' source only when no mapping exists.
                    If LayerCopiedTagMapJcts.ContainsKey(JTag) Then
                        Jtag2 = LayerCopiedTagMapJcts(JTag)
                    ElseIf OldMorphTag > -1 Then    'special case for morphs
                        Jtag2 = OldMorphTag
                    End If
                    Dim ObjRow As Workspace_Layers_DS.LayerObjectRow
                    ObjRow = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypeJct), Jtag2)

                    Dim NewRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                    NewRow.LayerID = LayerRow.LayerID
                    NewRow.LayerObjectType = CInt(ComponentData.objtypesEnum.objtypeJct)
                    NewRow.LayerObjectTag = JTag
                    Dim ObjRowUnMapped As Workspace_Layers_DS.LayerObjectRow = Nothing
                    If ObjRow Is Nothing Then
                        If Workspace_Mod.DuplicateSpecial_CopyLayerStyle = False Then
                            If UseOldModelJctColors = True And GlobalDeclarations.JctObj(Workspace_Mod.JctIndexFromTag(NewRow.LayerObjectTag)).WSLabelColor <> Color.Empty Then
                                NewRow.Color = ColorTranslator.ToOle(GlobalDeclarations.JctObj(Workspace_Mod.JctIndexFromTag(NewRow.LayerObjectTag)).WSLabelColor)
                            ElseIf LayerSettingsRow.JunctionColor = -1 Then
                                NewRow.Color = ColorTranslator.ToOle(ComponentData.ToolboxData(GlobalDeclarations.JctObj(Workspace_Mod.JctIndexFromTag(JTag)).JctType).UserDefaultColor)
                            Else
                                NewRow.Color = LayerSettingsRow.JunctionColor
                            End If

                            NewRow.Size = LayerSettingsRow.JunctionSize
                            NewRow.Visible = True
                            If LayerRow.LayerID <> 1 Then
                                If LayerRow.LayerEditable = False Then
                                    NewRow.Visible = False
                                End If
                            End If
                        Else
                            Dim pindx As Integer = Workspace_Mod.JctIndexFromTag(NewRow.LayerObjectTag)
                            Dim sourcepindx As Integer = 0
                            Dim sourceptag As Integer = JctObj(pindx).SourceJctNumber
                            sourcepindx = Workspace_Mod.JctIndexFromTag(sourceptag)
                            If sourcepindx > 0 And sourcepindx <= GlobalDeclarations.MaxJctIndex Then
                                ObjRowUnMapped = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypeJct), sourceptag)
                            End If
                            If ObjRowUnMapped IsNot Nothing Then
                                NewRow.Color = ObjRowUnMapped.Color
                                NewRow.Size = ObjRowUnMapped.Size
                                NewRow.Visible = ObjRowUnMapped.Visible
                            Else
                                If LayerSettingsRow.JunctionColor = -1 Then
                                    NewRow.Color = ColorTranslator.ToOle(ToolboxData(JctObj(pindx).JctType).UserDefaultColor)
                                Else
                                    NewRow.Color = LayerSettingsRow.JunctionColor
                                End If
                                NewRow.Size = LayerSettingsRow.JunctionSize
                                NewRow.Visible = True
                            End If
                            If LayerRow.LayerID <> 1 Then
                                If LayerRow.LayerEditable = False Then
                                    NewRow.Visible = False
                                End If
                            End If
                        End If
                    Else
                        ' When OldMorphTag is given, a found source row supplies only visibility;
                        ' color is the junction type's toolbox default and size the layer default,
                        ' even if the source came from the tag map.
                        If OldMorphTag = -1 Then        'normal, not for morphs
                            NewRow.Color = ObjRow.Color
                            NewRow.Size = ObjRow.Size
                        Else
                            NewRow.Color = ColorTranslator.ToOle(ComponentData.ToolboxData(GlobalDeclarations.JctObj(Workspace_Mod.JctIndexFromTag(JTag)).JctType).UserDefaultColor)
                            NewRow.Size = LayerSettingsRow.JunctionSize
                        End If


                        NewRow.Visible = ObjRow.Visible
                    End If
                    WorkspaceLayersDS.LayerObject.AddLayerObjectRow(NewRow)
                    If ObjRowUnMapped IsNot Nothing Then
                        ObjRow = ObjRowUnMapped
                    End If

                    If ObjRow IsNot Nothing AndAlso LayerSettingsRow.LayerRow.LayerCategory = 0 Then 'only do changes to existing layer if it's the base or current scenario layer
                        If CopiedObjNeedsLabel(ObjRow) Then
                            LayerAddObjectToDisplayTextRecord(ComponentData.objtypesEnum.objtypeJct, JTag, NewRow.LayerID) 'call this after new row is added
                        End If
                    ElseIf LayerRow.LayerEditable Then
                        LayerAddObjectToDisplayTextRecord(ComponentData.objtypesEnum.objtypeJct, JTag, NewRow.LayerID) 'call this after new row is added
                    End If

                End If
            Next
            ' Cleared after the first layer's junction pass, so model label colors only style
            ' junction rows in the first layer.
            If UseOldModelJctColors Then UseOldModelJctColors = False
            For Each ATag As Integer In AnnotationTagList
                If WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypeAnnotation), ATag) Is Nothing Then
                    Dim NewRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                    NewRow.LayerID = LayerRow.LayerID
                    NewRow.LayerObjectType = CInt(ComponentData.objtypesEnum.objtypeAnnotation)
                    NewRow.LayerObjectTag = ATag
                    ' Annotation rows carry no layer styling, so color and size are stored as 0
                    ' and only visibility matters.
                    NewRow.Color = 0
                    NewRow.Size = 0
                    NewRow.Visible = True
                    If LayerRow.LayerID <> 1 Then
                        If LayerRow.LayerEditable = False Then
                            NewRow.Visible = False
                        End If
                    End If
                    WorkspaceLayersDS.LayerObject.AddLayerObjectRow(NewRow)

                    ' Display text for annotations is added only on editable layers of category 0.
                    If LayerSettingsRow.LayerRow.LayerCategory = 0 And LayerRow.LayerEditable Then 'only do changes to existing layer if it's the base or current scenario layer
                        LayerAddObjectToDisplayTextRecord(ComponentData.objtypesEnum.objtypeAnnotation, ATag, NewRow.LayerID) 'call this after new row is added
                    End If
                End If
            Next

            ' Exempt tags are skipped again here, so layers keep rows of objects that are outside
            ' the current scenario.
            For Each PTag As Integer In DeletedPipeNumberList
                If HTPipeNotInScenario.Contains(PTag) Then Continue For
                Dim PRow As Workspace_Layers_DS.LayerObjectRow
                PRow = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypePipe), PTag)
                ' Delete only marks the row; the display text record is cleared whether or not a
                ' row was found.
                If PRow IsNot Nothing Then PRow.Delete()
                LayerRemoveObjectFromDisplayTextRecord(ComponentData.objtypesEnum.objtypePipe, PTag, LayerRow.LayerID)
            Next

            For Each JTag As Integer In DeletedJctNumberList
                If HTJctNotInScenario.Contains(JTag) Then Continue For
                Dim JRow As Workspace_Layers_DS.LayerObjectRow
                JRow = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypeJct), JTag)
                If JRow IsNot Nothing Then JRow.Delete()
                LayerRemoveObjectFromDisplayTextRecord(ComponentData.objtypesEnum.objtypeJct, JTag, LayerRow.LayerID)
            Next

            ' Annotation rows are deleted without touching display text records.
            For Each ATag As Integer In DeletedAnnotationList
                Dim ARow As Workspace_Layers_DS.LayerObjectRow
                ARow = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(LayerRow.LayerID, CInt(ComponentData.objtypesEnum.objtypeAnnotation), ATag)
                If ARow Is Nothing Then Continue For
                ARow.Delete()
            Next

        Next

        ' AcceptChanges commits this pass: rows marked deleted leave the table and added rows
        ' become unchanged.
        WorkspaceLayersDS.AcceptChanges()
        ' The copy-style flag and the tag maps are single-use and reset here, so a caller has to
        ' set them again before each call.
        Workspace_Mod.DuplicateSpecial_CopyLayerStyle = False

        DuplicateSpecialPipes_SourceTagsByNewTags.Clear()
        DuplicateSpecialJcts_SourceTagsByNewTags.Clear()
        LayerCopiedTagMapJcts.Clear()
        LayerCopiedTagMapPipes.Clear()

        ' The setup form reloads its focused node only when it is open and visible, so it shows
        ' the new rows.
        If GlobalDeclarations.FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup IsNot Nothing Then
            If GlobalDeclarations.FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup.Visible Then
                GlobalDeclarations.FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup.SettingsLoad(GlobalDeclarations.FORMMDI.WorkspaceLayers.TreeList_Layer.FocusedNode)
            End If
        End If

        ' Display is rebuilt after the table changes: layer styling, text parameters for pipes and
        ' junctions, the current color map layer if it has map info, then the scenario comparison
        ' and design alert layers.
        ApplyPipeAndJunctionLayers()
        LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, -1)
        Dim ID As Integer = GlobalDeclarations.FORMMDI.WorkspaceLayers.CurrentColorMapLayerID
        If ID > 0 Then
            If ColorMapInfoByLayer.ContainsKey(ID) Then
                ColorMapInfoByLayer(ID).ApplyMapOrAnimationToWorkspace(False)
                GlobalDeclarations.FORMMDI.WorkspaceLayers.AnimLayerVisibleCheck()
            End If
        End If

        ApplyScenarioComparisonLayer()
        ApplyDesignAlertLayer()


    End Sub


    ''' <summary>
    ''' Decides whether a copy should get a label from its source row's layer text settings. Pipe
    ''' rows are checked against AppliedPipeTags and any other type against AppliedJctTags.
    ''' DisplayTextSpecByLayer is indexed without a ContainsKey check, so the source layer must have
    ''' an entry.
    ''' </summary>
    Private Function CopiedObjNeedsLabel(ObjRow As Workspace_Layers_DS.LayerObjectRow) As Boolean
        Dim HasText As Boolean = False
        If ObjRow.LayerObjectType = CInt(ComponentData.objtypesEnum.objtypePipe) Then
            If DisplayTextSpecByLayer(ObjRow.LayerID).AppliedPipeTags.ContainsKey(ObjRow.LayerObjectTag) = True Then
                HasText = True
            End If
        Else
            If DisplayTextSpecByLayer(ObjRow.LayerID).AppliedJctTags.ContainsKey(ObjRow.LayerObjectTag) = True Then
                HasText = True
            End If
        End If
        ' When AppliedObjectsSameAsLayerObjects is True, a visible source means a label; otherwise
        ' only a source that already has text gets one. Example: flag False, source hidden but tag
        ' 12 in AppliedPipeTags, so the copy is labeled.
        If (ObjRow.Visible = True AndAlso DisplayTextSpecByLayer(ObjRow.LayerID).AppliedObjectsSameAsLayerObjects = True) OrElse (DisplayTextSpecByLayer(ObjRow.LayerID).AppliedObjectsSameAsLayerObjects = False AndAlso HasText = True) Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Moves a pipe or junction from OldNumber to NewNumber in every layer, covering layer rows,
    ''' HTPipe/HTJct, and each layer's display text entries.
    ''' </summary>
    Friend Sub LayerRenumberObject(ByVal OldNumber As Integer, ByVal NewNumber As Integer, ByVal isPipe As Boolean)
        ' An unchanged number needs no work, and OldNumber 0 is ignored.
        If OldNumber = NewNumber Or OldNumber = 0 Then Exit Sub
        For Each LayerRow As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Rows
            ' Rows of this object in this layer under the old number, filtered by tag, type and
            ' layer ID.
            Dim oldrows() As DataRow = WorkspaceLayersDS.LayerObject.Select("LayerObjectTag =" & OldNumber & "AND LayerObjectType =" & If(isPipe, CInt(ComponentData.objtypesEnum.objtypePipe), CInt(ComponentData.objtypesEnum.objtypeJct)) & "AND LayerID =" & LayerRow.LayerID)
            For i As Integer = 0 To oldrows.Length - 1
                Dim oldrow As Workspace_Layers_DS.LayerObjectRow = CType(oldrows(i), Workspace_Layers_DS.LayerObjectRow)
                ' A row is retagged only when the layer has no row for NewNumber yet, which keeps
                ' each tag unique within a layer.
                If Not (WorkspaceLayersDS.LayerObject.Select("LayerObjectTag =" & NewNumber & "AND LayerObjectType =" & If(isPipe, CInt(ComponentData.objtypesEnum.objtypePipe), CInt(ComponentData.objtypesEnum.objtypeJct)) & "AND LayerID =" & LayerRow.LayerID).Count > 0) Then
                    ' HTPipe/HTJct are updated before the row: the old key is dropped and
                    ' NewNumber is added or overwritten with its current array index. In later
                    ' layers the old key is already gone and NewNumber is just refreshed.
                    If (If(isPipe, HTPipe, HTJct)).ContainsKey(oldrow.LayerObjectTag) Then
                        If isPipe Then
                            HTPipe.Remove(oldrow.LayerObjectTag)
                        Else
                            HTJct.Remove(oldrow.LayerObjectTag)
                        End If
                    End If

                    Dim indx As Integer
                    If isPipe Then
                        indx = Workspace_Mod.PipeIndexFromTag(NewNumber)
                    Else
                        indx = Workspace_Mod.JctIndexFromTag(NewNumber)
                    End If
                    If (If(isPipe, HTPipe, HTJct)).ContainsKey(NewNumber) = False Then
                        If isPipe Then
                            HTPipe.Add(NewNumber, indx)
                        Else
                            HTJct.Add(NewNumber, indx)
                        End If
                    Else
                        If isPipe Then
                            HTPipe(NewNumber) = indx
                        Else
                            HTJct(NewNumber) = indx
                        End If
                    End If

                    oldrow.LayerObjectTag = NewNumber
                End If

                ' If a parent scenario still uses OldNumber, a row with the old tag and the same
                ' color, size and visibility is recreated when none remains, so that scenario
                ' keeps its styling. Example: pipe 5 renumbered to 9 in a child scenario leaves
                ' the layer with rows for both 9 and 5.
                If (If(isPipe, ComponentData.PipeTagRegister, ComponentData.JctTagRegister).IsTagUsedInAParentScenario(OldNumber)) Then
                    If (Not (WorkspaceLayersDS.LayerObject.Select("LayerObjectTag =" & OldNumber & "AND LayerObjectType =" & If(isPipe, CInt(ComponentData.objtypesEnum.objtypePipe), CInt(ComponentData.objtypesEnum.objtypeJct)) & "AND LayerID =" & LayerRow.LayerID).Count > 0)) Then
                        Dim ObjRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                        ObjRow.LayerID = LayerRow.LayerID
                        ObjRow.LayerObjectType = If(isPipe, CInt(ComponentData.objtypesEnum.objtypePipe), CInt(ComponentData.objtypesEnum.objtypeJct))
                        ObjRow.LayerObjectTag = OldNumber
                        ObjRow.Color = oldrow.Color
                        ObjRow.Size = oldrow.Size
                        ObjRow.Visible = oldrow.Visible
                        WorkspaceLayersDS.LayerObject.AddLayerObjectRow(ObjRow)
                    End If
                End If

                ' This runs for each old row even when the retag above was skipped, and only for
                ' layers that have a DisplayTextSpecByLayer entry.
                If isPipe Then
                    If DisplayTextSpecByLayer.ContainsKey(LayerRow.LayerID) AndAlso DisplayTextSpecByLayer(LayerRow.LayerID).AppliedPipeTags.ContainsKey(OldNumber) Then    'layer visible only for base, current scenario, and comparison layers
                        'transfer old key values to new key, but if another dependent scenario still uses old key, leave old tag key so it won't disappear from dependent scenario
                        With DisplayTextSpecByLayer(LayerRow.LayerID).AppliedPipeTags
                            If Not .ContainsKey(NewNumber) Then .Add(NewNumber, Nothing)
                            ' The entry for the new key is built from the old entry through New
                            ' ObjectDisplayText and then given NewNumber as its ObjTag.
                            .Item(NewNumber) = New ObjectDisplayText(.Item(OldNumber))
                            .Item(NewNumber).ObjTag = NewNumber
                            If Not ComponentData.PipeTagRegister.IsTagUsedInAParentScenario(OldNumber) Then .Remove(OldNumber)
                        End With
                    End If
                Else
                    If DisplayTextSpecByLayer.ContainsKey(LayerRow.LayerID) AndAlso DisplayTextSpecByLayer(LayerRow.LayerID).AppliedJctTags.ContainsKey(OldNumber) Then   'layer visible only for base, current scenario, and comparison layers
                        'transfer old key values to new key, but if another dependent scenario still uses old key, leave old tag key so it won't disappear from dependent scenario
                        With DisplayTextSpecByLayer(LayerRow.LayerID).AppliedJctTags
                            If Not .ContainsKey(NewNumber) Then .Add(NewNumber, Nothing)
                            .Item(NewNumber) = New ObjectDisplayText(.Item(OldNumber))
                            .Item(NewNumber).ObjTag = NewNumber
                            If Not ComponentData.JctTagRegister.IsTagUsedInAParentScenario(OldNumber) Then .Remove(OldNumber)
                        End With
                    End If
                End If

            Next
        Next
    End Sub


    ''' <summary>
    ''' Called after layer tables change; forwards to ApplyPipeAndJunctionLayersStandard.
    ''' </summary>
    Public Sub ApplyPipeAndJunctionLayers()
        ApplyPipeAndJunctionLayersStandard()
    End Sub


#End Region


End Module
