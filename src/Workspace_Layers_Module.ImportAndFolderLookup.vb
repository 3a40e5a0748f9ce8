Partial Module Workspace_Layers_Module

#Region "Applying Layer Info"

    ''' <summary>
    ''' Opens the cancel form and locks the main UI for an import. Every call must be matched by
    ''' LayersImportFinished, the only place that unlocks these controls and windows.
    ''' InitialAnalysis only changes the message shown.
    ''' </summary>
    Private Sub LayersImportStarted(Optional InitialAnalysis As Boolean = False)

        formCancel = New Cancel_Form

        formCancel.Show()
        Dim CancelText As String = "Importing visual settings to Workspace Layers. This may take a minute..."
        If InitialAnalysis Then CancelText = "Analyzing selected scenarios to determine number of layers to import. One moment..."
        formCancel.ShowGenericMessage(AFTAppName, CancelText, False)
        formCancel.BringToFront()
        formCancel.TopMost = True

        ' LayersImported stays False until LayersImportFinished runs, so an import that never
        ' finishes is not counted as done.
        LayersImported = False
        LayersImportInProgress = True

        '---v clicking the import button launches the wizard (async) so cursor control is nec for ACAT
        formCancel.Cursor = Cursors.WaitCursor
        ' The controls and docked windows disabled here must match the list re-enabled in
        ' LayersImportFinished. Anything added to only one list either stays locked or is never
        ' locked.
        FORMWorkspace.Enabled = False
        FORMMDIControls.Enabled = False
        AFTBarModule.AFTBarEnable(FORMMDI.ts_Main, False)
        AFTBarModule.AFTBarEnable(FORMMDI.tsb_Common, False)
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False

    End Sub
    ''' <summary>
    ''' Clears the in-progress flag, marks layers as imported and unlocks what LayersImportStarted
    ''' locked. LayersImportStarted must have run first, because formCancel's cursor is set here.
    ''' </summary>
    Private Sub LayersImportFinished(Optional InitialAnalysis As Boolean = False)

        LayersImportInProgress = False
        LayersImported = True

        '---v clicking the import button launches the wizard (async) so cursor control is nec for ACAT
        formCancel.Cursor = Cursors.Default
        FORMWorkspace.Enabled = True
        FORMMDIControls.Enabled = True
        AFTBarModule.AFTBarEnable(FORMMDI.ts_Main, True)
        AFTBarModule.AFTBarEnable(FORMMDI.tsb_Common, True)
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True

        ' Text parameters are applied only after a real import, not after the initial scenario
        ' analysis.
        If Not InitialAnalysis Then
            LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1)
        End If

        'Used to just hide the form but the construction process is so quick that the backcolor wasn't applied
        '    before new form was shown to fix:  Remove the form completely
        If Not formCancel Is Nothing Then
            formCancel.Close()
        End If

    End Sub

    ''' <summary>
    ''' create a layer for the imported color map with its default ColorMapInfo in ColorMapInfoByLayer keyed by the new layer ID
    ''' </summary>
    ''' <param name="LocalInfo">the imported ColorMapInfo</param>
    ''' <param name="ScenarioPath">used to create the layer title</param>
    Friend Sub CreateImportedColorMapLayer(ByVal LocalInfo As Graphics.ColorMapInfo, ByVal ScenarioPath As String)
        ' The new layer starts hidden, and AcceptChanges commits that so the row carries no
        ' pending change.
        Dim NewLayer As Workspace_Layers_DS.LayerRow = LayerInsert("[Imported '" & ScenarioPath & "' Color Map]", LayerCategoryEnum.ColorResultsAnimations, _
                                                                                                                False, False, False, False, False, False)
        NewLayer.LayerVisible = False
        WorkspaceLayersDS.AcceptChanges()
        ' Dictionary.Add throws if this layer ID is already a key, so each imported color map
        ' needs a new layer.
        ColorMapInfoByLayer.Add(NewLayer.LayerID, LocalInfo)
    End Sub

    ''' <summary>
    ''' If the required conditions are met, ask the user if they want to start the Import Workspace Layers Wizard
    ''' </summary>
    ''' <returns>True if the user chooses "Yes"</returns>
    ''' <remarks>does not pass false for LayersImported based on imports in the flyout</remarks>
    Friend Function PromptUserToImportLayersOnSave() As Boolean
        ' Returns True only when the user answers Yes, and then the flags are left alone so the
        ' wizard can run. Every other path clears the flags and returns False (the function's
        ' default value), so neither the prompt nor the flyout is offered again for this model.
        If IsOldModel And Not LayersImported Then
            Dim MessageStr As String _
            = "This model was created before Workspace Layers were introduced, and may have visual settings that have not been carried over. " & _
            "The Workspace Layers Import Assistant may help to preserve some or all of these visual settings." & _
            vbNewLine & vbNewLine & "NOTE: saving without using the assistant means some visual settings will be lost." & _
            vbNewLine & vbNewLine & "Would you like to open the Workspace Layers Import Assistant?"
            Dim Result As DialogResult = MessageBox.Show(FORMMDI, MessageStr, " " & GetAppNameFromNumber(GetAppNumber("")) & " " & GetAppVersion(""), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If Result = DialogResult.Yes Then
                Return True
            End If
        End If

        'so that the flyout won't re-appear
        IsOldModel = False
        LayersImported = True
        CanShowLayersImportFlyout = False
        FORMMDI.WorkspaceLayers.HideImportInfoFlyout()
    End Function

    ''' <summary>
    ''' Ask the user if they want to create a backup of the old
    ''' model file before saving with a new version number
    ''' </summary>
    Friend Sub PromptUserToCreateBackup()
        ' With the "##" format, a version of 8 gives ".bak_A8", and a version of 0 adds no digits
        ' at all. The message below uses the same variable, so the extension it names matches the
        ' file that is created.
        Dim BackupFileExt As String = ".bak_A" & OriginalFileVersion.ToString("##")
        Dim MessageStr As String _
        = ProjectName & " was created in " & GetAppNameFromNumber(OriginalFileAppNum) & " " & OriginalFileVersion & _
        ", and may have some incompatible data/settings with this version." & vbNewLine & vbNewLine & _
        "Would you like to create a backup of this model before continuing? (A copy of the original file will be created with the extension '" & BackupFileExt & "')"
        Dim Result As DialogResult = ShowMessage(MessageStr, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))

        If Result = DialogResult.Yes Then
            'copy the project file
            FileCopy(ProjectPathName, ProjectPathNameNoExt() & BackupFileExt)
            BackupCreated = True
        End If

    End Sub

    ''' <summary>
    ''' converts a number read from the TextFieldParser text into an Arrow Value
    ''' </summary>
    ''' <param name="value">the number from a text file indicating the type of operator enumerator</param>
    ''' <returns>the ColorMapInfo.Operators enumerator that corresponds to the given value</returns>
    ''' <remarks>since the number and order of enumerators differ, can't just convert the number to the enumerator</remarks>
    Friend Function GetColorMapOperatorFromInteger(ByVal value As Integer) As Graphics.ColorMapInfo.Operators
        ' This is an explicit mapping of file values 0–4. Any other value matches no case, and the
        ' function then returns the enum's zero value rather than raising an error.
        Select Case value
            Case 0 : Return Graphics.ColorMapInfo.Operators.LessThan
            Case 1 : Return Graphics.ColorMapInfo.Operators.LessThanEqual
            Case 2 : Return Graphics.ColorMapInfo.Operators.Equal
            Case 3 : Return Graphics.ColorMapInfo.Operators.GreaterThanEqual
            Case 4 : Return Graphics.ColorMapInfo.Operators.GreaterThan
        End Select
    End Function

#End Region

#Region "Scenario Comparison"

    ''' <summary>
    ''' Only category 2 layers that already have a spec are flagged. Other layers, and layers with
    ''' no spec, are skipped. The sort order given to Select does not change the result.
    ''' </summary>
    Friend Sub SetAllScenarioComparisonLayersReloadFlag()
        For Each LayerRow As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Select("", "layersort asc")
            Dim LocalID As Integer = LayerRow.LayerID
            If LayerRow.LayerCategory = 2 AndAlso ScenarioComparisonSpecByLayer.ContainsKey(LocalID) Then
                ScenarioComparisonSpecByLayer(LocalID).ReloadDifferences = True
            End If
        Next
    End Sub


    ''' <summary>
    ''' No layer ID here may already be in ScenarioComparisonSpecByLayer, because Add throws on a
    ''' duplicate key. The spec's LayerID is filled from the dictionary key after construction.
    ''' </summary>
    Friend Sub LayerSCParseDataStrings(ByVal SCStringsByLayerID As Dictionary(Of Integer, String), Optional ByVal FromLTF As Boolean = False)
        For Each SCLayerID As Integer In SCStringsByLayerID.Keys
            ScenarioComparisonSpecByLayer.Add(SCLayerID, New LayerScenarioComparisonSpec(SCStringsByLayerID(SCLayerID)))
            ScenarioComparisonSpecByLayer(SCLayerID).LayerID = SCLayerID

            ' With FromLTF, the layer row must already exist in WorkspaceLayersDS. It is hidden
            ' and the change is committed at once.
            If FromLTF Then
                'simulates previous behavior - only one sc layer can be loaded at a time, not shared with color map etc.
                'Plus we don't need to do the whole hide all layers except the selection thing
                Dim PlainSpecLayerRow As Workspace_Layers_DS.LayerRow = WorkspaceLayersDS.Layer.FindByLayerID(SCLayerID)
                PlainSpecLayerRow.LayerVisible = False
                WorkspaceLayersDS.AcceptChanges()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns False when there is no current scenario comparison layer (an ID below 0) or that
    ''' layer has no parsed spec. Colors are applied only when both exist.
    ''' </summary>
    Friend Function ApplyScenarioComparisonLayer() As Boolean
        Dim SCLayerID As Integer = FORMMDI.WorkspaceLayers.CurrentScenarioComparisonLayerID()
        If SCLayerID > -1 AndAlso ScenarioComparisonSpecByLayer.ContainsKey(SCLayerID) Then
            ScenarioComparisonSpecByLayer(SCLayerID).ApplyColors()
            Return True
        Else
            Return False
        End If

    End Function

#End Region

#Region "Design Alert"

    ''' <summary>
    ''' The scenario comparison parser's rules apply here too. A layer ID already present makes Add
    ''' throw, and with FromLTF the layer row must exist so it can be hidden.
    ''' </summary>
    Friend Sub LayerDAParseDataStrings(ByVal DAStringsByLayerID As Dictionary(Of Integer, String), Optional ByVal FromLTF As Boolean = False)
        'to accommodate comparison of alerts for ancestors and scenarios, providing the 'imported legend' is the same
        For Each DALayerID As Integer In DAStringsByLayerID.Keys
            DesignAlertSpecByLayer.Add(DALayerID, New LayerDesignAlertSpec(DAStringsByLayerID(DALayerID)))
            If FromLTF Then
                'simulates previous behavior - only one da layer can be loaded at a time, not shared with color map etc.
                'plus we don't need to hide all layers except the selection procedure here
                Dim PlainSpecLayerRow As Workspace_Layers_DS.LayerRow = WorkspaceLayersDS.Layer.FindByLayerID(DALayerID)
                PlainSpecLayerRow.LayerVisible = False
                WorkspaceLayersDS.AcceptChanges()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Colors are applied before the legend is loaded and placed. Returns False, changing nothing,
    ''' when there is no current design alert layer or it has no spec.
    ''' </summary>
    Friend Function ApplyDesignAlertLayer() As Boolean
        Dim DALayerID As Integer = FORMMDI.WorkspaceLayers.CurrentDesignAlertLayerID()
        If DALayerID > -1 AndAlso DesignAlertSpecByLayer.ContainsKey(DALayerID) Then
            DesignAlertSpecByLayer(DALayerID).ApplyColors()
            DesignAlertSpecByLayer(DALayerID).LoadAndPlaceLegend()
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Text Parameters - Select Layers as Types by AttributeSpec"

    ''' <summary>
    ''' Branch and pump junctions share icon 8. Every other junction type gets 1.
    ''' </summary>
    Friend Function DefaultJunctionIcon(ByVal JctType As JunctionTypeEnum) As Integer
        Select Case JctType
            Case JunctionTypeEnum.BRANCH : Return 8
            Case JunctionTypeEnum.PUMP : Return 8
            Case Else : Return 1
        End Select
    End Function

