' Handlers on the material database form for editing one insulation data set of the selected tree
' node, deleting the selected material, size or type, and expanding the material tree. The edit
' and delete handlers find the level of the selected node from the material, size and type
' indexes. A positive type index means a type node, otherwise a positive size index means a size
' node, otherwise a material node. Changes go into the in-memory CodeBase.ComponentData lists. The
' affected source database index is added to DBIndexesChanged and DBChanged is set, so the changed
' libraries can be written later. After each change the list view or tree is reloaded from the
' updated data.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class DBManage_Material_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Edits the insulation data set selected in LVW_InsulationDataSets for the selected material,
    ''' size or type. It fills a DBEdit_Material_Form with the stored values and, on OK, replaces
    ''' the data set found by its old description. It then refreshes the list view row and reloads
    ''' the list view.
    ''' </summary>
    Private Sub BTN_EditInsulationDataSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditInsulationDataSet.Click
        ' Only the starting value of SourceDBIndex; it is replaced by the data set's own source
        ' database before the index is recorded as changed.
        Const DB_USER As Integer = 2
        Dim UnitsIndex As Boolean, ItemIndex As Integer, newUnits As String
        Dim Description, NewDescription, newDatabase As String
        Dim NewThickness As Single
        Dim MatIndex, PipeSizeIndex, PipeTypeIndex, SourceDBIndex As Integer
        Dim InsulationIndex As Integer
        ' Holds a material, size or type object, so every member used on it is late-bound and must
        ' exist on all three kinds.
        Dim PipeDat As Object
        Dim EditForm As DBEdit_Material_Form
        Dim DlgResult As DialogResult

        SourceDBIndex = DB_USER
        MatIndex = GetMaterialIndex
        PipeSizeIndex = GetSizeIndex
        PipeTypeIndex = GetTypeIndex
        InsulationIndex = GetInsulationIndex

        ' In EXE_Mode any runtime error later in this handler moves on to the next statement
        ' instead of being raised.
        If EXE_Mode Then On Error Resume Next

        'See if the selected item can be edited
        If LVW_InsulationDataSets.SelectedItems.Count = 0 Then
            ShowMessage("First select a Insulation data set to change.", , MessageBoxIcon.Warning, Me)
            Exit Sub
        End If
        ' Only user, local and user-read-file sources go on to the edit dialog; every other source
        ' type stops here with a warning.
        Select Case GetInsulationSourceType()
            Case SourceTypeEnum.DBUser, SourceTypeEnum.DBLocal, SourceTypeEnum.DBUserReadFile
            Case Else
                ShowMessage("This Insulation data set cannot be changed because it is from a read-only file.", , MessageBoxIcon.Warning, Me)
                Exit Sub
        End Select

        'Get the description
        If PipeTypeIndex > 0 Then
            ' The deepest selected level owns the insulation data. A zero index means that level
            ' is not part of the selection.
            PipeDat = CodeBase.ComponentData.PipeMaterialList(MatIndex).PipeSize(PipeSizeIndex).PipeType(PipeTypeIndex)
        ElseIf PipeSizeIndex > 0 Then
            PipeDat = CodeBase.ComponentData.PipeMaterialList(MatIndex).PipeSize(PipeSizeIndex)
        Else
            PipeDat = CodeBase.ComponentData.PipeMaterialList(MatIndex)
        End If
        ' The old description is kept because ModifyInsulationDataSet uses it to find the data set
        ' to replace.
        Description = CStr(PipeDat.InsulationDescription(InsulationIndex))

        'Show form to gather input data
        EditForm = New DBEdit_Material_Form
        With EditForm
            .SetupMSTEdit(EItem.Insulation)

            ' A type node sits two levels under its material node, so the parent chain supplies
            ' the size and material names shown in the dialog.
            If PipeTypeIndex > 0 Then
                'Get Type Edit Box
                .TXT_Type.Text = TVW_Materials.SelectedNode.Text
                .TXT_Size.Text = TVW_Materials.SelectedNode.Parent.Text
                .TXT_Material.Text = TVW_Materials.SelectedNode.Parent.Parent.Text
                .TXT_InnerDiameter.Text = ToSTR(PipeDat.ID)
                ' When the stored diameter unit is not already in the combo, a display name for it
                ' is added and the lookup is repeated so the unit can be selected.
                UnitsIndex = CommonControls.Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, CStr(PipeDat.IDUnits))
                If Not UnitsIndex Then
                    newUnits = GetCustomDisplayUnit(EDataType.Length, CStr(PipeDat.IDUnits))
                    .CMB_InnerDiameterUnits.RENVEVIAListAdd(newUnits, CStr(PipeDat.IDUnits))
                    UnitsIndex = CommonControls.Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, CStr(PipeDat.IDUnits))
                End If
            ElseIf PipeSizeIndex > 0 Then
                'Get Size Edit Box
                .TXT_Size.Text = TVW_Materials.SelectedNode.Text
                .TXT_Material.Text = TVW_Materials.SelectedNode.Parent.Text
            Else
                'Get Material Edit Box
                .TXT_Material.Text = TVW_Materials.SelectedNode.Text
            End If

            ' The database combo shows the data set's real source and is locked, so the edit
            ' cannot move the data set to another database.
            SourceDBIndex = PipeDat.InsulationSourceDBIndex(InsulationIndex)
            .CMB_DataBase.RENVEVIAListSetSelectedItem(SourceDBIndex, True)
            .CMB_DataBase.Enabled = False

            ItemIndex = CommonControls.Change_ComboBox_ListIndex(.CMB_InsulationDatabase, CStr(PipeDat.InsulationDatabase(InsulationIndex)))

            .TXT_InsulationThickness.Text = ToSTR(PipeDat.InsulationThickness(InsulationIndex))
            ' All of the thickness text is selected, so typing replaces the whole value.
            .TXT_InsulationThickness.SelectionStart = 0 : .TXT_InsulationThickness.SelectionLength = .TXT_InsulationThickness.Text.Length()

            .TXT_InsulationDescription.Text = CStr(PipeDat.InsulationDescription(InsulationIndex))
            ItemIndex = CommonControls.Change_ComboBox_ListIndex(.CMB_InsulationThicknessUnits, CStr(PipeDat.InsulationThicknessUnits(InsulationIndex)))
            ' A zero result means the stored thickness unit is not listed; it is added with a
            ' display name, as for the diameter unit.
            If ItemIndex = 0 Then
                newUnits = GetCustomDisplayUnit(EDataType.Length, CStr(PipeDat.InsulationThicknessUnits(InsulationIndex)))
                .CMB_InsulationThicknessUnits.RENVEVIAListAdd(newUnits, CStr(PipeDat.InsulationThicknessUnits(InsulationIndex)))
                ItemIndex = CommonControls.Change_ComboBox_ListIndex(.CMB_InsulationThicknessUnits, CStr(PipeDat.InsulationThicknessUnits(InsulationIndex)))
            End If

            DlgResult = EditForm.ShowDialog()
        End With

        ' Cancelling disposes the dialog and leaves the data and DBIndexesChanged untouched.
        If DlgResult <> Windows.Forms.DialogResult.OK Then EditForm.Dispose() : Exit Sub

        ' From here the edit is committed, and the source database is recorded as changed once,
        ' even if it was already listed.
        Cursor.Current = Cursors.WaitCursor

        'If the item is in a different library, add this library index to the list
        If Not DBIndexesChanged.Contains(SourceDBIndex) Then DBIndexesChanged.Add(SourceDBIndex)

        'Get form data
        With EditForm
            ' The values are read before Dispose, because the dialog's controls cannot be used
            ' afterwards.
            NewThickness = CommonNumbers.CSingle(.TXT_InsulationThickness.Text)
            newUnits = .CMB_InsulationThicknessUnits.Text
            newDatabase = CStr(.CMB_InsulationDatabase.Text)
            NewDescription = Clean_String(.TXT_InsulationDescription.Text)
        End With
        EditForm.Dispose()

        'Update the data
        UnitsIndex = PipeDat.ModifyInsulationDataSet(Description, NewDescription, NewThickness, newUnits, newDatabase)

        'Modify the editbox
        With LVW_InsulationDataSets.SelectedItems(0)
            ' The row is updated in place. Column 1 holds the database and column 2 the thickness,
            ' followed by a space and the unit only when UnitsExist accepts that unit.
            .Text = NewDescription
            .SubItems(1).Text = newDatabase
            If UnitsExist(newUnits) Then
                .SubItems(2).Text = ToSTR(NewThickness) & " " & newUnits
            Else
                .SubItems(2).Text = ToSTR(NewThickness)
            End If
        End With

        ' A TreeViewEventArgs for the current node is passed so the list view reloads as if that
        ' node had just been selected.
        LoadMaterialInListView(New TreeViewEventArgs(TVW_Materials.SelectedNode))

        Cursor.Current = Cursors.Default
        DBChanged = True

    End Sub
    ''' <summary>
    ''' Deletes the selected type, size or material after a read-only check and a Yes/No
    ''' confirmation. A size takes its types with it and a material takes its sizes. The tree is
    ''' then rebuilt, and the parent of the deleted item is selected again.
    ''' </summary>
    Private Sub BTN_Delete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Delete.Click
        Dim PipeMat As PipeMaterial
        Dim PipeSize As PipeSize
        Dim PipeDat As Object
        Dim MsgTitle As String
        Dim PipeMatIndex As Integer
        Dim PipeSizeIndex As Integer
        Dim PipeTypeIndex As Integer
        ' RemoveType and RemoveSize return zero on failure, which is reported as an unknown error.
        Dim res As Integer
        Dim i As Integer
        Dim ShowData As StringBuilder

        PipeMatIndex = CInt(GetMaterialIndex)
        PipeSizeIndex = GetSizeIndex()
        PipeTypeIndex = GetTypeIndex()

        Dim TVW As TreeView = TVW_Materials
        Dim reply As DialogResult

        If PipeTypeIndex > 0 Then
            PipeDat = CodeBase.ComponentData.PipeMaterialList(PipeMatIndex).PipeSize(PipeSizeIndex).PipeType(PipeTypeIndex)
            ' Items from internal, customer or network sources are refused. Any non-empty MsgTitle
            ' after these checks means the deletion is blocked.
            Select Case CodeBase.ComponentData.DatabaseObj(PipeDat.MSTSourceDBIndex).DBSourceType
                Case SourceTypeEnum.EGIS_OR_CUST, SourceTypeEnum.DBInternal
                    MsgTitle = "This Type item is contained in a read-only internal RENVEVIA library " & "and cannot be deleted."
                Case SourceTypeEnum.DBNetwork
                    MsgTitle = "This Type item is contained in a read-only network library " & "and cannot be deleted."
            End Select
            ' The read-only flag of the source database blocks deletion whatever its source type
            ' is, and replaces the earlier message.
            If CodeBase.ComponentData.DatabaseObj(PipeDat.MSTSourceDBIndex).DBReadOnly Then MsgTitle = "This Type item is contained in a read-only library and cannot be deleted."
            If Not String.IsNullOrEmpty(MsgTitle) Then
                ShowMessage(MsgTitle, , MessageBoxIcon.Warning, Me)
                Exit Sub
            End If
            ' The confirmation text names the item by walking up from the selected node to its
            ' size and material.
            ShowData = New StringBuilder
            ShowData.AppendLine("Delete the following library item?").AppendLine()
            ShowData.Append("Material= ").AppendLine(TVW.SelectedNode.Parent.Parent.Text)
            ShowData.Append("Size=     ").AppendLine(TVW.SelectedNode.Parent.Text)
            ShowData.Append("Type=     ").AppendLine(TVW.SelectedNode.Text)
            MsgTitle = ShowData.ToString()
        ElseIf PipeSizeIndex > 0 Then
            PipeDat = CodeBase.ComponentData.PipeMaterialList(PipeMatIndex).PipeSize(PipeSizeIndex)
            MsgTitle = ""
            Select Case CodeBase.ComponentData.DatabaseObj(PipeDat.MSTSourceDBIndex).DBSourceType
                Case SourceTypeEnum.EGIS_OR_CUST, SourceTypeEnum.DBInternal
                    MsgTitle = "This Size item is contained in a read-only internal library and cannot be deleted."
                Case SourceTypeEnum.DBNetwork
                    MsgTitle = "This Size item is contained in a read-only network library and cannot be deleted."
            End Select
            If CodeBase.ComponentData.DatabaseObj(PipeDat.MSTSourceDBIndex).DBReadOnly Then MsgTitle = "This Size item is contained in a read-only library and cannot be deleted."
            If Not String.IsNullOrEmpty(MsgTitle) Then
                ShowMessage(MsgTitle, , MessageBoxIcon.Warning, Me) : Exit Sub
            Else
                ' Deleting a size also removes the types under it that are not read-only, as the
                ' prompt states.
                Dim ShowDat As New StringBuilder
                ShowDat.AppendLine("Delete the following library items?").AppendLine()
                ShowDat.Append("Material= ").AppendLine(TVW.SelectedNode.Parent.Text)
                ShowDat.Append("Size=     ").AppendLine(TVW.SelectedNode.Text)
                ShowDat.AppendLine("Type=      All Types that are not read-only")
                MsgTitle = ShowDat.ToString()
            End If
        ElseIf PipeMatIndex > 0 Then
            PipeDat = CodeBase.ComponentData.PipeMaterialList(PipeMatIndex)
            MsgTitle = ""
            Select Case CodeBase.ComponentData.DatabaseObj(PipeDat.MSTSourceDBIndex).DBSourceType
                Case SourceTypeEnum.EGIS_OR_CUST, SourceTypeEnum.DBInternal
                    MsgTitle = "This Material item is contained in a read-only internal RENVEVIA library and cannot be deleted."
                Case SourceTypeEnum.DBNetwork
                    MsgTitle = "This Material item is contained in a read-only network library and cannot be deleted."
            End Select
            If CodeBase.ComponentData.DatabaseObj(PipeDat.MSTSourceDBIndex).DBReadOnly Then MsgTitle = "This Material item is contained in a read-only library and cannot be deleted."
            If Not String.IsNullOrEmpty(MsgTitle) Then
                ShowMessage(MsgTitle, , MessageBoxIcon.Warning, Me) : Exit Sub
            Else
                Dim ShowDat1 As New StringBuilder
                ShowDat1.AppendLine("Delete the following library items?").AppendLine()
                ShowDat1.Append("Material= ").AppendLine(TVW.SelectedNode.Text)
                ShowDat1.Append("Size= All Sizes that are not read-only" & ControlChars.NewLine)
                ShowDat1.AppendLine("Type= All Types that are not read-only")
                MsgTitle = ShowDat1.ToString()
            End If
        End If

        'ask if user really wants to delete 
        reply = ShowMessage(MsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2)
        ' The prompt's default button is No, so pressing Enter does not delete. Only a No reply
        ' ends the handler here.
        If reply = DialogResult.No Then PipeDat = Nothing : Exit Sub

        If PipeTypeIndex > 0 Then
            PipeSize = CodeBase.ComponentData.PipeMaterialList(PipeMatIndex).PipeSize(PipeSizeIndex)
            With PipeSize
                ' The type is removed by name from its source database. RemoveType receives
                ' DBIndexesChanged and may add to it.
                res = .RemoveType(.PipeType(PipeTypeIndex).Name, PipeDat.MSTSourceDBIndex, DBIndexesChanged)
            End With
            If res = 0 Then
                MsgTitle = "An unknown error occurred deleting the Type: " & TVW_Materials.SelectedNode.Text
                ShowMessage(MsgTitle, , MessageBoxIcon.Warning, Me) : Exit Sub
            End If

        ElseIf PipeSizeIndex > 0 Then
            PipeMat = CodeBase.ComponentData.PipeMaterialList(PipeMatIndex)
            With PipeMat
                ' The size is removed by name, in the same way as a type.
                res = .RemoveSize(.PipeSize(PipeSizeIndex).Name, PipeDat.MSTSourceDBIndex, DBIndexesChanged)
            End With
            If res = 0 Then
                MsgTitle = "An unknown error occurred deleting the Size: " & TVW_Materials.SelectedNode.Text
                ShowMessage(MsgTitle, , MessageBoxIcon.Warning, Me) : Exit Sub
            End If

        ElseIf PipeMatIndex > 0 Then
            PipeMat = CodeBase.ComponentData.PipeMaterialList(PipeMatIndex)
            With PipeMat
                ' Sizes are always removed from position 1 with source index -1. The loop ends
                ' only once NumSizes reaches 0.
                Do While .NumSizes > 0
                    res = .RemoveSize(.PipeSize(1).Name, -1, DBIndexesChanged)
                Loop
            End With
            ' The material itself is removed only when no sizes are left. For example, with 4
            ' materials and index 2 deleted, entries 3 and 4 move to 2 and 3, slot 4 is cleared,
            ' the count becomes 3 and the array is shrunk to upper bound 3.
            If PipeMat.NumSizes = 0 Then
                For i = PipeMatIndex To CodeBase.ComponentData.NumberOfPipeMaterials - 1
                    CodeBase.ComponentData.PipeMaterialList(i) = CodeBase.ComponentData.PipeMaterialList(i + 1)
                Next i
                CodeBase.ComponentData.PipeMaterialList(CodeBase.ComponentData.NumberOfPipeMaterials) = Nothing
                CodeBase.ComponentData.NumberOfPipeMaterials -= 1
                ReDim Preserve CodeBase.ComponentData.PipeMaterialList(CodeBase.ComponentData.NumberOfPipeMaterials)
            End If
        End If

        'If it is not from a Read-Only file, save the DB file that it came from
        If PipeDat.MSTSourceDBIndex > 0 Then
            ' A positive source index marks that database for saving. Any index the Remove calls
            ' added is not added a second time.
            If Not DBIndexesChanged.Contains(PipeDat.MSTSourceDBIndex) Then DBIndexesChanged.Add(PipeDat.MSTSourceDBIndex)
        End If

        'call the routine from configuration to set up the tree.
        LoadUserMaterial()

        'Set the tree to the information in the component and select it.
        If PipeTypeIndex > 0 Then
            ' PipeMatIndex and PipeSizeIndex still point at the parent after a type or size
            ' deletion, because only a material deletion shifts the material list.
            PipeSize = CodeBase.ComponentData.PipeMaterialList(PipeMatIndex).PipeSize(PipeSizeIndex)
            With PipeSize
                SelectMST(.MaterialName, .Name)
            End With
        ElseIf PipeSizeIndex > 0 Then
            PipeMat = CodeBase.ComponentData.PipeMaterialList(PipeMatIndex)
            With PipeMat
                SelectMST(.Name)
            End With
        Else
            ' After a material delete, the first root node is selected and expanded. This is
            ' skipped when the tree has no nodes.
            If TVW_Materials.Nodes.Count > 0 Then
                With TVW_Materials.Nodes.Item(0)
                    .TreeView.SelectedNode = TVW_Materials.Nodes.Item(0)
                    .Expand()
                End With
            End If
        End If

        ' Drops the late-bound reference to the deleted item's object.
        PipeDat = Nothing

        DBChanged = True

    End Sub
    ''' <summary>
    ''' Expands the material tree through CommonControls.ExpandTreeView; in EXE_Mode errors are
    ''' passed over.
    ''' </summary>
    Private Sub BTN_ExpandNode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandNode.Click
        If EXE_Mode Then On Error Resume Next
        CommonControls.ExpandTreeView(True, TVW_Materials)
    End Sub

End Class
