Partial Module Workspace_Layers_Module

    Friend Sub ReadAllLayers(ByRef FileNum As Integer, ByRef ErrLocation As String, Optional ByRef OnConversion As Boolean = False, Optional ByVal ReadFromLTF As Boolean = False, Optional ByVal ReadFromExistingModel As Boolean = False)
        Dim i As Integer
        Dim NumLines As Integer
        Dim LineFromFile As String

        Dim LayerDataLine As String
        Dim DataLines() As String
        Dim Pieces(), Item As String
        Dim FileVersion, LayerCount As Integer
        Dim LayerID As Integer
        Dim NextLTFLayerID As Integer

        Dim NewID As Integer
        Dim NewToOldLayerIDs, OldToNewLayerIDs As New Dictionary(Of Integer, Integer)
        ' = UpCounter to retrieve the possibly different ID of a Layer to be imported FROM THE ORIGINAL FILE, in case
        ' the analysis in   ImportLayersFromAssistant()   had to determine a new UniqueLayerID for it on the import and that change is then reflected in
        ' the Objects on the Layer, which identify what Layer they belong to.
        Dim LayersInFile As New SortedDictionary(Of Integer, Workspace_Layers_DS.LayerRow)
        Dim LayersInFileByName As New SortedDictionary(Of Integer, String)
        Dim LayerErrorList As New SortedDictionary(Of Integer, String)
        Dim AllLayerIDs As List(Of Integer)
        Dim AdvancedLayerDataStrings As Dictionary(Of Integer, String)
        Dim NewLayer As Workspace_Layers_DS.LayerRow

        ' In EXE mode any failing statement is skipped and the read carries on. A bad number or a
        ' missing dictionary key leaves the affected row or value unset instead of stopping the
        ' load.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ErrLocation = ""

        If Not ReadFromLTF Then
            InitializeLayers(False, False)
        End If

        Dim ImportFromExistingModel As Boolean = ReadFromExistingModel

        ModelFileRead_Mod.GetInputLine("Version", NumLines, LineFromFile, ErrLocation)
        If NumLines > 0 Then
            FileVersion = CommonNumbers.CInteger(LineFromFile)
        End If

        ModelFileRead_Mod.GetInputLine("LayerCount", NumLines, LineFromFile, ErrLocation)
        If NumLines > 0 Then
            LayerCount = CommonNumbers.CInteger(LineFromFile)
        End If

        NextLTFLayerID = -1
        For i = 1 To LayerCount
            LayerDataLine = "Layer" & i.ToString
            ModelFileRead_Mod.GetInputLine(LayerDataLine, NumLines, LineFromFile, ErrLocation)
            If NumLines > 0 Then
                DataLines = LineFromFile.Split(",")
                For Each Item In DataLines
                    Pieces = Item.Split(";")
                    NewID = CInt(Pieces(0))
                    LayerID = NewID
                    ' An ID already in the Layer table is bumped to the next free one. For
                    ' example, file ID 3 with 3 and 4 taken becomes 5. Rows on this layer in later
                    ' sections must then go through NewToOldLayerIDs.
                    Do While WorkspaceLayersDS.Layer.FindByLayerID(NewID) IsNot Nothing
                        NewID += 1
                    Loop
                    Dim LayerEditable As Boolean = False
                    Dim LayerLocked As Boolean = False
                    Dim LayerObjectIconSize As Integer = 1
                    Dim LayerTextSize As Integer = 10
                    Dim LayerLinkValue As Double = 0
                    Dim LayerDistanceUnits As Double = 1
                    Dim LayerDistanceUnitName As String = "None"
                    ' Fields 7 to 13 were appended over time. Shorter lines keep the defaults
                    ' declared above.
                    If Not Pieces.Count < 7 Then LayerEditable = CBool(Pieces(6))
                    If Not Pieces.Count < 8 Then LayerLocked = CBool(Pieces(7))
                    If Not Pieces.Count < 9 Then LayerObjectIconSize = CInt(Pieces(8))
                    If Not Pieces.Count < 10 Then LayerTextSize = CInt(Pieces(9))
                    If Not Pieces.Count < 11 Then
                        ' TryParse leaves 0 in the target on failure, so the default is restored
                        ' explicitly. For LayerLinkValue that default is also 0. For
                        ' LayerDistanceUnits it is 1.
                        If Not Double.TryParse(Pieces(10), LayerLinkValue) Then LayerLinkValue = 0
                    End If
                    If Not Pieces.Count < 12 Then
                        If Not Double.TryParse(Pieces(11), LayerDistanceUnits) Then LayerDistanceUnits = 1
                    End If
                    If Not Pieces.Count < 13 Then LayerDistanceUnitName = Pieces(12)

                    ' For an LTF read the second column is not taken from the file. It gets a
                    ' descending counter instead: -1 for the first layer read, -2 for the next,
                    ' and so on.
                    NewLayer = WorkspaceLayersDS.Layer.AddLayerRow(NewID, If(ReadFromLTF, NextLTFLayerID, CInt(Pieces(1))), CInt(Pieces(2)), AddFluidComma(Pieces(3), True),
                                 CBool(Pieces(4)), CBool(Pieces(5)), LayerEditable, LayerLocked, LayerObjectIconSize, LayerTextSize,
                                 LayerLinkValue, LayerDistanceUnits, LayerDistanceUnitName)
                    LayersInFile.Add(NewLayer.LayerID, NewLayer)
                    NextLTFLayerID -= 1
                    ' Both maps are filled only for an LTF read, and only for file IDs of 1 or
                    ' more. NewToOldLayerIDs is keyed by the ID in the file, with the ID assigned
                    ' here as the value. OldToNewLayerIDs holds the reverse. Both always have the
                    ' same count.
                    If ReadFromLTF And LayerID >= 1 Then
                        NewToOldLayerIDs.Add(LayerID, NewID)
                        OldToNewLayerIDs.Add(NewID, LayerID)
                    End If
                Next
            End If
        Next

        ' PIPE AND JUNCTION DISPLAY SETTINGS:

        ModelFileRead_Mod.GetInputLine("LayerSettingPipesJunctionsCount", NumLines, LineFromFile, ErrLocation)
        If NumLines > 0 Then
            LayerCount = CommonNumbers.CInteger(LineFromFile)
        End If
        For i = 1 To LayerCount
            LayerDataLine = "LayerSettingPipesJunctions" & i.ToString
            ModelFileRead_Mod.GetInputLine(LayerDataLine, NumLines, LineFromFile, ErrLocation)
            If NumLines > 0 Then
                DataLines = LineFromFile.Split(",")
                For Each Item In DataLines
                    Pieces = Item.Split(";")
                    LayerID = CInt(Pieces(0))
                    ' Once any ID was remapped, every layer ID in this section must be a key of
                    ' the map, or the lookup throws. The layer itself must also have been read in
                    ' the Layer section above.
                    If NewToOldLayerIDs.Keys.Count > 0 Then LayerID = NewToOldLayerIDs(LayerID)
                    WorkspaceLayersDS.LayerSettingPipesJunctions.AddLayerSettingPipesJunctionsRow(LayersInFile(LayerID),
                                CInt(Pieces(1)), CInt(Pieces(2)), CInt(Pieces(3)), CInt(Pieces(4)))
                Next
            End If
        Next

        ' LAYER OBJECT TABLE

        ModelFileRead_Mod.GetInputLine("LayerObjectCount", NumLines, LineFromFile, ErrLocation)
        If NumLines > 0 Then LayerCount = CommonNumbers.CInteger(LineFromFile)

        If ReadFromLTF = False Then
            For i = 1 To LayerCount
                LayerDataLine = "LayerObject" & i.ToString
                ModelFileRead_Mod.GetInputLine(LayerDataLine, NumLines, LineFromFile, ErrLocation)

                ' As of 9/22/2020, when LAYER OBJECTS were first introduced, their would be 5 OR 6 data items
                If NumLines > 0 Then
                    DataLines = LineFromFile.Split(",")
                    For Each Item In DataLines
                        Pieces = Item.Split(";")
                        Dim LayerObjectType As Integer = CInt(Pieces(4))
                        ' Files that stored 0 as the object type are read as type 4.
                        If LayerObjectType = 0 Then LayerObjectType = 4
                        Dim LayerObjectVisible As Boolean = True
                        ' Lines written with only 5 items have no visibility flag and load as
                        ' visible.
                        If Pieces.Length > 5 Then LayerObjectVisible = CBool(Pieces(5))
                        LayerID = CInt(Pieces(0))
                        If NewToOldLayerIDs.Keys.Count > 0 Then LayerID = NewToOldLayerIDs(LayerID)
                        WorkspaceLayersDS.LayerObject.AddLayerObjectRow(LayersInFile(LayerID),
                                                                         CInt(Pieces(1)), CInt(Pieces(2)), CInt(Pieces(3)), LayerObjectType, LayerObjectVisible)
                    Next
                End If

            Next
        Else
            ' An LTF read takes no layer objects from the file. Each imported layer instead gets
            ' one row per pipe and per junction in the current model, with colour and size from
            ' the workspace defaults. Visibility follows the layer's LayerEditable flag.
            For Each LtfLayerID As Integer In NewToOldLayerIDs.Values
                Dim NewLayerRow As Workspace_Layers_DS.LayerRow = WorkspaceLayersDS.Layer.FindByLayerID(LtfLayerID)
                If PipeObj IsNot Nothing Then
                    ' Object arrays are used from index 1. Slot 0 is never read.
                    For i = 1 To MaxPipeIndex
                        Dim NewRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                        NewRow.LayerID = NewLayerRow.LayerID
                        NewRow.LayerObjectType = LayerObjectTypeOptions.Pipe
                        NewRow.LayerObjectTag = PipeObj(i).Number
                        NewRow.Color = ColorTranslator.ToOle(WorkspacePref.PipeColor)
                        NewRow.Size = WorkspacePref.PipeLineThickness
                        NewRow.Visible = CBool(If(NewLayerRow.LayerEditable, 1, 0))
                        WorkspaceLayersDS.LayerObject.AddLayerObjectRow(NewRow)
                    Next
                End If
                If JctObj IsNot Nothing Then
                    For i = 1 To MaxJctIndex
                        Dim NewRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                        NewRow.LayerID = NewLayerRow.LayerID
                        NewRow.LayerObjectType = LayerObjectTypeOptions.Junction
                        NewRow.LayerObjectTag = JctObj(i).Number
                        NewRow.Size = JunctionSizesPct(WorkspacePref.JunctionIconSize)
                        NewRow.Color = ColorTranslator.ToOle(ToolboxData(JctObj(i).JctType).UserDefaultColor)
                        NewRow.Visible = CBool(If(NewLayerRow.LayerEditable, 1, 0))
                        WorkspaceLayersDS.LayerObject.AddLayerObjectRow(NewRow)
                    Next
                End If
            Next
        End If
        ' Rows are committed before the layer items are refreshed, so everything read so far
        ' counts as unchanged.
        WorkspaceLayersDS.AcceptChanges()

        LayerAddOrRemoveItems(False)

        ' *****************************************   RE-WRITING FOR ADVANCED LAYERS   ********************************

        AllLayerIDs = New List(Of Integer)
        Dim ActiveAdvancedLayerIDs As New List(Of Integer)
        ' Default layers receive display-text data; all other categories receive advanced-layer
        ' data. During an LTF import only the imported layers are listed. The list order must
        ' match the order in which the per-layer lines were written.
        For Each dRow As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Rows
            If dRow.LayerCategory = LayerCategoryEnum.Default Then
                ' For an import, only add layers to the list of those we check data for if the dictionary is empty (i.e., not doing an import) OR the Layer neeeds to be imported
                If NewToOldLayerIDs.Keys.Count = 0 OrElse NewToOldLayerIDs.Values.Contains(dRow.LayerID) Then AllLayerIDs.Add(dRow.LayerID)
            Else
                ' Likewise for the extra Advanced Layer wanting data transferred
                If NewToOldLayerIDs.Keys.Count = 0 OrElse NewToOldLayerIDs.Values.Contains(dRow.LayerID) Then ActiveAdvancedLayerIDs.Add(dRow.LayerID)
            End If
        Next

        ' Old layers will in fact set the existing layer to have the "ImportedLayer data" stuff populated
        ' New layers will have to first be created and LAYERS IMPORTED in order to have a LayerID to which to assign the data
        ' and then, in this order, the other data read in - Layer Object Type, Layer Object & then the links themselves...


        ' ****************************  Advanced Layer Data: LDV DISPLAY SETTINGS FOR EACH LAYER  ************************************************

        Dim LayerDisplayTextList As New Dictionary(Of Integer, Tuple(Of String, String))
        ' Every listed layer gets an entry up front, so the indexed assignments below never hit a
        ' missing key.
        For Each tmpID As Integer In AllLayerIDs
            LayerDisplayTextList.Add(tmpID, Nothing)
        Next
        Dim tmpNumLines As Integer = -1
        ModelFileRead_Mod.GetInputLine("LayerDisplayTextSelectedParameters", NumLines, LineFromFile, ErrLocation)
        If NumLines > 0 Then
            LayerCount = CommonNumbers.CInteger(LineFromFile)
            tmpNumLines = NumLines
        Else
            LayerCount = 0
        End If
        For i = 1 To LayerCount
            ' Each per-layer lookup starts from the NumLines returned for the heading, not from
            ' the previous layer's result.
            NumLines = tmpNumLines
            ' The i-th line is paired with the i-th layer in list order. A count larger than the
            ' list throws.
            Dim tmpLayerID As Integer = AllLayerIDs(i - 1)
            LayerDataLine = tmpLayerID.ToString
            ' OldToNewLayerIDs is keyed by the assigned ID, so this looks the line up under the ID
            ' it had in the file.
            If OldToNewLayerIDs.Keys.Count > 0 AndAlso OldToNewLayerIDs.Keys.Contains(tmpLayerID) Then LayerDataLine = OldToNewLayerIDs(tmpLayerID).ToString
            ModelFileRead_Mod.GetInputLine(LayerDataLine, NumLines, LineFromFile, ErrLocation)
            If NumLines > 0 Then
                LayerDisplayTextList(tmpLayerID) = Tuple.Create(LineFromFile, "")
            End If
        Next

        tmpNumLines = -1
        ModelFileRead_Mod.GetInputLine("LayerDisplayTextAppliedObjects", NumLines, LineFromFile, ErrLocation)
        If NumLines > 0 Then
            LayerCount = CommonNumbers.CInteger(LineFromFile)
            tmpNumLines = NumLines
        Else
            LayerCount = 0
        End If

        For i = 1 To LayerCount
            NumLines = tmpNumLines
            Dim tmpLayerID As Integer = AllLayerIDs(i - 1)
            LayerDataLine = tmpLayerID.ToString

            ' For this import the applied-objects lines are not read. Each layer gets a fixed spec
            ' built from its own ID: layer 7 gets "7=0|:".
            If ImportFromExistingModel Then
                ' We use the FQN of the object instead of the UUID, so This is what we must do for a import through the model file.
                ' Mar 2022 - Correction to fix an issue with a spurrious Null display text spec in EVERY layer on import, fix for BUG: 10327
                LayerDisplayTextList(tmpLayerID) = Tuple.Create(If(LayerDisplayTextList(tmpLayerID)?.Item1, ":"), $"{tmpLayerID.ToString}=0|:")
            Else
                If OldToNewLayerIDs.Keys.Count > 0 AndAlso OldToNewLayerIDs.Keys.Contains(tmpLayerID) Then LayerDataLine = OldToNewLayerIDs(tmpLayerID).ToString
                ModelFileRead_Mod.GetInputLine(LayerDataLine, NumLines, LineFromFile, ErrLocation)
                If NumLines > 0 Then
                    LayerDisplayTextList(tmpLayerID) = Tuple.Create(If(LayerDisplayTextList(tmpLayerID)?.Item1, ":"), LineFromFile)
                End If
            End If
        Next

        ' Here's where we sort the data and put it in the Dictionary of Text Specifications to be held by Each Layer
        LayerDisplayTextParseDataStrings(LayerDisplayTextList, OnConversion)

        ' Finally, we have to pull in the labels and flags for ALL Junctions and Pipes

        If NewToOldLayerIDs.Keys.Count > 0 Then
            For i = 0 To OldToNewLayerIDs.Keys.Count - 1
                For iPipe = 1 To If(PipeObj Is Nothing, 0, PipeObj.Length - 1)
                    If PipeObj(iPipe) Is Nothing Then Continue For

                    If DisplayTextSpecByLayer.Keys.Contains(NewToOldLayerIDs(NewToOldLayerIDs.Keys(i))) Then
                        DisplayTextSpecByLayer(NewToOldLayerIDs(NewToOldLayerIDs.Keys(i))).AppliedPipeTags.Add(PipeObj(iPipe).Number, New ObjectDisplayText(True, PipeObj(iPipe).Number))
                    End If
                Next
                For iJct = 1 To If(JctObj Is Nothing, 0, JctObj.Length - 1)
                    If JctObj(iJct) Is Nothing Then Continue For

                    If DisplayTextSpecByLayer.Keys.Contains(NewToOldLayerIDs(NewToOldLayerIDs.Keys(i))) Then
                        DisplayTextSpecByLayer(NewToOldLayerIDs(NewToOldLayerIDs.Keys(i))).AppliedJctTags.Add(JctObj(iJct).Number, New ObjectDisplayText(True, JctObj(iJct).Number))
                    End If
                Next
            Next
        End If

        ' ****************************      End LDV Settings        **************************************************************

        AdvancedLayerDataStrings = GetAdvancedLayerDataStrings("LayerColorMapSettings", NumLines, LineFromFile, ActiveAdvancedLayerIDs, OldToNewLayerIDs)
        LayerColorMapParseDataStrings(AdvancedLayerDataStrings, CBool(If(ReadFromLTF, 1, 0)))

        AdvancedLayerDataStrings = GetAdvancedLayerDataStrings("LayerScenarioComparisonSettings", NumLines, LineFromFile, ActiveAdvancedLayerIDs, OldToNewLayerIDs)
        LayerSCParseDataStrings(AdvancedLayerDataStrings, ReadFromLTF)

        AdvancedLayerDataStrings = GetAdvancedLayerDataStrings("LayerDesignAlertSettings", NumLines, LineFromFile, ActiveAdvancedLayerIDs, OldToNewLayerIDs)
        LayerDAParseDataStrings(AdvancedLayerDataStrings, ReadFromLTF)

        ' Without this line the previous GlobalLayerSettings are kept.
        ModelFileRead_Mod.GetInputLine("GlobalLayerSettings", NumLines, LineFromFile, ErrLocation)
        If NumLines > 0 Then
            GlobalLayerSettings = New WorkspaceLayers_GlobalSettings(LineFromFile)
        End If

        ' Preset IDs and snapshots are only read on a full load. An LTF import leaves the existing
        ' ones untouched.
        If Not ReadFromLTF Then

            ModelFileRead_Mod.GetInputLine("NextPresetID", NumLines, LineFromFile, ErrLocation)
            If NumLines > 0 Then
                NextPresetID = LineFromFile
            Else
                NextPresetID = 0
            End If

            ' **************************************** LAYER SNAPSHOTS SECTION *************************************

            ModelFileRead_Mod.GetInputLine("NumberOfSnapshots", NumLines, LineFromFile, ErrLocation)
            If NumLines > 0 Then
                ' Snapshots are appended to LayerSnapshotList. Nothing here clears it first.
                For i = 1 To LineFromFile
                    LayerDataLine = "Snapshot" & i
                    ModelFileRead_Mod.GetInputLine(LayerDataLine, NumLines, LineFromFile, ErrLocation)
                    If NumLines > 0 Then
                        LayerSnapshotList.Add(New LayerSnapshot(LineFromFile))
                    End If

                Next
                FORMMDI.WorkspaceLayers.FillSnapshotTreeList()
            End If

        End If


        ' *************************************************************************************************
        ' **** NOTE THE Layer DataSet DOES NOT, by design, link Preferences or capture the Selected ****    
        ' ****         node in the Layer Tree.  This is done internally and NOT stored by the DS     ****      
        ' *************************************************************************************************


        ' Next in file is the listing of the Active Folders and the Layers therein.
        ModelFileRead_Mod.GetInputLine("NumberOfFolders", NumLines, LineFromFile, ErrLocation)
        If NumLines > 0 Then
            ' A full load replaces the folder list. An LTF import adds its folders to the existing
            ' ones.
            If ReadFromLTF = False Then FORMMDI.WorkspaceLayers.FolderCollection.Clear()
            Dim FolderCount As Integer = LineFromFile  ' Convert String to an Integer

            For i = 1 To FolderCount
                LayerDataLine = "Folder" & i
                ModelFileRead_Mod.GetInputLine(LayerDataLine, NumLines, LineFromFile, ErrLocation)
                If NumLines > 0 Then
                    Dim NewFolder As New LayersFolder(LineFromFile)
                    ' A folder whose ID is a key of the layer map takes the mapped ID.
                    If NewToOldLayerIDs.Keys.Contains(NewFolder.FolderID) Then NewFolder.FolderID = NewToOldLayerIDs(NewFolder.FolderID)
                    ' The IDs are copied first because the loop below removes and adds IDs on the
                    ' same folder.
                    Dim LayerList As New List(Of Integer)
                    For Each LayerID In NewFolder.GetLayerIDsInFolder
                        LayerList.Add(LayerID)
                    Next
                    For iLayer = 0 To LayerList.Count - 1
                        If NewToOldLayerIDs.Keys.Contains(LayerList(iLayer)) Then
                            NewFolder.RemoveLayerIDFromFolder(LayerList(iLayer))
                            NewFolder.AddLayerToFolder(NewToOldLayerIDs(LayerList(iLayer)))
                        End If
                    Next
                    FORMMDI.WorkspaceLayers.FolderCollection.Add(NewFolder)
                End If
            Next
        End If

        ' Cleared on exit, so the caller sees an empty location once the read completes, including
        ' after statements skipped in EXE mode.
        ErrLocation = ""
    End Sub

    ''' <summary>
    ''' ErrLocation is local, so a failing location is not passed back to the caller. The caller
    ''' passes OldToNewLayerIDs as NewToOldIDs (assigned ID to file ID), so lines are found under
    ''' their ID in the file.
    ''' </summary>
    Private Function GetAdvancedLayerDataStrings(ByVal AdvancedLayerHeading As String, ByVal LineNum As Integer, ByVal Dataline As String, ByVal AdvancedLayerIDs As List(Of Integer),
                                       ByVal NewToOldIDs As Dictionary(Of Integer, Integer)) As Dictionary(Of Integer, String)
        Dim ErrLocation As String
        Dim AdvancedLayerDataLines As New Dictionary(Of Integer, String)
        ModelFileRead_Mod.GetInputLine(AdvancedLayerHeading, LineNum, Dataline, ErrLocation)
        Dim LayerCount = If(LineNum > 0, CommonNumbers.CInteger(Dataline), 0)
        For i = 1 To LayerCount
            ' The i-th line belongs to the i-th advanced layer ID. The count must not exceed the
            ' list length.
            Dim tmpLayerID As Integer = AdvancedLayerIDs(i - 1)
            Dim LayerDataLine As String = tmpLayerID.ToString
            If NewToOldIDs.Keys.Count > 0 AndAlso NewToOldIDs.Keys.Contains(tmpLayerID) Then LayerDataLine = NewToOldIDs(tmpLayerID).ToString
            ModelFileRead_Mod.GetInputLine(LayerDataLine, LineNum, Dataline, ErrLocation)
            If LineNum > 0 Then
                ' Keyed by the current layer ID. Layers with no line in the file are absent from
                ' the result.
                AdvancedLayerDataLines.Add(tmpLayerID, Dataline)
            End If
        Next
        Return AdvancedLayerDataLines
    End Function

    ''' <summary>
    ''' Each layer is listed by name with its LayerID as the item value. A control of any other type
    ''' is left empty between BindStart and BindEnd.
    ''' </summary>
    Friend Sub FillLayersAFTListControl(ByRef LocalListControl As AFTListControl, ByVal LayerCategory As LayerCategoryEnum)
        ' For boxes that just have OPTIONS assigned to them (i.e, is scripts and scripted chart insert code),
        ' these simply use unique integer #'s to identify WHICH item is selected.
        LocalListControl.BindStart()
        Select Case True
            Case TypeOf LocalListControl Is RENVEVIAComboBox
                For Each dRow As Workspace_Layers_DS.LayerRow In getLayerRows(LayerCategory)
                    DirectCast(LocalListControl, RENVEVIAComboBox).RENVEVIAListAdd(dRow.LayerName, dRow.LayerID)
                Next
            Case TypeOf LocalListControl Is RENVEVIAListBox
                For Each dRow As Workspace_Layers_DS.LayerRow In getLayerRows(LayerCategory)
                    DirectCast(LocalListControl, RENVEVIAListBox).RENVEVIAListAdd(dRow.LayerName, dRow.LayerID)
                Next
            Case TypeOf LocalListControl Is RENVEVIACheckedListBox
                For Each dRow As Workspace_Layers_DS.LayerRow In getLayerRows(LayerCategory)
                    DirectCast(LocalListControl, RENVEVIACheckedListBox).RENVEVIAListAdd(dRow.LayerName, dRow.LayerID)
                Next
        End Select
        LocalListControl.BindEnd()
    End Sub

    Friend Function getLayerRows(ByVal LayerCategory As LayerCategoryEnum) As Workspace_Layers_DS.LayerRow()
        Dim tmpRow As Workspace_Layers_DS.LayerRow()
        Try
            ' Default or any lower value returns every layer. Higher values filter on that
            ' category.
            If LayerCategory > LayerCategoryEnum.Default Then
                tmpRow = WorkspaceLayersDS.Layer.Select("LayerCategory = " & CInt(LayerCategory))
            Else
                tmpRow = WorkspaceLayersDS.Layer.Select()
            End If
        Catch ex As Exception

        End Try
        ' If Select throws, Nothing is returned.
        Return tmpRow
    End Function

    ''' <summary>
    ''' The returned array holds: [0] layers created across all scenarios, [1] scenarios whose Item1
    ''' VR flag was set, [2] scenarios whose Item2 flag was set, [3] scenarios processed. With
    ''' InitialAnalysis True no presets, snapshots or visibility changes are made.
    ''' </summary>
    Public Function ImportLayersFromAssistant(Optional ByVal InitialAnalysis As Boolean = False) As Integer()
        ' Code for 1) importing from Old Workspaces and 2) from Scenarios and their Master Scenario is VERY SIMILAR
        ' except for the scenario data being unique in Scenarios and Workspaces moved over from the very start of creaing a Scenario

        LayersImportStarted(InitialAnalysis)

        Dim tmpInt(4) As Integer

        Dim NumScenarios As Integer
        ' VB array bounds are upper bounds, so this holds NumScenarios + 1 entries.
        Dim FullDataStrs(ComponentData.ScenarioMgr.NumScenarios) As Integer
        Dim TotalVRsImported As Integer = 0
        Dim TotalVRTsImported As Integer = 0

        ' Only a real import clears existing layers. An analysis pass leaves them as they are.
        If Not InitialAnalysis AndAlso ClearBeforeImport Then InitializeLayers(True, True)

        ' 0) Have to rebuild the Full Data (since partial = True will create JUST the current settings and NOT predecessors values in the command line for Display Settings)
        ' 1) Create a scenario preset with the name "Imported workspace" instance
        ' 2) create the layers
        ' 3) Apply the Value Replacement Table readins for the scenarios
        ' 4) Add the new Preset & Values from the Layer Display Settings
        ' 5) Do this for all scenarios AND create the Snapshots as they're done...

        ComponentData.ScenarioMgr.RecurseAndBuildFullDataStrings(1, GlobalDeclarations.OriginalFileAppNum, GlobalDeclarations.OriginalFileVersion, NumScenarios, FullDataStrs, False, True)
        If Not InitialAnalysis Then
            FORMMDI.displayStatus("Full Data rebuilt, beginning Layers import...")
        End If

        Dim DisplaySettingSnapshotID As Integer = 0

        For i = 0 To ScenariosToImport.Count - 1

            If Not InitialAnalysis Then
                FORMMDI.displayStatus("Importing Layers for Scenario " & i + 1 & " of " & ScenariosToImport.Count & "...")
                NewImportPreset = New LayerSnapshot(False)
                NewImportPreset.LayerSnapshotName = "[Imported '" & ComponentData.ScenarioMgr.Scenario(ScenariosToImport.Item(i)).FullPath & "' Workspace]"
                ' This remembers the preset of the active scenario so it can be activated at the
                ' end.
                If ComponentData.ScenarioMgr.Scenario(ScenariosToImport.Item(i)).FullPath = ComponentData.ScenarioMgr.ActiveScenario.FullPath Then DisplaySettingSnapshotID = NewImportPreset.LayerPresetID
            End If

            ComponentData.ScenarioMgr.GetOldModelJctDisplaySettings(ScenariosToImport.Item(i))
            ComponentData.ScenarioMgr.GetOldModelPipeDisplaySettings(ScenariosToImport.Item(i))

            If Not InitialAnalysis Then
                ' Every layer except LayerID 1 is hidden before this scenario's layers are
                ' created. Layers from earlier scenarios therefore stay hidden in this scenario's
                ' snapshot.
                For Each Row As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Rows
                    If Row.LayerID <> 1 Then Row.LayerVisible = False
                Next
            End If


            ' 3) Apply ALL layer display settings, on value and preset name with the data and rerun after each function call and this code.
            Dim VRIntsImported As Tuple(Of Boolean, Boolean) = ComponentData.ScenarioMgr.GetIndividualScenarioVRSettings(ScenariosToImport.Item(i), InitialAnalysis)
            If VRIntsImported.Item1 Then TotalVRsImported += 1
            If VRIntsImported.Item2 Then TotalVRTsImported += 1

            Dim NewLayerCount As Integer = ComponentData.ScenarioMgr.CreateLayersFromOldWorkspaceDisplaySettings(ScenariosToImport.Item(i), InitialAnalysis)

            If Not InitialAnalysis Then
                ' Rebuild the tree Then add this snapshot And reload it
                FORMMDI.WorkspaceLayers.LoadNodes()
                NewImportPreset.CaptureSnapshot(FORMMDI.WorkspaceLayers.TreeList_Layer)
                LayerSnapshotList.Add(NewImportPreset)

                ' Now find the scenario to which we just assigned this import preset.
                ComponentData.ScenarioMgr.Scenario(ScenariosToImport.Item(i)).ScenarioLayerPresetID = NewImportPreset.LayerPresetID
            End If

            tmpInt(0) += NewLayerCount
        Next

        tmpInt(1) = TotalVRsImported
        tmpInt(2) = TotalVRTsImported
        tmpInt(3) = ScenariosToImport.Count    ' This is the total scenarios processed here

        If Not InitialAnalysis Then
            ' The whole list is reversed, including snapshots present before the import.
            LayerSnapshotList.Reverse()
            FORMMDI.WorkspaceLayers.FillSnapshotTreeList()
            ' A preset ID of 0 is treated as none, and nothing is activated.
            If DisplaySettingSnapshotID > 0 Then
                FORMMDI.WorkspaceLayers.ActivatePresetByID(DisplaySettingSnapshotID, True)
            End If
            If FORMMDI.WorkspaceLayers.GetImportInfoFlyoutState Then FORMMDI.WorkspaceLayers.HideImportInfoFlyout()
            ' The active scenario is reloaded so its display reflects the imported layers and
            ' presets.
            ComponentData.ScenarioMgr.LoadNewScenario(ComponentData.ScenarioMgr.ActiveScenario.FullPath, False)
        End If

        If InitialAnalysis Then
            FORMMDI.displayStatus("Scenarios successfully analyzed for import")
        Else
            FORMMDI.displayStatus("Layers import finished")
        End If

        LayersImportFinished(InitialAnalysis)
        Return tmpInt
    End Function

End Module