#End Region

#Region "WorkspaceLayers Object Model & Variable Storage"

    ''' <summary>
    ''' find the layers folder with a matching id, even if it is owned temporarily by other folders
    ''' </summary>
    ''' <param name="FolderID">the folder id to search for</param>
    ''' <returns>if no match is found, return a LayersFolder object initialized to an invalid value</returns>
    ''' <remarks>this function does not use the LayerIDToTempMappedAncestor dictionary</remarks>
    Friend Function GetFolderByID(ByVal FolderID As Integer) As LayersFolder
        ' The first folder with a matching ID is returned. A miss returns a new LayersFolder(-1)
        ' that is not in FolderCollection. Callers therefore never get Nothing, and changes made
        ' to that returned object are not kept.
        For Each LocalFolder As LayersFolder In FORMMDI.WorkspaceLayers.FolderCollection
            If LocalFolder.FolderID = FolderID Then Return LocalFolder
        Next
        Return New LayersFolder(-1)
    End Function

    ''' <summary>
    ''' uses LayersFolder.GetLayerIDsInFolder to find the layers folder that contains the passed layer ID; GetLayerIDsInFolder
    ''' is updated with temporary ancestry between per behabior change for v8.07 allowing a layer to be in more than one folder
    ''' </summary>
    ''' <param name="LayerID"></param>
    ''' <returns></returns>
    ''' <remarks>does not use LayerIDToTempMappedAncestor</remarks>
    Friend Function GetFolderByLayerID(ByVal LayerID As Integer) As LayersFolder
        ' A layer may sit in more than one folder. The first match in FolderCollection order is
        ' returned.
        For Each LocalFolder As LayersFolder In FORMMDI.WorkspaceLayers.FolderCollection
            If LocalFolder.GetLayerIDsInFolder.Contains(LayerID) Then Return LocalFolder
        Next
        Return New LayersFolder(-1) 'just in case it's missing; tried returning Nothing but inline If caused a 'cannot convert Nothing' error
    End Function

    ''' <summary>
    ''' uses LayersFolder.GetLayerIDsInFolder to get a list of each parent folder recursively from the folder 
    ''' that directly contains the layer ID passed
    ''' </summary>
    ''' <param name="LayerID"></param>
    ''' <returns></returns>
    ''' <remarks>does not use LayerIDToTempMappedAncestor</remarks>
    Friend Function GetLayerAncestryFolderIDs(ByVal LayerID As Integer) As List(Of Integer)
        ' Walks upward one folder at a time. The folder holding the current ID is recorded, its ID
        ' becomes the next one searched for, and the scan restarts from the start of
        ' FolderCollection. The result lists the nearest folder first and the root-level folder
        ' last, and is empty if no folder holds the layer. For example, layer 12 in folder 30,
        ' folder 30 in folder 5, and folder 5 in none gives {30, 5}. Folder containment must not
        ' form a cycle, or the loop never ends.
        Dim AncestryList As New List(Of Integer)
        Dim rootfound As Boolean = False
        Dim ContainingFolderID As Integer = LayerID
        While Not rootfound
            For Each LocalFolder As LayersFolder In FORMMDI.WorkspaceLayers.FolderCollection
                If LocalFolder.GetLayerIDsInFolder.Contains(ContainingFolderID) Then
                    AncestryList.Add(LocalFolder.FolderID)
                    ContainingFolderID = LocalFolder.FolderID
                    ' The GoTo leaves the For Each before rootfound is set, so the While goes
                    ' round again with the parent's ID.
                    GoTo SkipLabel
                End If
            Next
            rootfound = True
