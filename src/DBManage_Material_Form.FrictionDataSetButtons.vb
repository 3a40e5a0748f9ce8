' These two button handlers let the user edit or delete the friction data set selected in the list
' view. The set belongs to the pipe material, size or type selected in the tree. Both handlers
' resolve the selection through GetMaterialIndex, GetSizeIndex, GetTypeIndex and GetFrictionIndex,
' treating a nonzero type index as the deepest level, then size, then material. Edits go through a
' DBEdit_Material_Form dialog and ModifyFrictionDataSet, while deletes go through
' RemoveFrictionDataSet and then pass a new default down the tree. Each completed change records
' the source database index in DBIndexesChanged, sets DBChanged and reloads the list view from the
' selected tree node.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Container
Imports DevExpress.XtraEditors.Repository
Imports System.IO

Partial Friend Class DBManage_Material_Form
    Inherits System.Windows.Forms.Form

    Private Sub BTN_EditFrictionDataSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditFrictionDataSet.Click

        '------------------------------------------------------------------------
        'Subroutine Description: Allows a user to edit a existing friction data set.
        '------------------------------------------------------------------------

        Dim HelpIndex As Integer = 2

        ' These indexes come from the current tree and list selections. A zero type or size index
        ' means that level is not selected, and this decides below which object is edited.
        Dim MatIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()
        Dim FrictionModel_Index As Integer = GetFrictionIndex()
        Dim DataBase_Index As Integer

        ' In EXE_Mode, a runtime error in the rest of the handler is skipped and execution resumes
        ' at the next statement; outside that mode errors propagate normally.
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' This guard also protects the SelectedItems(0) access used when the row is updated at the
        ' end.
        If LVW_FrictionDataSets.SelectedItems.Count = 0 Then
            ShowMessage("Please select a friction data set to change.", , MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        ' Only source types 2, 4 and 5 open the editor; any other value falls through to the
        ' read-only warning.
        Select Case GetFrictionSourceType()

            Case 2, 4, 5

                Dim SetDefault As Boolean
                Dim FrictionDataSetName As String
                Dim FrictionValue As Single
                Dim FrictionValueUnits As String
                Dim FrictionModel As Integer
                Dim FrictionDescription As String
                Dim Index As Integer
                Dim Check As DialogResult

                '## Get material, size, and type

                Dim mat As Object
                ' mat is typed as Object so the same late-bound calls below work on a type, size
                ' or material. The deepest selected level wins: type index 3 with size index 2
                ' edits the type, not the size.
                If TypeIndex > 0 Then
                    mat = ComponentData.PipeMaterialList(MatIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
                ElseIf SizeIndex > 0 Then
                    mat = ComponentData.PipeMaterialList(MatIndex).PipeSize(SizeIndex)
                Else
                    mat = ComponentData.PipeMaterialList(MatIndex)
                End If

                ' The current description is captured before the dialog opens, so
                ' ModifyFrictionDataSet can still find the set by its old name if the user renames
                ' it.
                FrictionDataSetName = mat.FrictionDescription(FrictionModel_Index)

                Dim FRM As New DBEdit_Material_Form
                With FRM

                    '## Set the Edit mode to .FrictionData

                    .SetupMSTEdit(4)

                    '## Fill the form

                    If TypeIndex > 0 Then   '## A Pipe Type has been selected
                        ' The tree nests Material, then Size, then Type, so the selected node's
                        ' parent and grandparent supply the size and material names.
                        .TXT_Type.Text = TVW_Materials.SelectedNode.Text
                        .TXT_Size.Text = TVW_Materials.SelectedNode.Parent.Text
                        .TXT_Material.Text = TVW_Materials.SelectedNode.Parent.Parent.Text

                        .TXT_InnerDiameter.Text = ToSTR(mat.ID)
                        ' If the stored diameter units are not already in the combo, a custom
                        ' display entry is added and the selection is retried, so the units can be
                        ' shown.
                        SetDefault = Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, mat.IDUnits)
                        If Not SetDefault Then
                            Dim UnitsString As String = GetCustomDisplayUnit(10, mat.IDUnits)
                            .CMB_InnerDiameterUnits.RENVEVIAListAdd(UnitsString, mat.IDUnits) 'Add new units to list so that they are available in the grid.
                            SetDefault = Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, mat.IDUnits)
                        End If

                    ElseIf SizeIndex > 0 Then   '## A Pipe Size has been selected

                        .TXT_Size.Text = TVW_Materials.SelectedNode.Text
                        .TXT_Material.Text = TVW_Materials.SelectedNode.Parent.Text
                    Else    '## A Pipe Material has been selected
                        .TXT_Material.Text = TVW_Materials.SelectedNode.Text
                    End If

                    ' DataBase_Index is declared outside the Select block because it is recorded
                    ' after the dialog closes. Locking the database combo keeps the set in its
                    ' current source.
                    DataBase_Index = mat.FrictionSourceDBIndex(FrictionModel_Index)
                    .CMB_DataBase.RENVEVIAListSetSelectedItem(DataBase_Index)
                    .CMB_DataBase.Enabled = False

                    ' The dialog is pre-filled with the stored model, value and description. The
                    ' whole roughness text is selected so typing replaces it.
                    .CMB_RoughnessType.SelectedIndex = .CMB_RoughnessType.RENVEVIAListGetIndex(mat.FrictionModel(FrictionModel_Index))
                    .TXT_Roughness.Text = ToSTR(mat.FrictionValue(FrictionModel_Index))
                    .TXT_Roughness.SelectionStart = 0
                    .TXT_Roughness.SelectionLength = .TXT_Roughness.Text.Length
                    .TXT_FrictionDescription.Text = mat.FrictionDescription(FrictionModel_Index)

                    'Handle the roughness units conversion.
                    Index = Change_ComboBox_ListIndex(.CMB_RoughnessUnits, mat.FrictionValueUnits(FrictionModel_Index))
                    ' This is the same fallback for roughness units: a result of 0 means the units
                    ' were not found, so an entry is added and selected.
                    If Index = 0 Then
                        Dim UnitsString As String = GetCustomDisplayUnit(10, mat.FrictionValueUnits(FrictionModel_Index))
                        .CMB_RoughnessUnits.RENVEVIAListAdd(UnitsString, mat.FrictionValueUnits(FrictionModel_Index)) 'Add new units to list so that they are available in the grid.
                        Index = Change_ComboBox_ListIndex(.CMB_RoughnessUnits, mat.FrictionValueUnits(FrictionModel_Index))
                    End If

                    '##  Show the form.
                    Check = .ShowDialog

                End With

                ' Changes are applied only when the form was not cancelled and the dialog returned
                ' OK.
                If FormWasCancelled(FRM) Then Exit Sub
                If Not Check = DialogResult.OK Then Exit Sub

                Cursor.Current = Cursors.WaitCursor

                ' Each database index is recorded only once, however many edits hit the same
                ' source.
                If Not DBIndexesChanged.Contains(DataBase_Index) Then
                    DBIndexesChanged.Add(DataBase_Index)
                End If

                With FRM
                    ' Values are read back from the dialog. The units are taken as the combo's
                    ' display text, while the model is taken from the selected item's value.
                    FrictionValue = CSingle(.TXT_Roughness.Text)
                    FrictionValueUnits = .CMB_RoughnessUnits.Text
                    FrictionModel = .CMB_RoughnessType.RENVEVIAListSelectedValue()
                    FrictionDescription = Clean_String(.TXT_FrictionDescription.Text)
                End With

                ' The edit is applied to the late-bound object, using the old name to find the
                ' set.
                SetDefault = mat.ModifyFrictionDataSet(FrictionDataSetName, FrictionDescription, FrictionValue, FrictionValueUnits, FrictionModel)

                ' The selected row is updated in place: column 0 holds the description and column
                ' 1 the model text. Column 2 holds the value, with units appended only when
                ' UnitsExist accepts them, giving "0.0015 mm" rather than just "0.0015".
                With LVW_FrictionDataSets.SelectedItems(0)
                    .Text = FrictionDescription
                    .SubItems(1).Text = GetRoughText(FrictionModel)
                    If UnitsExist(FrictionValueUnits) Then
                        .SubItems(2).Text = ToSTR(FrictionValue) & " " & FrictionValueUnits
                    Else
                        .SubItems(2).Text = ToSTR(FrictionValue)
                    End If
                End With

                ' The list is then rebuilt from the selected node, so the row shows the stored
                ' data rather than only the in-place edits.
                LoadMaterialInListView(New TreeViewEventArgs(TVW_Materials.SelectedNode))
                Cursor.Current = Cursors.Default
                DBChanged = True

            Case Else
                ShowMessage("This friction data set cannot be changed because it is from a read-only file.", , MessageBoxIcon.Warning, Me)
        End Select

    End Sub

    ''' <summary>
    ''' This deletes the selected friction data set after confirmation, working at the deepest
    ''' selected level in the same way as the edit handler.
    ''' </summary>
    Private Sub BTN_DeleteFrictionDataSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteFrictionDataSet.Click

        Dim DataSet As String
        Dim MSG As New System.Text.StringBuilder
        If LVW_FrictionDataSets.SelectedItems.Count > 0 Then
            DataSet = LVW_FrictionDataSets.SelectedItems(0).Text
        End If

        ' DataSet stays Nothing when no row is selected; IsNullOrEmpty covers that case as well as
        ' an empty row text.
        If String.IsNullOrEmpty(DataSet) = True Then
            ShowMessage("No friction data set is selected. Nothing to delete.", , MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        With LVW_FrictionDataSets
            MSG.AppendLine("Delete the following friction data set item?")
            MSG.AppendLine()
            MSG.Append("Data Set= ").AppendLine(.SelectedItems(0).Text)
            MSG.Append("Model=    ").AppendLine(.SelectedItems(0).SubItems(1).Text)
            MSG.Append("Value=      ").AppendLine(.SelectedItems(0).SubItems(2).Text)
        End With

        ' The second button, No, is the default, so pressing Enter cancels the delete.
        If ShowMessage(MSG.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub

        Dim Success As Boolean
        Dim MatInd As Integer = GetMaterialIndex()
        Dim SizeInd As Integer = GetSizeIndex()
        Dim TypeInd As Integer = GetTypeIndex()
        Dim FModel_Ind As Integer = GetFrictionIndex()
        Dim DataBase_Index As Integer

        If TypeInd > 0 Then
            With ComponentData.PipeMaterialList(MatInd).PipeSize(SizeInd).PipeType(TypeInd)
                ' The database index is read before the set is removed, so the affected source can
                ' still be recorded afterwards.
                DataBase_Index = .FrictionSourceDBIndex(FModel_Ind)
                Success = .RemoveFrictionDataSet(DataSet)
                If Not Success Then
                    ' MSG still holds the confirmation text, so the error line is appended after
                    ' it.
                    MSG.Append("An unknown error occurred deleting the Friction Data Set: ").Append(DataSet)
                    ShowMessage(MSG.ToString, , MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
                'Check if we need to set the Friction Data Set default to something else
                With ComponentData.PipeMaterialList(MatInd).PipeSize(SizeInd).PipeType(TypeInd)
                    ' If the removed set was the default and other sets remain, the first
                    ' remaining set becomes the default. If none remain, the default keeps the
                    ' removed name. At type level, only the type itself changes.
                    If .FrictionDataSetDefault = DataSet Then
                        If .NumFrictionDataSets > 0 Then
                            'Use the first friction data set as the default.
                            DataSet = .FrictionDescription(1)
                            .FrictionDataSetDefault = DataSet
                        End If
                    End If
                End With
            End With
        ElseIf SizeInd > 0 Then
            With ComponentData.PipeMaterialList(MatInd).PipeSize(SizeInd)
                DataBase_Index = .FrictionSourceDBIndex(FModel_Ind)
                Success = .RemoveFrictionDataSet(DataSet)
                If Not Success Then
                    MSG.Append("An unknown error occurred deleting the Friction Data Set: ").Append(DataSet)
                    ShowMessage(MSG.ToString, , MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
                'Check if we need to set the Friction Data Set default to something else
                With ComponentData.PipeMaterialList(MatInd).PipeSize(SizeInd)
                    ' At size level, the same rule applies to the size itself.
                    If .FrictionDataSetDefault = DataSet Then
                        If .NumFrictionDataSets > 0 Then
                            'Use the first friction data set as the default.
                            DataSet = .FrictionDescription(1)
                            .FrictionDataSetDefault = DataSet
                            ' The new default at size level is also pushed to every type under the
                            ' size.
                            For z As Integer = 1 To .NumTypes
                                .PipeType(z).FrictionDataSetDefault = DataSet
                            Next
                        End If
                    End If
                End With
            End With
        ElseIf MatInd > 0 Then
            With ComponentData.PipeMaterialList(MatInd)
                DataBase_Index = .FrictionSourceDBIndex(FModel_Ind)
                Success = .RemoveFrictionDataSet(DataSet)
                If Not Success Then
                    MSG.Append("An unknown error occurred deleting the Friction Data Set: ").Append(DataSet)
                    ShowMessage(MSG.ToString, , MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
                'Check if we need to set the Friction Data Set default to something else
                With ComponentData.PipeMaterialList(MatInd)
                    If .FrictionDataSetDefault = DataSet Then
                        If .NumFrictionDataSets > 0 Then
                            'Use the first friction data set as the default.
                            DataSet = .FrictionDescription(1)
                            .FrictionDataSetDefault = DataSet
                            ' The new default at material level is pushed to every size and to
                            ' each type within it, so the whole subtree shares one default.
                            For z As Integer = 1 To .NumSizes
                                With .PipeSize(z)
                                    .FrictionDataSetDefault = DataSet
                                    For y As Integer = 1 To .NumTypes
                                        .PipeType(y).FrictionDataSetDefault = DataSet
                                    Next
                                End With
                            Next
                        End If
                    End If
                End With
            End With
        End If

        'If We Have Reached this point then the database was successfully changed.
        If Not DBIndexesChanged.Contains(DataBase_Index) Then
            ' The source database is marked as changed exactly once, for the later save step that
            ' reads DBIndexesChanged.
            DBIndexesChanged.Add(DataBase_Index)
        End If
        ' The list view is reloaded from the selected tree node so the deleted row disappears.
        LoadMaterialInListView(New TreeViewEventArgs(TVW_Materials.SelectedNode))
        DBChanged = True

    End Sub
End Class
