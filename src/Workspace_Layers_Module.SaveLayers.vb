' Copies layers and turns the layer dataset and each layer's settings into one text section that
' is written to a stream. SaveAllLayers calls SaveLayerTable once per table, turning each row into
' a numbered line, then groups layers by category and lets each category's settings object write
' its own lines. Shared state is WorkspaceLayersDS plus dictionaries keyed by LayerID (display
' text, color map, scenario comparison, design alert), which LayerCopy also reads and fills. The
' rest are small lookups that depend on GetAppNumber.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraCharts
Imports System.Drawing.Design
Imports System.Text

Partial Module Workspace_Layers_Module

    ''' <summary>
    ''' Creates a new layer of the same category through LayerInsert, then copies the pipe and
    ''' junction settings, matching object rows and the display text spec onto it. On any exception
    ''' it shows the full exception text and returns Nothing, so callers must check the result.
    ''' </summary>
    Public Function LayerCopy(LayerRow As Workspace_Layers_DS.LayerRow, NewName As String) As Workspace_Layers_DS.LayerRow
        Try
            Dim NewRow As Workspace_Layers_DS.LayerRow = LayerInsert(NewName, CType(LayerRow.LayerCategory, LayerCategoryEnum), False, False, False, False, False, False)
            ' Copy layer settings pipes and junctions row
            Dim SourceRow As Workspace_Layers_DS.LayerSettingPipesJunctionsRow = WorkspaceLayersDS.LayerSettingPipesJunctions.FindByLayerID(LayerRow.LayerID)

            ' If either layer has no settings row, the row is Nothing and the next assignment
            ' throws, so the catch returns Nothing.
            Dim TargetRow As Workspace_Layers_DS.LayerSettingPipesJunctionsRow = WorkspaceLayersDS.LayerSettingPipesJunctions.FindByLayerID(NewRow.LayerID)

            TargetRow.PipeColor = SourceRow.PipeColor
            TargetRow.PipeThickness = SourceRow.PipeThickness
            TargetRow.JunctionColor = SourceRow.JunctionColor
            TargetRow.JunctionSize = SourceRow.JunctionSize

            ' Loop through the layer objects in the layer row.  Look for matches in the layer object rows in the copied to layer row
            Dim SourceRows As Workspace_Layers_DS.LayerObjectRow() = WorkspaceLayersDS.LayerObject.Select("LayerID = " & LayerRow.LayerID)
            ' Only object rows that already exist for the new layer are filled in; no object rows
            ' are added here.
            Dim DestRows As Workspace_Layers_DS.LayerObjectRow() = WorkspaceLayersDS.LayerObject.Select("LayerID = " & NewRow.LayerID)

            ' A destination row takes the source values only when both tag and type match, so a
            ' pipe and a junction that share tag 5 stay separate. Rows with no match keep the
            ' values they were created with. Each destination row is checked against every source
            ' row.
            For Each DRow As Workspace_Layers_DS.LayerObjectRow In DestRows
                For Each SRow As Workspace_Layers_DS.LayerObjectRow In SourceRows
                    If (DRow.LayerObjectTag = SRow.LayerObjectTag) AndAlso (DRow.LayerObjectType = SRow.LayerObjectType) Then
                        DRow.Visible = SRow.Visible
                        DRow.Color = SRow.Color
                        DRow.Size = SRow.Size
                    End If
                Next
            Next
            ' Commits every pending change in the whole dataset, not just these rows, so all rows
            ' end up Unchanged afterwards.
            WorkspaceLayersDS.AcceptChanges()

            ' Runs only when the source layer has a spec. Item on the new layer's ID throws if
            ' that key is missing, and the catch then returns Nothing.
            If DisplayTextSpecByLayer.Keys.Contains(LayerRow.LayerID) Then
                DisplayTextSpecByLayer.Item(NewRow.LayerID).AppliedObjectsSameAsLayerObjects = If(DisplayTextSpecByLayer.Item(LayerRow.LayerID).AppliedObjectsSameAsLayerObjects, True, False)
                ' New dictionaries and lists are built from the source's, so adding or removing
                ' entries on one layer later does not change the other layer's collections.
                DisplayTextSpecByLayer.Item(NewRow.LayerID).AppliedPipeTags = New Dictionary(Of Integer, ObjectDisplayText)(DisplayTextSpecByLayer.Item(LayerRow.LayerID).AppliedPipeTags)
                DisplayTextSpecByLayer.Item(NewRow.LayerID).AppliedJctTags = New Dictionary(Of Integer, ObjectDisplayText)(DisplayTextSpecByLayer.Item(LayerRow.LayerID).AppliedJctTags)
                DisplayTextSpecByLayer.Item(NewRow.LayerID).PipeParameterCombinations = New List(Of ParameterCombination)(DisplayTextSpecByLayer.Item(LayerRow.LayerID).PipeParameterCombinations)
                DisplayTextSpecByLayer.Item(NewRow.LayerID).JunctionParameterCombinations = New List(Of ParameterCombination)(DisplayTextSpecByLayer.Item(LayerRow.LayerID).JunctionParameterCombinations)
            End If
            Return NewRow
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Public Function DatasetToCSV(DS As DataSet) As StringBuilder

    End Function

    ''' <summary>
    ''' Returns True only when ParamID equals the single ID this code lists for the output group.
    ''' Groups that are not listed return False.
    ''' </summary>
    Public Function IsNameParam(ByVal Group As ComponentData.OutputParamGroupEnum, ByVal ParamID As Integer) As Boolean
        Select Case Group
            Case ComponentData.OutputParamGroupEnum.paramGroupPipe
                Return ParamID = 114
            Case ComponentData.OutputParamGroupEnum.paramGroupPipeTransient
                ' For this group the expected ID depends on GetAppNumber: 114 when it returns 1 or
                ' 6, otherwise 27. Or does not short-circuit, so GetAppNumber can be called twice.
                Return If(GetAppNumber("") = 1 Or GetAppNumber("") = 6, ParamID = 114, ParamID = 27)
            Case ComponentData.OutputParamGroupEnum.paramGroupPipeHT
                Return ParamID = 1
            Case ComponentData.OutputParamGroupEnum.paramGroupSlurry, ComponentData.OutputParamGroupEnum.paramGroupSlurryTransient
                Return ParamID = 1
            Case ComponentData.OutputParamGroupEnum.paramGroupPipeSizing
                Return ParamID = 8
            Case ComponentData.OutputParamGroupEnum.paramGroupJct, ComponentData.OutputParamGroupEnum.paramGroupJctTransient
                Return ParamID = 40
            Case ComponentData.OutputParamGroupEnum.paramGroupPmpSmry, ComponentData.OutputParamGroupEnum.paramGroupPmpTransient
                Return ParamID = 15
            Case ComponentData.OutputParamGroupEnum.paramGroupValveSmry, ComponentData.OutputParamGroupEnum.paramGroupValveTransient
                Return ParamID = 12
            Case ComponentData.OutputParamGroupEnum.paramGroupHexSmry, ComponentData.OutputParamGroupEnum.paramGroupHexTransient
                Return ParamID = 8
            Case ComponentData.OutputParamGroupEnum.paramGroupTankSmry, ComponentData.OutputParamGroupEnum.paramGroupTankTransient
                Return ParamID = 1
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Passing Nothing for LayerIDsToSave saves every layer. A list turns on subset mode, which
    ''' leaves out LayerObject rows, snapshots and the next preset ID, and writes placeholder
    ''' applied objects. All text is built in memory and written once at the end, so an exception
    ''' shows a message and writes nothing.
    ''' </summary>
    Friend Sub SaveAllLayers(ByRef StreamWriter As IO.StreamWriter, Optional ByVal LayerIDsToSave As List(Of Integer) = Nothing, Optional SaveGlobalLayerSettings As Boolean = True)
        Try
            Dim FileText As StringBuilder = New StringBuilder
            Dim SavedStringsDict As SortedDictionary(Of Integer, String) = New SortedDictionary(Of Integer, String)
            Dim ExcludeFromColorMapLayerIDs As String = ""

            Dim SaveSpecificLayers As Boolean
            SaveSpecificLayers = If(LayerIDsToSave Is Nothing, False, True)
            FileText.AppendLine("")
            FileText.AppendLine("[Layer]")
            FileText.AppendLine("Version=1")
            FileText.AppendLine("")
            ' Layer rows are numbered in descending layersort order, because SaveLayerTable
            ' numbers lines in view order.
            SavedStringsDict = SaveLayerTable(New DataView(WorkspaceLayersDS.Layer, "", "layersort desc", DataViewRowState.CurrentRows),
                                                   LayerIDsToSave)
            ' In subset mode the count written is the length of the ID list, not the number of
            ' lines that follow.
            FileText.AppendLine("LayerCount=" & If(SaveSpecificLayers, LayerIDsToSave.Count, SavedStringsDict.Count))
            For Each LStr As String In SavedStringsDict.Values
                ' The layer ID is the text between the first "=" and the first ";". For example,
                ' "Layer2=7;..." gives 7. This works only because LayerID is the first column. It
                ' repeats the filter SaveLayerTable already applied.
                If Not SaveSpecificLayers OrElse LayerIDsToSave.Contains(CInt(LStr.Split("="c)(1).Split(";"c)(0))) Then
                    FileText.AppendLine(LStr)
                End If
            Next
            ' A DataView with no sort keeps the table's row order.
            SavedStringsDict = SaveLayerTable(New DataView(WorkspaceLayersDS.LayerSettingPipesJunctions), LayerIDsToSave)
            FileText.AppendLine("")
            FileText.AppendLine("LayerSettingPipesJunctionsCount=" & If(SaveSpecificLayers, LayerIDsToSave.Count, SavedStringsDict.Count))
            For Each LStr As String In SavedStringsDict.Values
                If Not SaveSpecificLayers OrElse LayerIDsToSave.Contains(CInt(LStr.Split("="c)(1).Split(";"c)(0))) Then
                    FileText.AppendLine(LStr)
                End If
            Next
            FileText.AppendLine("")
            If Not SaveSpecificLayers Then
                SavedStringsDict = SaveLayerTable(New DataView(WorkspaceLayersDS.LayerObject))
                ' This branch runs only outside subset mode, so the count is always the number of
                ' lines built.
                FileText.AppendLine("LayerObjectCount=" & If(SaveSpecificLayers, LayerIDsToSave.Count, SavedStringsDict.Count))
                For Each LStr As String In SavedStringsDict.Values
                    FileText.AppendLine(LStr)
                Next
                FileText.AppendLine("")
            End If
            ' Layer display text settings
            Dim ParameterTextLayersList As List(Of Integer) = New List(Of Integer)
            Dim OtherLayersList As List(Of Integer) = New List(Of Integer)
            Dim ColorMapLayersList As List(Of Integer) = New List(Of Integer)
            Dim ScenarioComparisonLayersList As List(Of Integer) = New List(Of Integer)
            Dim DesignAlertLayersList As List(Of Integer) = New List(Of Integer)
            Dim FolderLayersList As List(Of Integer) = New List(Of Integer)
            ' Each layer goes into exactly one category list. In subset mode, layers not in the
            ' list are skipped, so they produce no lines in any later section.
            For Each LRow As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Rows
                If SaveSpecificLayers AndAlso Not LayerIDsToSave.Contains(LRow.LayerID) Then
                    Continue For
                End If

                If LRow.LayerCategory = LayerCategoryEnum.ParameterText Then
                    ParameterTextLayersList.Add(LRow.LayerID)
                ElseIf LRow.LayerCategory = LayerCategoryEnum.ColorResultsAnimations Then
                    ColorMapLayersList.Add(LRow.LayerID)
                ElseIf LRow.LayerCategory = LayerCategoryEnum.ScenarioComparison Then
                    ScenarioComparisonLayersList.Add(LRow.LayerID)
                ElseIf LRow.LayerCategory = LayerCategoryEnum.DesignAlert Then
                    DesignAlertLayersList.Add(LRow.LayerID)
                ElseIf LRow.LayerCategory = LayerCategoryEnum.Folder Then
                    FolderLayersList.Add(LRow.LayerID)
                Else
                    OtherLayersList.Add(LRow.LayerID)
                End If
            Next
            ' selected parameters
            FileText.AppendLine("")
            ' Each section writes its count and then one line per layer. A layer with no spec
            ' still gets a placeholder line, so the number of lines matches the count.
            FileText.AppendLine("LayerDisplayTextSelectedParameters=" & ParameterTextLayersList.Count)
            For Each LayerID As Integer In ParameterTextLayersList
                If DisplayTextSpecByLayer.ContainsKey(LayerID) Then
                    ' Only "ID=" is written here; the spec's own writer adds the rest of the line.
                    FileText.Append(LayerID & "=")
                    DisplayTextSpecByLayer.Item(LayerID).WriteSelectedParamsToFile(FileText)
                Else
                    FileText.AppendLine(LayerID & "=:")
                End If
            Next
            ' applied objects
            FileText.AppendLine("")
            FileText.AppendLine("LayerDisplayTextAppliedObjects=" & ParameterTextLayersList.Count)
            For Each LayerID As Integer In ParameterTextLayersList
                If DisplayTextSpecByLayer.ContainsKey(LayerID) Then
                    FileText.Append(LayerID & "=")
                    ' Subset mode writes "0|:" rather than the layer's applied objects. A layer
                    ' with no spec gets "-1|:" instead.
                    If SaveSpecificLayers Then
                        FileText.AppendLine("0|:")
                    Else
                        DisplayTextSpecByLayer.Item(LayerID).WriteAppliedObjectsToFile(FileText)
                    End If
                Else
                    FileText.AppendLine(LayerID & "=-1|:")
                End If
            Next
            ' ColorMaps
            FileText.AppendLine("")
            FileText.AppendLine("LayerColorMapSettings=" & ColorMapLayersList.Count)
            For Each LayerID As Integer In ColorMapLayersList
                ' A layer with no color map entry is written as a bare "ID=".
                If ColorMapInfoByLayer.ContainsKey(LayerID) Then
                    FileText.Append(LayerID & "=")
                    ColorMapInfoByLayer.Item(LayerID).WriteToFile(FileText)
                Else
                    FileText.AppendLine(LayerID & "=")
                End If
            Next
            ' Scenario Comparison
            FileText.AppendLine("")
            FileText.AppendLine("LayerScenarioComparisonSettings=" & ScenarioComparisonLayersList.Count)
            For Each LayerID As Integer In ScenarioComparisonLayersList
                If ScenarioComparisonSpecByLayer.ContainsKey(LayerID) Then
                    FileText.Append(LayerID & "=")
                    ScenarioComparisonSpecByLayer.Item(LayerID).WriteToFile(FileText)
                Else
                    FileText.AppendLine(LayerID & "=")
                End If
            Next
            ' Design Alerts
            FileText.AppendLine("")
            FileText.AppendLine("LayerDesignAlertSettings=" & DesignAlertLayersList.Count)
            For Each LayerID As Integer In DesignAlertLayersList
                If DesignAlertSpecByLayer.ContainsKey(LayerID) Then
                    FileText.Append(LayerID & "=")
                    DesignAlertSpecByLayer.Item(LayerID).WriteToFile(FileText)
                Else
                    FileText.AppendLine(LayerID & "=")
                End If
            Next

            ' Preset and snapshot state is global, not per layer, so it is saved only in a full
            ' save.
            If Not SaveSpecificLayers Then
                'snapshot presets
                FileText.AppendLine("")
                FileText.AppendLine("NextPresetID=" & NextPresetID)
                FileText.AppendLine("NumberOfSnapshots=" & LayerSnapshotList.Count)
                ' Snapshot lines are numbered from 1 in list order.
                Dim snapshotNum As Integer = 1
                For Each Snapshot As LayerSnapshot In LayerSnapshotList
                    FileText.AppendLine(Snapshot.GetSnapshotFileWriteLine(snapshotNum))
                    snapshotNum += 1
                Next
            End If
            FileText.AppendLine("")
            ' Callers can leave out the global settings by passing False.
            If SaveGlobalLayerSettings Then
                GlobalLayerSettings.WriteToFile(FileText)
            End If
            ' Folder layers
            Dim FolderNum As Integer = 1
            FileText.AppendLine("")
            ' The count is the number of Folder-category layers in the Layer table, but the lines
            ' come from FolderCollection. The two can differ if they do not hold the same folders.
            FileText.AppendLine("NumberOfFolders=" & FolderLayersList.Count)
            For Each Folder As LayersFolder In FORMMDI.WorkspaceLayers.FolderCollection
                ' In subset mode a folder is written only when its FolderID is in the list. The
                ' list is also passed on to the folder's writer. FolderNum counts only the folders
                ' actually written, starting at 1.
                If Not SaveSpecificLayers OrElse LayerIDsToSave.Contains(Folder.FolderID) Then
                    FileText.AppendLine("Folder" & FolderNum & "=" & Folder.WriteFolderToFile(LayerIDsToSave))
                    FolderNum += 1
                End If
            Next
            ' The one write to the stream. Everything before this only built the string.
            StreamWriter.WriteLine(FileText.ToString)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a file dialog filter in "description|pattern" form for GetAppNumber values 1, 6, 9
    ''' and 20. Any other value returns an empty string.
    ''' </summary>
    Friend Function GetAppTypeModelExtensionFilterString()
        Dim filestring As String
        filestring = ""

        Select Case GetAppNumber("")
            Case 1
                filestring = filestring + "Fathom (*.fth)|*.fth"
            Case 6
                filestring = filestring + "Arrow (*.aro)|*.aro"
            Case 9
                filestring = filestring + "Impulse (*.imp)|*.imp"
            Case 20
                filestring = filestring + "xStream (*.xtr)|*.xtr"
        End Select

        Return filestring
    End Function

    ''' <summary>
    ''' The description prefix is always present, so an unlisted GetAppNumber value returns the
    ''' prefix with no "|" pattern part.
    ''' </summary>
    Friend Function GetAppTypeVRControlExtensionFilterString()
        Dim filestring As String
        filestring = "Visual Report Control File "

        Select Case GetAppNumber("")
            Case 1
                filestring = filestring + "(*.fvs)|*.fvs"
            Case 6
                filestring = filestring + "(*.avs)|*.avs"
            Case 9
                filestring = filestring + "(*.ivs)|*.ivs"
            Case 20
                filestring = filestring + "(*.rvs)|*.rvs"
        End Select

        Return filestring
    End Function

    ''' <summary>
    ''' Turns each view row into "TableName" &amp; N &amp; "=" &amp; the column values joined by
    ''' ";". Keys run 1 to N in view order, so iterating Values gives rows in that order. An empty
    ''' view returns an empty dictionary. The view's table must have a LayerID column.
    ''' </summary>
    Public Function SaveLayerTable(ByVal DV As DataView, Optional ByVal SpecificLayerIDs As List(Of Integer) = Nothing) As SortedDictionary(Of Integer, String)
        Dim SavedLayerCount As SortedDictionary(Of Integer, String) = New SortedDictionary(Of Integer, String)
        Dim CurLine As String = ""
        If DV.Count > 0 Then
            Dim LastLayerID As Integer = DV(0).Item("LayerID")
            Dim NextLayerID As Integer
            CurLine = ""
            For iR As Integer = 0 To DV.Count - 1
                Dim DRV As DataRowView = DV(iR)
                NextLayerID = DRV.Item("LayerID")
                ' Rows whose LayerID is not in the list are skipped and use no number, so the
                ' lines written for the remaining rows stay numbered 1, 2, 3 with no gaps.
                If (SpecificLayerIDs IsNot Nothing) AndAlso Not SpecificLayerIDs.Contains(NextLayerID) Then
                    CurLine = ""
                    Continue For
                End If
                ' Every column is written in table order, with each value passed through
                ' RemoveFluidComma first. The last value is followed by "," instead of ";".
                For iC As Integer = 0 To DV.Table.Columns.Count - 1
                    If iC < DV.Table.Columns.Count - 1 Then
                        CurLine += RemoveFluidComma(DRV(iC).ToString, "", True) & ";"
                    Else
                        CurLine += RemoveFluidComma(DRV(iC).ToString, "", True) & ","
                    End If
                Next
                ' The Substring drops the trailing ",". For example, a Layer row with values 5, A,
                ' True builds "5;A;True," and is stored as "Layer1=5;A;True". The key and the
                ' number in the line are the same value.
                SavedLayerCount.Add(SavedLayerCount.Count + 1, DV.Table.TableName & (SavedLayerCount.Count + 1) & "=" & CurLine.Substring(0, CurLine.Length - 1))
                LastLayerID = DRV.Item("LayerID")
                CurLine = ""
            Next
        End If
        Return SavedLayerCount
    End Function

End Module