SkipLabel:
        End While
        Return AncestryList
    End Function

    ''' <summary>
    ''' The original parent folders can be relied on via the XML database file, which gets changed during application processing
    '''
    ''' LayerIDToTempMappedAncestor templorarily establishes folder ancestry at the time the scenario first root level category folder;
    '''
    ''' Scenario Comparison and Design Alert don't have the same problem, because they temporarily move a single layer to the root
    ''' but are not respected as folder ancestry mappings themselves - instead they reference their respective cascade dictionaries: 
    ''' ScenarioComparisonSpecByLayer and DesignAlertSpecByLayer
    ''' reset the temporary mapped ancestors so hidden layers in the second (ColorMapInfo UI) tree can be moved between folders 
    ''' while processing the secondary tree to show color map layers
    ''' </summary>
    ''' <remarks>Must not be called while processing the secondary tree to show color map layers or those folders will be cleared 
    ''' of their color map layers. LayerIDToTempMappedAncestor must not be nothing, and should have at least 2 keys, or just 1 which 
    ''' referred to itself rather than a parent (must be called after RestorePersistentLayerAfterTask</remarks>
    Friend Sub RevertTemporaryAncestryMapping()
        ' Does nothing when the dictionary is Nothing or holds exactly one key, and a one-key
        ' dictionary is left in place. An empty dictionary passes this check, removes nothing and
        ' is set to Nothing.
        If LayerIDToTempMappedAncestor Is Nothing OrElse LayerIDToTempMappedAncestor.Keys.Count = 1 Then Exit Sub
        For Each SpecLayer As Integer In LayerIDToTempMappedAncestor.Keys
            ' A folder ID with no match yields the unattached LayersFolder(-1), so that removal
            ' has no effect on FolderCollection.
            Dim LocalFolder As LayersFolder = GetFolderByID(LayerIDToTempMappedAncestor(SpecLayer))
            LocalFolder.RemoveLayerIDFromFolder(SpecLayer)
        Next
        ' Clearing the map makes a second call a no-op.
        LayerIDToTempMappedAncestor = Nothing
    End Sub

#End Region

End Module
