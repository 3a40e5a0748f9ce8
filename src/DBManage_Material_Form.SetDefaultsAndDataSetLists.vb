Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Imports RENVEVIA.Controls.Classic
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class DBManage_Material_Form
    Inherits System.Windows.Forms.Form

    '*************** 04/28/09

    Private Sub BTN_NewInsulationDataSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewInsulationDataSet.Click
        Dim rtn As DialogResult
        Dim DBIndex As Integer

        DBIndex = 2
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        ' The checks below go type, then size, then material. A type node also has positive size
        ' and material indexes, and a size node a positive material index, so the most specific
        ' level must be tested first or a type would be handled as its material.
        Dim TypeIndex As Integer = GetTypeIndex()
        Dim newMatFlag As Boolean
        Dim tmpStr As String
        ' Declared As Object so one variable can hold a type, a size or a material. Its members
        ' are resolved at run time under Option Strict Off, so a member the held object lacks
        ' fails only when that line runs.
        Dim pm As Object
        '04/02/13-Changed form from material to PM 5 so folks don't lose Properties info - End
        Dim MatForm As DBEdit_Material_Form = New DBEdit_Material_Form
        MatForm.SetupMSTEdit(5)

        '04/17/08-Add Wall Thickness - Start
        If TypeIndex > 0 Then
            pm = ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
            With MatForm
                '04/13/09-Add Library field to record Database Index - Start
                DBIndex = pm.MSTSourceDBIndex
                ' Preselects the library the item came from. The combo stays enabled, so the user
                ' may pick another; the library that is actually written is read back from the
                ' dialog after it closes.
                .CMB_DataBase.RENVEVIAListSetSelectedItem(DBIndex, True)
                '04/13/09-Add Library field to record Database Index - End
                .CMB_DataBase.Enabled = True
                .TXT_Material.Text = pm.MaterialName
                .TXT_Size.Text = pm.SizeName
                .TXT_Type.Text = pm.Name
                '06/16/10-Fixed float conversion error to match 1151 issue
                .TXT_InnerDiameter.Text = CStr(CommonStrings.ToSTR(pm.ID))
                ' If the stored units are not in the combo, a display entry for them is added and
                ' the selection is tried again, so the dialog always opens with the item's own
                ' units.
                newMatFlag = Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, pm.IDUnits, False, False, False)
                If (Not newMatFlag) Then
                    tmpStr = GetCustomDisplayUnit(UnitTypeEnum.iNONE, pm.IDUnits)
                    .CMB_InnerDiameterUnits.RENVEVIAListAdd(tmpStr, pm.IDUnits, -1)
                    newMatFlag = Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, pm.IDUnits, False, False, False)
                End If
                .TXT_InsulationDescription.Text = GetNewInsulationName(pm) '05/22/13-Add Default name For Insulation
            End With
        ElseIf SizeIndex > 0 Then
            pm = ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
            With MatForm
                '04/13/09-Add Library field to record Database Index - Start
                DBIndex = pm.MSTSourceDBIndex
                .CMB_DataBase.RENVEVIAListSetSelectedItem(DBIndex, True)
                '04/13/09-Add Library field to record Database Index - End
                .CMB_DataBase.Enabled = True
                .TXT_Material.Text = pm.MaterialName
                .TXT_Size.Text = pm.Name
                .TXT_InsulationDescription.Text = GetNewInsulationName(pm)
            End With

        ElseIf MaterialIndex > 0 Then
            pm = ComponentData.PipeMaterialList(MaterialIndex)
            With MatForm
                '04/13/09-Add Library field to record Database Index - Start
                DBIndex = pm.MSTSourceDBIndex
                .CMB_DataBase.RENVEVIAListSetSelectedItem(DBIndex, True)
                '04/13/09-Add Library field to record Database Index - End
                .CMB_DataBase.Enabled = True
                .TXT_Material.Text = pm.Name
                .TXT_InsulationDescription.Text = GetNewInsulationName(pm) '05/22/13-Add Default name For Insulation
            End With

        End If
        '04/17/08-Add Wall Thickness - End
        rtn = MatForm.ShowDialog()
        With MatForm
            If rtn = System.Windows.Forms.DialogResult.OK Then
                '04/28/09 - need to get db index and add to change list
                DBIndex = MatForm.CurrentDBIndex()
                If Not DBIndexesChanged.Contains(DBIndex) Then DBIndexesChanged.Add(DBIndex)

                ' The first argument to BuildMSTDataString follows the branch level: 2 for a type,
                ' 1 for a size, 0 for a material.
                Dim NewMatString As String
                '04/02/13-Need to check for Sizes first because MaterialIndex is positive for Sizes and Types - Start
                If TypeIndex > 0 Then
                    '04/02/13-No need to change the whole material tree, just specify the index for which data the user wants changed - Start
                    NewMatString = MatForm.BuildMSTDataString(2, False, False, True)
                    '04/02/13-No need to change the whole material tree, just specify the index for which data the user wants changed - End
                    PutMatInDB(NewMatString, DBIndex)
                ElseIf SizeIndex > 0 Then
                    '04/02/13-No need to change the whole material tree, just specify the index for which data the user wants changed - Start
                    NewMatString = MatForm.BuildMSTDataString(1, False, False, True)
                    '04/02/13-No need to change the whole material tree, just specify the index for which data the user wants changed - End
                    PutMatInDB(NewMatString, DBIndex)
                ElseIf MaterialIndex > 0 Then
                    '04/02/13-No need to change the whole material tree, just specify the index for which data the user wants changed - Start
                    NewMatString = MatForm.BuildMSTDataString(0, False, False, True)
                    '04/02/13-No need to change the whole material tree, just specify the index for which data the user wants changed - End
                    PutMatInDB(NewMatString, DBIndex)
                End If
                '04/02/13-Need to check for Sizes first because MaterialIndex is positive for Sizes and Types - End
                '03/29/07-Use TreeNode data to get MaterialIndex directly so sorting is done correctly
                LoadMaterialInListView(New System.Windows.Forms.TreeViewEventArgs(TVW_Materials.SelectedNode))
                ' Without this flag, UpdatePipeMaterialFile skips the write even though the index
                ' was recorded.
                DBChanged = True
            End If
        End With
        pm = Nothing
        CommonControls.DisposeControls(MatForm)

    End Sub

    ''' <summary>
    ''' Writes nothing unless DBChanged is set, and then only the libraries listed in
    ''' DBIndexesChanged. Before Load, DBChanged is False, so the list, which Load creates, is never
    ''' touched.
    ''' </summary>
    Friend Sub UpdatePipeMaterialFile()
        '*************************
        '10/23/07-Add Datasets
        '09/22/10-Simplify Update and Load of Friction and Insulation name and SORT SwitchCase
        'Save all the custom files
        If DBChanged Then
            '********** 04/28/09
            'just update those that changes occured
            For Each DBIndex As Integer In DBIndexesChanged
                UpdateCstmMatList(DBIndex)
            Next
            '*********
        End If

    End Sub

    '10/23/07-Add Datasets
    Private Sub BTN_SetAsDefaultFrictionAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAsDefaultFrictionAll.Click
        ' Relies on this button being enabled only while a dataset is selected. With none
        ' selected, SelectedItems(0) throws.
        Dim FrictionSetName As String = LVW_FrictionDataSets.SelectedItems(0).Text
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()
        Dim typeI, sizeI As Integer

        If TypeIndex > 0 Then
            'It is a type, only set default there    
            ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex).FrictionDataSetDefault = FrictionSetName
        ElseIf SizeIndex > 0 Then
            'It is a Size, set for this size and all of its types
            With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
                .FrictionDataSetDefault = FrictionSetName
                ' Sizes and types are 1-based. A count of 0 skips the loop, so only the parent
                ' level is set.
                For typeI = 1 To .NumTypes
                    .PipeType(typeI).FrictionDataSetDefault = FrictionSetName
                Next
            End With
        ElseIf MaterialIndex > 0 Then
            'nope, material, change all
            With ComponentData.PipeMaterialList(MaterialIndex)
                .FrictionDataSetDefault = FrictionSetName
                ' Cascades to every size and every type of the material, replacing defaults set at
                ' lower levels.
                For sizeI = 1 To .NumSizes
                    With .PipeSize(sizeI)
                        .FrictionDataSetDefault = FrictionSetName
                        For typeI = 1 To .NumTypes
                            .PipeType(typeI).FrictionDataSetDefault = FrictionSetName
                        Next typeI
                    End With
                Next sizeI
            End With
        End If

        ' Reloads the lists for the node that is still selected, after the change.
        LoadMaterialInListView(New System.Windows.Forms.TreeViewEventArgs(TVW_Materials.SelectedNode))
        ' Marks the session as changed; which libraries get written is decided by
        ' DBIndexesChanged.
        DBChanged = True
    End Sub
    ''' <summary>
    ''' Sets the default at the selected level only; lower levels keep their own defaults.
    ''' </summary>
    Private Sub BTN_SetAsDefaultFrictionDataSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAsDefaultFrictionDataSet.Click
        Dim FrictionSetName As String = LVW_FrictionDataSets.SelectedItems(0).Text
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()

        If TypeIndex > 0 Then
            ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex).FrictionDataSetDefault = FrictionSetName
        ElseIf SizeIndex > 0 Then
            ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).FrictionDataSetDefault = FrictionSetName
        ElseIf MaterialIndex > 0 Then
            ComponentData.PipeMaterialList(MaterialIndex).FrictionDataSetDefault = FrictionSetName
        End If

        LoadMaterialInListView(New System.Windows.Forms.TreeViewEventArgs(TVW_Materials.SelectedNode))
        DBChanged = True
    End Sub

    ''' <summary>
    ''' Same cascade as the friction version: type alone, size plus its types, or material plus all
    ''' sizes and types.
    ''' </summary>
    Private Sub BTN_SetAsDefaultInsulationAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAsDefaultInsulationAll.Click
        Dim InsulationSetName As String = LVW_InsulationDataSets.SelectedItems(0).Text
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()
        Dim typeI, sizeI As Integer

        If TypeIndex > 0 Then
            'It is a type, only set default there    
            ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex).InsulationDataSetDefault = InsulationSetName
        ElseIf SizeIndex > 0 Then
            'It is a Size, set for this size and all of its types
            With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
                .InsulationDataSetDefault = InsulationSetName
                For typeI = 1 To .NumTypes
                    .PipeType(typeI).InsulationDataSetDefault = InsulationSetName
                Next
            End With
        ElseIf MaterialIndex > 0 Then
            'nope, material, change all
            With ComponentData.PipeMaterialList(MaterialIndex)
                .InsulationDataSetDefault = InsulationSetName
                For sizeI = 1 To .NumSizes
                    With .PipeSize(sizeI)
                        .InsulationDataSetDefault = InsulationSetName
                        For typeI = 1 To .NumTypes
                            .PipeType(typeI).InsulationDataSetDefault = InsulationSetName
                        Next typeI
                    End With
                Next sizeI
            End With
        End If

        LoadMaterialInListView(New System.Windows.Forms.TreeViewEventArgs(TVW_Materials.SelectedNode))
        DBChanged = True


    End Sub

    ''' <summary>
    ''' Sets the default at the selected level only; lower levels keep their own defaults.
    ''' </summary>
    Private Sub BTN_SetAsDefaultInsulationDataSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAsDefaultInsulationDataSet.Click
        Dim InsulationSetName As String = LVW_InsulationDataSets.SelectedItems(0).Text
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()

        If TypeIndex > 0 Then
            ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex).InsulationDataSetDefault = InsulationSetName
        ElseIf SizeIndex > 0 Then
            ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).InsulationDataSetDefault = InsulationSetName
        ElseIf MaterialIndex > 0 Then
            ComponentData.PipeMaterialList(MaterialIndex).InsulationDataSetDefault = InsulationSetName
        End If

        LoadMaterialInListView(New System.Windows.Forms.TreeViewEventArgs(TVW_Materials.SelectedNode))
        DBChanged = True
    End Sub

    Private Sub BTN_SpecifyPhysicalProperties_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SpecifyPhysicalProperties.Click
        ' Only in EXE_Mode are runtime errors skipped, with the method continuing at the next
        ' line. Otherwise they propagate to the caller.
        If EXE_Mode Then On Error Resume Next '09/09/08-Try this again

        Dim rtn As DialogResult
        Dim MaterialIndex As Integer
        Dim CurveForm As CurveFit_Form

        Cursor.Current = Cursors.WaitCursor
        ' GetMaterialIndex returns Object, hence the conversion; Nothing becomes 0.
        MaterialIndex = CInt(GetMaterialIndex())

        ' Physical properties belong to a material. On a size or type node the parent material is
        ' used, and only the root, with index 0, is rejected.
        If MaterialIndex = 0 Then
            Exit Sub
        End If

        CurveForm = New CurveFit_Form
        CurveForm.ShowPipeMaterialData(Me, ComponentData.PipeMaterialList(MaterialIndex))

        rtn = CurveForm.ShowDialog(Me)
        Me.BringToFront()
        If rtn = System.Windows.Forms.DialogResult.OK Then
            ' Data is copied back only on OK; Cancel leaves the material unchanged.
            CurveForm.XferPipeMaterialDataFromForm(Me, ComponentData.PipeMaterialList(MaterialIndex))

            ShowPhysicalProperties()
            '04/28/09
            DBChanged = True
        End If

        CommonControls.DisposeControls(CurveForm)

    End Sub

    Private Sub MaterialEditForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Modifier flags sit above the low 16 key-code bits, so the division keeps only them. For
        ' example, Ctrl+K is &H2004B, which gives 2.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' Comparisons bind tighter than And, so this reads as both tests being true.
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            Exit Sub
        End If
        If KeyCode = System.Windows.Forms.Keys.F1 Then eventArgs.SuppressKeyPress = True 'this turns off the help button
    End Sub
    ''' <summary>
    ''' The form stays hidden while the tree and grid are built and is shown at the end.
    ''' </summary>
    Private Sub MaterialEditForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '********** 04/29/09
        Me.Visible = False
        '------
        Cursor.Current = Cursors.WaitCursor
        SetFormStyles(Me, FormTypeEnum.FORM_CXTC)
        SetFonts(Me)

        '********** 04/28/09
        DBChanged = False

        '********** 04/09/13-Use system icons for Material treeview instead of legacy g2draw.dll - Start
        SetMaterialIconImages()
        '********** 04/09/13-Use system icons for Material treeview instead of legacy g2draw.dll - End

        Me.ForeColor = System.Drawing.SystemColors.WindowText

        '04/28/08-Checkbox always turned off by ClearAllControls()
        LoadUserMaterial()
        LoadPhysicalPropertyTypes()

        TAB_Specs.SelectedIndex = 0

        '****************04/28/09 - initiatlize the db change index list
        DBIndexesChanged = New List(Of Integer)

        '****************09/11/09-Set Text to proper internal path name
        CHK_ShowInternalLibrary.Text = "Show Internal " & AppName & " Libraries"

        SizeGridGeneric(GRD_PhysicalProperties, 10, 0, False, False)

        '********** 04/29/09
        Me.Visible = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub LoadUserMaterial()
        If EXE_Mode Then On Error Resume Next '09/09/08-Try this again

        Cursor.Current = Cursors.WaitCursor
        TVW_Materials.Nodes.Clear()
        '04/08/13-MOVED IMAGELIST TO MATERIALS (WAS ON NAVIGATOR)
        TVW_Materials.ImageList = MaterialIcons

        Dim RootNode, NewNode As System.Windows.Forms.TreeNode
        Dim SizeI As Integer
        Dim MatKey, SizeKey, TypeKey As String
        Dim TypeI As Integer
        Dim RootKey As String
        Dim MatI As Integer
        ' The checkbox is read once, so toggling it takes effect only when the tree is rebuilt.
        Dim ShowInternal As Boolean = CHK_ShowInternalLibrary.Checked
        RootKey = "PipeMaster"
        RootNode = TVW_Materials.Nodes.Add(RootKey, "Pipe Materials", 0, 0)
        RootNode.Tag = RootKey
        Dim ShowMaterial As Boolean
        For MatI = 1 To ComponentData.NumberOfPipeMaterials
            With ComponentData.PipeMaterialList(MatI)
                ' Materials from Local, ABVPipeMat and LocalUser libraries are always listed;
                ' materials from any other library are listed only while the internal-library box
                ' is checked.
                Select Case ComponentData.DatabaseObj(.MSTSourceDBIndex).DBSourceType
                    Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat, DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                        ShowMaterial = True
                    Case Else
                        ShowMaterial = ShowInternal
                End Select
                If ShowMaterial Then
                    ' Keys use the index in PipeMaterialList, not the display position, so hidden
                    ' materials leave gaps, e.g. "m5" may follow "m2". A type key nests its
                    ' parents, e.g. type 2 of size 3 of material 1 gives "t2 s3 m1".
                    MatKey = "m" & CommonStrings.ToSTR(MatI)
                    Select Case ComponentData.GetMatDBSourceType(.MSTSourceDBIndex)
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                            ' Image indexes follow one pattern per level, with the material base
                            ' 1, size 4 and type 7. Internal or RENVEVIA items get the base, user
                            ' items base + 2, and all others base + 1. Index 0 is the root.
                            NewNode = AddNodeToTreeView(TVW_Materials, RootKey, MatKey, .Name, 1, Nothing)
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                            NewNode = AddNodeToTreeView(TVW_Materials, RootKey, MatKey, .Name, 3, Nothing)
                        Case Else
                            NewNode = AddNodeToTreeView(TVW_Materials, RootKey, MatKey, .Name, 2, Nothing)
                    End Select
                    For SizeI = 1 To .NumSizes
                        With ComponentData.PipeMaterialList(MatI).PipeSize(SizeI)
                            SizeKey = "s" & CommonStrings.ToSTR(SizeI) & " " & MatKey
                            Select Case ComponentData.GetMatDBSourceType(.MSTSourceDBIndex)
                                Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                                    NewNode = AddNodeToTreeView(TVW_Materials, MatKey, SizeKey, .Name, 4, Nothing)
                                Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                                    NewNode = AddNodeToTreeView(TVW_Materials, MatKey, SizeKey, .Name, 6, Nothing)
                                Case Else
                                    NewNode = AddNodeToTreeView(TVW_Materials, MatKey, SizeKey, .Name, 5, Nothing)
                            End Select
                            For TypeI = 1 To .NumTypes
                                TypeKey = "t" & CommonStrings.ToSTR(TypeI) & " " & SizeKey
                                With .PipeType(TypeI)
                                    Select Case ComponentData.GetMatDBSourceType(.MSTSourceDBIndex)
                                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                                            NewNode = AddNodeToTreeView(TVW_Materials, SizeKey, TypeKey, .Name, 7, Nothing)
                                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                                            NewNode = AddNodeToTreeView(TVW_Materials, SizeKey, TypeKey, .Name, 9, Nothing)
                                        Case Else
                                            NewNode = AddNodeToTreeView(TVW_Materials, SizeKey, TypeKey, .Name, 8, Nothing)
                                    End Select
                                End With
                            Next
                        End With
                    Next
                End If
            End With
        Next
        RootNode = Nothing
        Cursor.Current = Cursors.Default
        ' The tree was just cleared and the root added first, so Nodes(0) is always the root.
        With TVW_Materials.Nodes(0)
            .Expand()
            TVW_Materials.SelectedNode = TVW_Materials.Nodes(0)
            LoadMaterialInListView(New System.Windows.Forms.TreeViewEventArgs(TVW_Materials.SelectedNode))
        End With

    End Sub

    Private Sub LVW_FrictionDataSets_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LVW_FrictionDataSets.ColumnClick

    End Sub

    ''' <summary>
    ''' ItemSelectionChanged fires on deselection too; with nothing selected, DataIndex stays 0 and
    ''' every friction button ends up disabled. Edit and delete need two things: the dataset must be
    ''' defined at the selected level (Custom for a type, Size for a size, Material for a material),
    ''' and its source library must be Local, ABVPipeMat or LocalUser.
    ''' </summary>
    Private Sub LVW_FrictionDataSets_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LVW_FrictionDataSets.ItemSelectionChanged
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()
        Dim DataIndex As Integer
        Dim AllowEdit As Boolean = False
        Dim CustomData As Boolean = False

        '10/01/10-Changed Edit / Delete / SetAsDefault button logic.  No longer depends on SourceType
        '   Now depends on the Friction / Insulation FrictionStructureOrigin / InsulationStructureOrigin
        'now check if Friction dataset is cstm
        If LVW_FrictionDataSets.SelectedItems.Count > 0 Then
            DataIndex = GetFrictionIndex()
            If TypeIndex > 0 Then
                With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
                    If .FrictionDataStructureOrigin(DataIndex) = DatabaseObject.dbstructureorigin.Custom Then
                        AllowEdit = True
                        CustomData = True
                    Else
                        AllowEdit = False
                        CustomData = False
                    End If

                    '11/15/07-Custom data could come from abv file, enable edit/delete if so
                    Select Case ComponentData.DatabaseObj(.FrictionSourceDBIndex(DataIndex)).DBSourceType
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat, DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                        Case Else
                            AllowEdit = False
                    End Select
                End With

            ElseIf SizeIndex > 0 Then
                With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
                    If .FrictionDataStructureOrigin(DataIndex) = DatabaseObject.dbstructureorigin.Size Then
                        AllowEdit = True
                        CustomData = True
                    Else
                        AllowEdit = False
                        CustomData = False
                    End If

                    '11/15/07-Custom data could come from abv file, enable edit/delete if so
                    Select Case ComponentData.DatabaseObj(.FrictionSourceDBIndex(DataIndex)).DBSourceType
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat, DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                        Case Else
                            AllowEdit = False
                    End Select
                End With

                '09/22/10-Simplify Update and Load of Friction and Insulation name and SORT SwitchCase
                'Could happen in a Size level, then the type inherits it from the size

            ElseIf MaterialIndex > 0 Then
                With ComponentData.PipeMaterialList(MaterialIndex)
                    If .FrictionDataStructureOrigin(DataIndex) = DatabaseObject.dbstructureorigin.Material Then
                        AllowEdit = True
                        CustomData = True
                    Else
                        AllowEdit = False
                        CustomData = False
                    End If

                    '11/15/07-Custom data could come from abv file, enable edit/delete if so
                    Select Case ComponentData.DatabaseObj(.FrictionSourceDBIndex(DataIndex)).DBSourceType
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat, DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                        Case Else
                            AllowEdit = False
                    End Select
                End With
            End If
        End If

        BTN_EditFrictionDataSet.Enabled = AllowEdit
        BTN_DeleteFrictionDataSet.Enabled = AllowEdit
        ' Set-as-default needs a selected dataset that is defined at this level; which library it
        ' came from does not matter here.
        If DataIndex > 0 And CustomData = True Then
            BTN_SetAsDefaultFrictionDataSet.Enabled = True
            BTN_SetAsDefaultFrictionAll.Enabled = True
            ' Both buttons are first enabled, then the cascade button is turned off again for a
            ' type, since a type has no lower level.
            If TypeIndex > 0 Then
                'its a type
                BTN_SetAsDefaultFrictionAll.Enabled = False
            ElseIf SizeIndex > 0 Then
                'It is a size
                BTN_SetAsDefaultFrictionAll.Text = "Set as Default for This Size and All Types"
            ElseIf MaterialIndex > 0 Then
                'ok material, change through all 
                BTN_SetAsDefaultFrictionAll.Text = "Set as Default for All"
            End If
        Else
            BTN_SetAsDefaultFrictionDataSet.Enabled = False
            BTN_SetAsDefaultFrictionAll.Enabled = False
        End If
    End Sub

    Private Sub LVW_InsulationDataSets_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LVW_InsulationDataSets.ColumnClick

    End Sub

    ''' <summary>
    ''' Same rules as the friction handler for edit and delete, which need origin at this level plus
    ''' a Local, ABVPipeMat or LocalUser library.
    ''' </summary>
    Private Sub LVW_InsulationDataSets_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LVW_InsulationDataSets.ItemSelectionChanged
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()
        Dim DataIndex As Integer
        Dim AllowEdit As Boolean = False

        '10/01/10-Changed Edit / Delete / SetAsDefault button logic.  No longer depends on SourceType
        '   Now depends on the Friction / Insulation FrictionStructureOrigin / InsulationStructureOrigin
        'now check if insulation dataset is cstm
        If LVW_InsulationDataSets.SelectedItems.Count > 0 Then
            DataIndex = GetInsulationIndex()
            If TypeIndex > 0 Then
                With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
                    If .InsulationDataStructureOrigin(DataIndex) = DatabaseObject.dbstructureorigin.Custom Then
                        AllowEdit = True
                    Else
                        AllowEdit = False
                    End If

                    '11/15/07-Custom data could come from abv file, enable edit/delete if so
                    Select Case ComponentData.DatabaseObj(.InsulationSourceDBIndex(DataIndex)).DBSourceType
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat, DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                        Case Else
                            AllowEdit = False
                    End Select

                End With

            ElseIf SizeIndex > 0 Then
                With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
                    If .InsulationDataStructureOrigin(DataIndex) = DatabaseObject.dbstructureorigin.Size Then
                        AllowEdit = True
                    Else
                        AllowEdit = False
                    End If

                    '11/15/07-Custom data could come from abv file, enable edit/delete if so
                    Select Case ComponentData.DatabaseObj(.InsulationSourceDBIndex(DataIndex)).DBSourceType
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat, DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                        Case Else
                            AllowEdit = False
                    End Select

                End With

                '09/22/10-Simplify Update and Load of Friction and Insulation name and SORT SwitchCase
                'Could happen in a Size level, then the type gets it from the size and can't be edited at the type level. 
            ElseIf MaterialIndex > 0 Then
                With ComponentData.PipeMaterialList(MaterialIndex)
                    If .InsulationDataStructureOrigin(DataIndex) = DatabaseObject.dbstructureorigin.Material Then
                        AllowEdit = True
                    Else
                        AllowEdit = False
                    End If

                    '11/15/07-Custom data could come from abv file, enable edit/delete if so
                    Select Case ComponentData.DatabaseObj(.InsulationSourceDBIndex(DataIndex)).DBSourceType
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat, DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                        Case Else
                            AllowEdit = False
                    End Select

                End With
            End If
        End If

        BTN_EditInsulationDataSet.Enabled = AllowEdit
        BTN_DeleteInsulationDataSet.Enabled = AllowEdit
        ' Unlike friction, set-as-default here needs only a selected dataset with DataIndex above
        ' 0. It need not be defined at this level.
        If DataIndex > 0 Then
            BTN_SetAsDefaultInsulationDataSet.Enabled = True
            BTN_SetAsDefaultInsulationAll.Enabled = True
            If TypeIndex > 0 Then
                'its a type
                BTN_SetAsDefaultInsulationAll.Enabled = False
            ElseIf SizeIndex > 0 Then
                'It is a size
                BTN_SetAsDefaultInsulationAll.Text = "Set as Default for This Size and All Types"
            ElseIf MaterialIndex > 0 Then
                'ok material, change through all 
                BTN_SetAsDefaultInsulationAll.Text = "Set as Default for All"
            End If
        Else
            BTN_SetAsDefaultInsulationDataSet.Enabled = False
            BTN_SetAsDefaultInsulationAll.Enabled = False
        End If
    End Sub

    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles TAB_Specs.SelectedPageChanged
        DisableTabs(TAB_Specs)

    End Sub

    Private Sub TVW_Materials_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_Materials.AfterSelect

        LoadMaterialInListView(e)

    End Sub

    Private Function GetMaterialSourceType() As Integer
        Dim MaterialIndex As Integer = GetMaterialIndex()
        Dim SizeIndex As Integer = GetSizeIndex()
        Dim TypeIndex As Integer = GetTypeIndex()
        Dim LibraryIndex As Integer

        ' The first character of the tag picks the level. The root tag "PipeMaster" matches no
        ' case, LibraryIndex stays 0, and DatabaseObj(0) is read. With no selected node or no tag,
        ' this line throws.
        Select Case TVW_Materials.SelectedNode.Tag.Substring(0, 1)
            Case "t" 'It is a type
                LibraryIndex = ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex).MSTSourceDBIndex
            Case "s" 'It is a Size
                LibraryIndex = ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).MSTSourceDBIndex
            Case "m" 'It is a material
                LibraryIndex = ComponentData.PipeMaterialList(MaterialIndex).MSTSourceDBIndex
        End Select

        GetMaterialSourceType = ComponentData.DatabaseObj(LibraryIndex).DBSourceType

    End Function
    ''' <summary>
    ''' Has no return type, so it returns Object. On the root node the tag "PipeMaster" matches no
    ''' case and Nothing comes back; callers that convert it to Integer get 0, which all handlers
    ''' treat as "no material selected".
    ''' </summary>
    Private Function GetMaterialIndex()
        'Determines the material and size level information using the selected node tag information

        Dim TagStr As String
        Dim TagString As String
        Dim Type1 As String
        Dim ErrCode As Integer

        ' Positions start at 1. For a material tag no field search is needed, so parsing starts at
        ' the first character.
        Dim StartPos As Integer = 1
        Dim NextPos As Integer = 1

        TagStr = TVW_Materials.SelectedNode.Tag
        Type1 = TagStr.Substring(0, 1)

        Select Case Type1
            Case "t" 'It is a type
                ' The field numbers 3 and 2 match where the material part sits in a type key and
                ' in a size key, as built by LoadUserMaterial.
                NextPos = GetFieldPosition(TagStr, StartPos, 3, ErrCode, 1) '-> parse full label for curr lvl to get tag string
                GetStringData(TagStr, NextPos, StartPos, TagString, ErrCode, True) 'this gets full tag string from within full label string
                GetMaterialIndex = CommonNumbers.CInteger(CommonStrings.RightX(TagString, 1), False) 'pull out trailing number for needed material or size index (ex- "m1"- last character is number)

            Case "s" 'It is a Size
                NextPos = GetFieldPosition(TagStr, StartPos, 2, ErrCode, 1)
                GetStringData(TagStr, NextPos, StartPos, TagString, ErrCode, True)
                GetMaterialIndex = CommonNumbers.CInteger(CommonStrings.RightX(TagString, 1), False)

            Case "m" 'It is a material
                GetStringData(TagStr, NextPos, StartPos, TagString, ErrCode, True)
                GetMaterialIndex = CommonNumbers.CInteger(CommonStrings.RightX(TagString, 1), False)
        End Select

    End Function


End Class
