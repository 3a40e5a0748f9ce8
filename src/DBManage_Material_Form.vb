' Handles three buttons on the materials database form: collapsing the material tree, deleting an
' insulation data set from the selected tree entry, and editing that entry. The delete and edit
' handlers turn the tree selection into material, size and type indexes and act on the deepest
' level whose index is positive, so a type wins over a size and a size over a material. They then
' add the owning database index to the shared DBIndexesChanged list, once only, and set DBChanged.
' Delete and the type edit finish by rebuilding the list view from the selected tree node through
' LoadMaterialInListView.
Option Explicit On

Imports System.Text


Partial Friend Class DBManage_Material_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the partial class can attach to it with
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents CHK_ShowInternalLibrary As System.Windows.Forms.CheckBox


    Private Sub BTN_CollapseTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CollapseTree.Click
        ' This is a single-line If, so errors are ignored only when EXE_Mode is True; otherwise an
        ' error in the tree call propagates to the caller.
        If EXE_Mode Then On Error Resume Next
        Dim checkState As Boolean = False
        ' The flag passed is False, so the shared tree helper is used here to collapse the tree
        ' rather than expand it.
        ExpandEntireTree(checkState, TVW_Materials)
    End Sub


    Private Sub BTN_DeleteInsulationDataSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteInsulationDataSet.Click
        Dim message As StringBuilder = New StringBuilder
        Dim messageString As String
        Dim title As String
        Dim dataSetName As String = Nothing
        ' Only the first selected row is used. With no selection, dataSetName stays Nothing and
        ' the check below stops the handler.
        If LVW_InsulationDataSets.SelectedItems.Count > 0 Then
            dataSetName = LVW_InsulationDataSets.SelectedItems(0).Text
        End If

        ' IsNullOrEmpty covers both cases: no selected row, and a row whose text is blank.
        If String.IsNullOrEmpty(dataSetName) Then
            title = "No Insulation data set is selected. Nothing to delete."
            Common_Mod.ShowMessage(title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        With LVW_InsulationDataSets
            message.AppendLine("Delete the following Insulation data set item?")
            message.AppendLine()
            ' The prompt reads SubItems(1) and SubItems(2), so the selected row must have at least
            ' three columns holding type and value.
            message.Append("Data Set= ").AppendLine(.SelectedItems(0).Text)
            message.Append("Type=     ").AppendLine(.SelectedItems(0).SubItems(1).Text)
            message.Append("Value=      ").Append(.SelectedItems(0).SubItems(2).Text)
        End With

        messageString = message.ToString
        ' Button2 is the default, so pressing Enter answers No and nothing is deleted.
        Dim response As Integer = Common_Mod.ShowMessage(messageString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, 0)
        message.Clear()
        If response = vbNo Then Exit Sub

        ' The indexes are resolved only after the user confirms. For example, TypeIndex 0 with
        ' SizeIndex 3 skips the type branch and deletes from the size entry.
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()
        Dim InsulationIndex As Integer = GetInsulationIndex()
        Dim dbIndex As Integer
        Dim removed As Boolean
        ' Declared as Object because the material, size and type entries are different objects.
        ' The RemoveInsulationDataSet and InsulationSourceDBIndex calls are bound at run time.
        Dim dbMaterial As Object

        If TypeIndex > 0 Then
            ' The types within the pipe size.
            dbMaterial = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
            ' A False result ends the handler before dbIndex is recorded or DBChanged is set, so a
            ' failed delete leaves the change tracking untouched.
            removed = dbMaterial.RemoveInsulationDataSet(dataSetName, -1)
            ' The database index is read after the removal, using the InsulationIndex that was
            ' captured before it.
            dbIndex = dbMaterial.InsulationSourceDBIndex(InsulationIndex)
            dbMaterial = Nothing

            If removed = False Then
                message.Append("An unknown error occurred deleting the Insulation Data Set: ").Append(dataSetName)
                messageString = message.ToString
                Common_Mod.ShowMessage(messageString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                message.Clear()
                Exit Sub
            End If

        ElseIf SizeIndex > 0 Then
            ' The size list itself.
            dbMaterial = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
            removed = dbMaterial.RemoveInsulationDataSet(dataSetName, -1)
            dbIndex = dbMaterial.InsulationSourceDBIndex(InsulationIndex)

            dbMaterial = Nothing
            If removed = False Then
                message.Append("An unknown error occurred deleting the Insulation Data Set: ").Append(dataSetName)
                messageString = message.ToString
                Common_Mod.ShowMessage(messageString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                message.Clear()
                Exit Sub
            End If

        ElseIf MaterialIndex > 0 Then
            ' The Material name
            dbMaterial = PipeMaterialList(MaterialIndex)
            removed = dbMaterial.RemoveInsulationDataSet(dataSetName, -1)
            dbIndex = dbMaterial.InsulationSourceDBIndex(InsulationIndex)
            dbMaterial = Nothing
            If removed = False Then
                message.Append("An unknown error occurred deleting the Insulation Data Set: ").Append(dataSetName)
                messageString = message.ToString
                Common_Mod.ShowMessage(messageString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                message.Clear()
                Exit Sub
            End If
        Else
            ' None of the indexes is positive, so the handler returns without deleting anything or
            ' marking a change.
            Exit Sub
        End If

        ' The Contains check keeps each database index in DBIndexesChanged only once, however many
        ' deletions hit the same database.
        If DBIndexesChanged.Contains(dbIndex) = False Then
            DBIndexesChanged.Add(dbIndex)
        End If

        ' The list view is rebuilt by wrapping the current tree node in TreeViewEventArgs, so the
        ' deleted row disappears from the list.
        LoadMaterialInListView(New TreeViewEventArgs((TVW_Materials.SelectedNode)))
        DBChanged = True

    End Sub

    Private Sub BTN_Edit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Edit.Click
        'A dialog will pop up to allow the options to be changed.
        '   Once the OK button has been clicked it should update the
        '   listing automatically.
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()
        ' Declared without a type, so dbPipe is an Object and its members are bound at run time,
        ' whichever level it holds.
        Dim dbPipe
        Dim FoundUnits As Boolean
        Dim title As String
        Dim response As DialogResult
        Dim PipeEditbox As DBEdit_Material_Form

        ' Only the type level opens the full dimension dialog. The size and material levels can
        ' only be renamed.
        If TypeIndex > 0 Then
            dbPipe = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex)

            Dim message As String = Nothing
            ' The read-only check is made here in the type branch; the rename branch below makes
            ' its own check.
            If DatabaseObj(dbPipe.MSTSourceDBIndex).DBReadOnly Then
                message = "This is a read-only library and cannot be edited."
            End If

            If String.IsNullOrEmpty(message) = False Then
                Common_Mod.ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If

            PipeEditbox = New DBEdit_Material_Form
            With PipeEditbox
                .SetupMSTEdit(2)

                ' Fill in the Text boxes
                .TXT_Material.Text = dbPipe.MaterialName
                .TXT_Size.Text = dbPipe.SizeName
                .TXT_Type.Text = dbPipe.Name

                .Geometry = PipeMaterialList(MaterialIndex).Geometry
                ' The geometry shown comes from the parent material entry, not from the type
                ' itself.
                .CMB_Geometry.SelectedIndex = .CMB_Geometry.RENVEVIAListGetIndex(.Geometry)

                .TXT_InnerDiameter.Text = CommonStrings.ToSTR(dbPipe.ID)
                ' Change_ComboBox_ListIndex returns False when the stored unit is not in the list.
                ' In that case a custom display entry is added and selected. The result of the
                ' second call is not checked.
                FoundUnits = CommonControls.Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, dbPipe.IDUnits, False, False, False)
                If FoundUnits = False Then
                    ' In this case, you probably have user units specified.
                    ' Need to put then onto the ComboBox.
                    title = GetCustomDisplayUnit(10, dbPipe.IDUnits)
                    .CMB_InnerDiameterUnits.RENVEVIAListAdd(title, dbPipe.IDUnits, -1)
                    '' Now set this new value as current.
                    FoundUnits = CommonControls.Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, dbPipe.IDUnits, False, False, False)
                End If

                ' The optional dimensions are loaded only when the value is positive and its units
                ' exist. Because And does not short-circuit, UnitsExist is called even when the
                ' value is zero or negative.
                If dbPipe.NonCylinder1 > 0 And CommonStrings.UnitsExist(dbPipe.NonCylinder1Units) Then
                    .TXT_NonCylinder1.Text = CommonStrings.ToSTR(dbPipe.NonCylinder1)
                    FoundUnits = CommonControls.Change_ComboBox_ListIndex(.CMB_NonCylinder1Units, dbPipe.NonCylinder1Units, False, False, False)
                    If FoundUnits = False Then
                        ' In this case, you probably have user units specified.
                        ' Need to put then onto the ComboBox.
                        title = GetCustomDisplayUnit(10, dbPipe.NonCylinder1Units)
                        .CMB_NonCylinder1Units.RENVEVIAListAdd(title, dbPipe.NonCylinder1Units, -1)
                        '' Now set this new value as current.
                        FoundUnits = CommonControls.Change_ComboBox_ListIndex(.CMB_NonCylinder1Units, dbPipe.NonCylinder1Units, False, False, False)
                    End If
                End If

                If dbPipe.NonCylinder2 > 0 And CommonStrings.UnitsExist(dbPipe.NonCylinder2Units) Then
                    .TXT_NonCylinder2.Text = CommonStrings.ToSTR(dbPipe.NonCylinder2)
                    FoundUnits = CommonControls.Change_ComboBox_ListIndex(.CMB_NonCylinder2Units, dbPipe.NonCylinder2Units, False, False, False)
                    If FoundUnits = False Then
                        ' In this case, you probably have user units specified.
                        ' Need to put then onto the ComboBox.
                        title = GetCustomDisplayUnit(10, dbPipe.NonCylinder2Units)
                        .CMB_NonCylinder2Units.RENVEVIAListAdd(title, dbPipe.NonCylinder2Units, -1)
                        '' Now set this new value as current.
                        FoundUnits = CommonControls.Change_ComboBox_ListIndex(.CMB_NonCylinder2Units, dbPipe.NonCylinder2Units, False, False, False)
                    End If
                End If

                If dbPipe.WallThickness > 0 And CommonStrings.UnitsExist(dbPipe.WallThicknessUnits) Then
                    .TXT_WallThickness.Text = CommonStrings.ToSTR(dbPipe.WallThickness)
                    FoundUnits = CommonControls.Change_ComboBox_ListIndex(.CMB_WallThicknessUnits, dbPipe.WallThicknessUnits, False, False, False)
                    If FoundUnits = False Then
                        ' In this case, you probably have user units specified.
                        ' Need to put then onto the ComboBox.
                        title = GetCustomDisplayUnit(10, dbPipe.WallThicknessUnits)
                        .CMB_WallThicknessUnits.RENVEVIAListAdd(title, dbPipe.WallThicknessUnits, -1)
                        '' Now set this new value as current.
                        FoundUnits = CommonControls.Change_ComboBox_ListIndex(.CMB_WallThicknessUnits, dbPipe.WallThicknessUnits, False, False, False)
                    End If
                End If

                ' The dialog is modal. Its fields are read back below, before Dispose runs.
                response = PipeEditbox.ShowDialog()
                If response = DialogResult.OK Then

                    ' Then update the changes on the unit as well as in
                    ' the actual input data.
                    dbPipe.Name = .TXT_Type.Text
                    TVW_Materials.SelectedNode.Text = .TXT_Type.Text

                    ' All four dimensions are written back from the text boxes, including optional
                    ' ones that were left blank when the dialog was filled.
                    dbPipe.ID = CommonNumbers.CSingle(.TXT_InnerDiameter.Text, False, False)
                    dbPipe.IDUnits = .CMB_InnerDiameterUnits.Text

                    dbPipe.NonCylinder1 = CommonNumbers.CSingle(.TXT_NonCylinder1.Text, False, False)
                    dbPipe.NonCylinder1Units = .CMB_NonCylinder1Units.Text

                    dbPipe.NonCylinder2 = CommonNumbers.CSingle(.TXT_NonCylinder2.Text, False, False)
                    dbPipe.NonCylinder2Units = .CMB_NonCylinder2Units.Text

                    dbPipe.WallThickness = CommonNumbers.CSingle(.TXT_WallThickness.Text, False, False)
                    dbPipe.WallThicknessUnits = .CMB_WallThicknessUnits.Text

                    DBChanged = True
                End If
            End With
            PipeEditbox.Dispose()
            ' The list view is reloaded whether the dialog returned OK or was cancelled.
            LoadMaterialInListView(New TreeViewEventArgs((TVW_Materials.SelectedNode)))

        ElseIf (MaterialIndex > 0 Or SizeIndex > 0) Then
            Dim dbLabel As String
            '' This could be either type of base information.
            If SizeIndex > 0 Then
                dbPipe = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
                dbLabel = "New Size Name"
            ElseIf MaterialIndex > 0 Then
                dbPipe = PipeMaterialList(MaterialIndex)
                dbLabel = "New Material Name"
            End If

            ' The read-only flag is taken from the database that owns the selected size or
            ' material, using its own MSTSourceDBIndex.
            If DatabaseObj(dbPipe.MSTSourceDBIndex).DBReadOnly Then
                Common_Mod.ShowMessage("This is a read-only library and cannot be edited.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If

            Dim RenamePipeMaterial_Form As New General_Textbox_Form
            With RenamePipeMaterial_Form
                .Text = dbLabel
                .LBL_Header.Text = dbLabel & ":"
                .TXT_Name.Text = dbPipe.Name

                response = RenamePipeMaterial_Form.ShowDialog()
                If response = DialogResult.OK Then
                    ' Only the name changes in this branch, and the list view is not reloaded;
                    ' just the tree node text is updated.
                    dbPipe.RenamePipeMaterial(.TXT_Name.Text)
                    TVW_Materials.SelectedNode.Text = .TXT_Name.Text
                    DBChanged = True
                End If
            End With
            RenamePipeMaterial_Form.Dispose()

        Else
            Exit Sub
        End If

        ' Reached after either edit branch, whether OK or Cancel was chosen, so the owning
        ' database index is recorded even when nothing changed. Unlike the delete handler, this
        ' uses MSTSourceDBIndex.
        If DBIndexesChanged.Contains(dbPipe.MSTSourceDBIndex) = False Then
            DBIndexesChanged.Add(dbPipe.MSTSourceDBIndex)
        End If
        dbPipe = Nothing

    End Sub
End Class
