' LoadMaterialInListView refreshes the material database form's detail panes for the current
' selection in the material tree: the summary list, the friction data set list, the insulation
' data set list, the action buttons and the physical properties area. It reads the selection
' through GetTypeIndex, GetSizeIndex and GetMaterialIndex and tests them from the deepest level
' up, so a type, size or material selection each gets its own summary text, button captions and
' permissions. The permissions come from the source library's DBSourceType and DBReadOnly flags.
' The friction and insulation rows always come from the selected material, whatever level is
' picked. LocalCurrIndex is the only state kept between calls; it stops physical properties from
' being reloaded while the user stays within one material.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraSpreadsheet
Imports System.ComponentModel
Imports DevExpress.XtraCharts
Imports System.Math
Imports CodeBase.DatabaseObject

Partial Friend Class DBManage_Material_Form
    Inherits System.Windows.Forms.Form

    ' Material whose physical properties were last shown (see LoadMaterialInListView).
    Private LocalCurrIndex As Integer

    ''' <summary>
    ''' The selection itself is read through the three index getters, not from localeventargs. The
    ''' event args are used only near the end, to test whether the selected node has child nodes. A
    ''' zero index means that level is not selected.
    ''' </summary>
    Private Sub LoadMaterialInListView(ByVal localeventargs As TreeViewEventArgs)

        'This procedure loads list view box with appropriate information
        '   depending upon what node is selected in the treeview.  Called
        '   whenever the treeview selects a new node and when items are added
        '   or deleted from the treeview.

        Dim LocalTypeIndex, LocalSizeIndex, LocalMaterialIndex As Integer

        'Set and clear listview boxes
        With LVW_FrictionDataSets
            ' Columns are cleared and re-added on every call, so repeated refreshes never pile up
            ' columns. The view is hidden while it is cleared and rebuilt, then shown again with
            ' four fresh columns.
            .Visible = False
            .Items.Clear()
            .SmallImageList = MaterialIcons
            .Columns.Clear()
            .Columns.Add("Description", 200)
            .Columns.Add("Model", 100)
            .Columns.Add("Value", 100)
            .Columns.Add("Default", 50)
            .Visible = True
        End With

        ' The insulation list gets the same layout. Here the second column holds the insulation
        ' database name and the third holds the thickness.
        With LVW_InsulationDataSets
            .Visible = False
            .Items.Clear()
            .SmallImageList = MaterialIcons
            .Columns.Clear()
            .Columns.Add("Description", 200)
            .Columns.Add("Type", 100)
            .Columns.Add("Thickness", 100)
            .Columns.Add("Default", 50)
            .Visible = True
        End With

        'Get current index types
        LocalTypeIndex = GetTypeIndex()
        LocalSizeIndex = GetSizeIndex()
        LocalMaterialIndex = GetMaterialIndex()

        'Disable Add, Edit and Delete buttons and buttons for data sets (friction and insulation)
        BTN_NewFrictionDataSet.Enabled = False
        BTN_DeleteFrictionDataSet.Enabled = False
        BTN_EditFrictionDataSet.Enabled = False
        BTN_SetAsDefaultFrictionDataSet.Enabled = False
        BTN_SetAsDefaultFrictionAll.Enabled = False
        BTN_NewInsulationDataSet.Enabled = False
        BTN_DeleteInsulationDataSet.Enabled = False
        BTN_EditInsulationDataSet.Enabled = False
        BTN_SetAsDefaultInsulationDataSet.Enabled = False
        BTN_SetAsDefaultInsulationAll.Enabled = False

        ' The physical properties grid, its button and the graph frame start hidden. They are
        ' shown again only near the end, when the index sum is positive. The no-selection branch
        ' exits before that point, so in that case they stay hidden.
        BTN_SpecifyPhysicalProperties.Enabled = False
        BTN_SpecifyPhysicalProperties.Visible = False
        GRD_PhysicalProperties.Visible = False
        FRM_Graph.Visible = False

        ' BindStart opens the summary fill. Each of the four branches below reaches a BindEnd
        ' call: the no-selection branch calls it itself just before Exit Sub.
        LST_Summary.BindStart()
        ' The deepest level is tested first: a positive type index means a type node, otherwise
        ' size, otherwise material. Example: type 0, size 2, material 3 takes the size branch.
        If LocalTypeIndex > 0 Then
            'TYPE INDICATED
            With PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).PipeType(LocalTypeIndex)
                ' Library description and file location come from the DatabaseObj entry named by
                ' the type's MSTSourceDBIndex.
                LST_Summary.RENVEVIAListAdd("Library= " & DatabaseObj(.MSTSourceDBIndex).Description)
                LST_Summary.RENVEVIAListAdd("Location= " & DatabaseObj(.MSTSourceDBIndex).FileName)
                LST_Summary.RENVEVIAListAdd("Material= " & .MaterialName)
                LST_Summary.RENVEVIAListAdd("Size=     " & .SizeName)
                LST_Summary.RENVEVIAListAdd("Type=     " & .Name)
                LST_Summary.RENVEVIAListAdd("Diameter= " & CommonStrings.ToSTR(.ID) & " " & .IDUnits)
                ' Only geometry values above pipeGeomCylindrical add extra lines. NonCylinder1 and
                ' NonCylinder2 hold different quantities for each geometry, as the labels show.
                ' Helical uses only NonCylinder1.
                If .MaterialGeometry > PipeGeomEnum.pipeGeomCylindrical Then 'This is an AIR or GAS Duct.
                    LST_Summary.RENVEVIAListAdd("Geometry= " & GeometryText(.MaterialGeometry))
                    Select Case .MaterialGeometry
                        Case PipeGeomEnum.pipeGeomAnnulus
                            LST_Summary.RENVEVIAListAdd("Outer ID= " & CommonStrings.ToSTR(.NonCylinder1) & " " & .NonCylinder1Units)
                            LST_Summary.RENVEVIAListAdd("Inner ID= " & CommonStrings.ToSTR(.NonCylinder2) & " " & .NonCylinder2Units)

                        Case PipeGeomEnum.pipeGeomRectangular
                            LST_Summary.RENVEVIAListAdd("Duct Width= " & CommonStrings.ToSTR(.NonCylinder1) & " " & .NonCylinder1Units)
                            LST_Summary.RENVEVIAListAdd("Duct Height= " & CommonStrings.ToSTR(.NonCylinder2) & " " & .NonCylinder2Units)

                        Case PipeGeomEnum.pipeGeomNonCylinder
                            LST_Summary.RENVEVIAListAdd("Flow Area= " & CommonStrings.ToSTR(.NonCylinder1) & " " & .NonCylinder1Units)
                            LST_Summary.RENVEVIAListAdd("Wetter Perimeter= " & CommonStrings.ToSTR(.NonCylinder2) & " " & .NonCylinder2Units)

                        Case PipeGeomEnum.pipeGeomHelical

                            LST_Summary.RENVEVIAListAdd("Coil Diameter= " & CommonStrings.ToSTR(.NonCylinder1) & " " & .NonCylinder1Units)
                    End Select
                End If

                ' The wall thickness line is added only when UnitsExist accepts its units string.
                If CommonStrings.UnitsExist(.WallThicknessUnits) Then
                    LST_Summary.RENVEVIAListAdd("Wall Thickness= " & CommonStrings.ToSTR(.WallThickness) & " " & .WallThicknessUnits)
                End If
            End With

            ' At type level, New is disabled even though its caption reads New Type. None of the
            ' branches below turns it back on.
            BTN_New.Enabled = False

            'Check and see whether the source library allows edit and delete
            If DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).PipeType(LocalTypeIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeLocalUser Or
                    DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).PipeType(LocalTypeIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeXML Or
                    DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).PipeType(LocalTypeIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeAFTPipeMat Then
                ' This is the permission rule shared by all three levels. Local user, XML and
                ' AFTPipeMat libraries allow Edit and Delete. An IndUser library allows them only
                ' when it is not read-only. Any other source type disables them.
                BTN_Edit.Enabled = True
                BTN_Delete.Enabled = True
            ElseIf DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).PipeType(LocalTypeIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeIndUser Then
                If DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).PipeType(LocalTypeIndex).MSTSourceDBIndex).DBReadOnly = False Then
                    BTN_Edit.Enabled = True
                    BTN_Delete.Enabled = True
                Else
                    BTN_Edit.Enabled = False
                    BTN_Delete.Enabled = False
                End If
            ElseIf DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).PipeType(LocalTypeIndex).MSTSourceDBIndex).DBReadOnly = True Then
                ' For the remaining source types, a read-only library also disables New. Otherwise
                ' only Edit and Delete are disabled.
                BTN_Edit.Enabled = False
                BTN_Delete.Enabled = False
                BTN_New.Enabled = False
            Else
                BTN_Edit.Enabled = False
                BTN_Delete.Enabled = False
            End If
            ' The ampersand in each caption marks the access-key letter, so keyboard shortcuts
            ' change along with the level.
            BTN_New.Text = "&New Type..."
            BTN_Edit.Text = "&Edit Type..."
            BTN_Delete.Text = "&Delete Type..."

        ElseIf LocalSizeIndex > 0 Then
            'TYPE NOT INDICATED, SIZE INDICATED
            With PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex)
                ' In the size and material branches the geometry line comes before Library. In the
                ' type branch it comes after Diameter.
                If .MaterialGeometry > PipeGeomEnum.pipeGeomCylindrical Then 'This is an AIR or GAS Duct.
                    Dim tempstring As String
                    tempstring = "Geometry= " & GeometryText(.MaterialGeometry)
                    LST_Summary.RENVEVIAListAdd(tempstring)
                End If
                LST_Summary.RENVEVIAListAdd("Library= " & DatabaseObj(.MSTSourceDBIndex).Description)
                LST_Summary.RENVEVIAListAdd("Location= " & DatabaseObj(.MSTSourceDBIndex).FileName)
                LST_Summary.RENVEVIAListAdd("Material= " & .MaterialName)
                LST_Summary.RENVEVIAListAdd("Size=     " & .Name)
                LST_Summary.RENVEVIAListAdd("All Types")
            End With
            'It is O.K. to add a new type
            BTN_New.Enabled = True
            'Check and see whether the source library allows edit and delete
            If DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeLocalUser Or
                    DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeXML Or
                    DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeAFTPipeMat Then
                ' The permission table is the same as at type level, but keyed on the size's
                ' MSTSourceDBIndex. New stays enabled unless the read-only fallback branch turns
                ' it off.
                BTN_Edit.Enabled = True
                BTN_Delete.Enabled = True
            ElseIf DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeIndUser Then
                If DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).MSTSourceDBIndex).DBReadOnly = False Then
                    BTN_Edit.Enabled = True
                    BTN_Delete.Enabled = True
                Else
                    BTN_Edit.Enabled = False
                    BTN_Delete.Enabled = False
                End If
            ElseIf DatabaseObj(PipeMaterialList(LocalMaterialIndex).PipeSize(LocalSizeIndex).MSTSourceDBIndex).DBReadOnly = True Then
                BTN_Edit.Enabled = False
                BTN_Delete.Enabled = False
                BTN_New.Enabled = False
            Else
                BTN_Edit.Enabled = False
                BTN_Delete.Enabled = False
            End If
            BTN_New.Text = "&New Type..."
            ' At size level, Edit renames the size and New adds a type beneath it.
            BTN_Edit.Text = "R&ename Size..."
            BTN_Delete.Text = "&Delete Size..."

        ElseIf LocalMaterialIndex > 0 Then
            'TYPE AND SIZE NOT INDICATED, MATERIAL INDICATED
            With PipeMaterialList(LocalMaterialIndex)
                If .Geometry > PipeGeomEnum.pipeGeomCylindrical Then 'This is an AIR or GAS Duct.
                    Dim tempstring As String
                    tempstring = "Geometry= " & GeometryText(.Geometry)
                    LST_Summary.RENVEVIAListAdd(tempstring)
                End If
                LST_Summary.RENVEVIAListAdd("Library= " & DatabaseObj(.MSTSourceDBIndex).Description)
                LST_Summary.RENVEVIAListAdd("Location= " & DatabaseObj(.MSTSourceDBIndex).FileName)
                LST_Summary.RENVEVIAListAdd("Material= " & .Name)
                LST_Summary.RENVEVIAListAdd("All Sizes")
                LST_Summary.RENVEVIAListAdd("All Types")
            End With
            'It is O.K. to add a new size
            'Check and see whether the source library allows edit and delete
            BTN_New.Enabled = True
            ' The material level repeats the table using the material's own MSTSourceDBIndex. The
            ' explicit New assignments in two branches repeat the True set just above; only the
            ' read-only fallback clears it.
            If DatabaseObj(PipeMaterialList(LocalMaterialIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeLocalUser Or
                    DatabaseObj(PipeMaterialList(LocalMaterialIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeXML Or
                    DatabaseObj(PipeMaterialList(LocalMaterialIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeAFTPipeMat Then
                BTN_Edit.Enabled = True
                BTN_Delete.Enabled = True
                BTN_New.Enabled = True
            ElseIf DatabaseObj(PipeMaterialList(LocalMaterialIndex).MSTSourceDBIndex).DBSourceType = dbsourcetypeEnum.dbsourcetypeIndUser Then
                If DatabaseObj(PipeMaterialList(LocalMaterialIndex).MSTSourceDBIndex).DBReadOnly = False Then
                    BTN_Edit.Enabled = True
                    BTN_Delete.Enabled = True
                Else
                    BTN_Edit.Enabled = False
                    BTN_Delete.Enabled = False
                End If
            ElseIf DatabaseObj(PipeMaterialList(LocalMaterialIndex).MSTSourceDBIndex).DBReadOnly = True Then
                BTN_Edit.Enabled = False
                BTN_Delete.Enabled = False
                BTN_New.Enabled = False
            Else
                BTN_Edit.Enabled = False
                BTN_Delete.Enabled = False
                BTN_New.Enabled = True
            End If
            BTN_New.Text = "&New Size..."
            BTN_Edit.Text = "R&ename Material..."
            BTN_Delete.Text = "&Delete Material..."
        Else
            'NO MATERIAL, SIZE OR TYPE SPECIFIED
            LST_Summary.RENVEVIAListAdd("All Materials")
            LST_Summary.RENVEVIAListAdd("All Sizes")
            LST_Summary.RENVEVIAListAdd("All Types")
            'It is O.K. to add a new material
            BTN_New.Enabled = True
            ' With no material selected, only New is usable, and it creates a material.
            BTN_Edit.Enabled = False
            BTN_Delete.Enabled = False
            BTN_New.Text = "&New Material..."
            BTN_Edit.Text = "R&ename Material..."
            BTN_Delete.Text = "&Delete Material..."
            ' BindEnd must be called here because Exit Sub skips the shared BindEnd below. It also
            ' skips the data set lists, tree buttons and physical properties code, so both lists
            ' stay empty and the expand and collapse buttons keep their previous state.
            LST_Summary.BindEnd()
            Exit Sub
        End If
        LST_Summary.BindEnd()

        ' LocalCurrIndex remembers whose properties are shown, so ShowPhysicalProperties runs only
        ' when the material changes. Example: with LocalCurrIndex already 3, moving from a size to
        ' a type of material 3 skips the reload. Because And does not short-circuit, both
        ' comparisons are always evaluated.
        If LocalMaterialIndex > 0 And Not LocalMaterialIndex = LocalCurrIndex Then
            'Set the Global LocalCurrIndex to the current LocalMaterialIndex
            LocalCurrIndex = LocalMaterialIndex
            ShowPhysicalProperties()
        End If
        With PipeMaterialList(LocalMaterialIndex)
            ' This count line and the insulation count line are added after BindEnd has already
            ' closed the bind block.
            LST_Summary.RENVEVIAListAdd("Number of Friction Data Sets= " & CommonStrings.ToSTR(.NumFrictionDataSets))
        End With

        'Add friction data sets
        Dim TempListItem As ListViewItem
        Dim I, j As Integer
        With PipeMaterialList(LocalMaterialIndex)
            ' Data sets are indexed from 1 to NumFrictionDataSets. A count of zero leaves the list
            ' empty, with only its headers.
            For I = 1 To .NumFrictionDataSets
                TempListItem = New ListViewItem
                TempListItem.Text = .FrictionDescription(I)
                ' The tag is "a" plus the 1-based index for friction rows and "i" plus the index
                ' for insulation rows. The prefix tells the two kinds of row apart.
                TempListItem.Tag = "a" & CommonStrings.ToSTR(I)
                TempListItem.SubItems.Add(GetRoughText(.FrictionModel(I)))

                If CommonStrings.UnitsExist(.FrictionValueUnits(I)) Then
                    TempListItem.SubItems.Add(CommonStrings.ToSTR(.FrictionValue(I)) & " " & .FrictionValueUnits(I))
                Else
                    TempListItem.SubItems.Add(CommonStrings.ToSTR(.FrictionValue(I)))
                End If

                ' The Default column and the icon are set only under this test. Without it, a row
                ' would have three columns and no image index.
                If LocalMaterialIndex > 0 Then
                    ' The default is matched by description text, so every row sharing the default
                    ' description shows Yes.
                    If .FrictionDataSetDefault = .FrictionDescription(I) Then
                        TempListItem.SubItems.Add("Yes")
                    Else
                        TempListItem.SubItems.Add("")
                    End If
                    ' The image index is 3 × origin plus an offset: +1 for internal or AFTPipeMat
                    ' sources, +3 for local user, +2 for any other source. Example: origin 1 from
                    ' a local user library gives 3 + 3 = 6. Each origin therefore owns three
                    ' consecutive icons in MaterialIcons.
                    j = (3 * CInt(.FrictionDataStructureOrigin(I)))
                    Select Case GetMatDBSourceType(.FrictionSourceDBIndex(I))
                        Case dbsourcetypeEnum.dbsourcetypeInternal, dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                            j = j + 1
                        Case dbsourcetypeEnum.dbsourcetypeLocalUser
                            j = j + 3
                        Case Else
                            j = j + 2
                    End Select

                    TempListItem.ImageIndex = j
                End If

                LVW_FrictionDataSets.Items.Add(TempListItem)
            Next I
        End With
        ' Columns are sized to their header text only after all rows have been added.
        LVW_FrictionDataSets.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        'Add insulation data sets
        With PipeMaterialList(LocalMaterialIndex)
            LST_Summary.RENVEVIAListAdd("Number of Insulation Data Sets= " & CommonStrings.ToSTR(.NumInsulationDataSets))

            For I = 1 To .NumInsulationDataSets
                TempListItem = New ListViewItem
                TempListItem.Text = .InsulationDescription(I)
                TempListItem.Tag = "i" & CommonStrings.ToSTR(I)
                ' The second insulation column shows the InsulationDatabase text where friction
                ' rows show the roughness model text.
                TempListItem.SubItems.Add(.InsulationDatabase(I))

                If CommonStrings.UnitsExist(.InsulationThicknessUnits(I)) Then
                    TempListItem.SubItems.Add(CommonStrings.ToSTR(.InsulationThickness(I)) & " " & .InsulationThicknessUnits(I))
                Else
                    TempListItem.SubItems.Add(CommonStrings.ToSTR(.InsulationThickness(I)))
                End If

                If LocalMaterialIndex > 0 Then
                    ' The same text match as for friction marks the default insulation set.
                    ' Duplicate descriptions would all show Yes.
                    If .InsulationDataSetDefault = .InsulationDescription(I) Then
                        TempListItem.SubItems.Add("Yes")
                    Else
                        TempListItem.SubItems.Add("")
                    End If

                    ' Insulation icons use the same 3 × origin plus source-type offset formula as
                    ' friction icons. For example, origin 0 from an internal source gives index 1.
                    j = (3 * CInt(.InsulationDataStructureOrigin(I)))
                    Select Case GetMatDBSourceType(.InsulationSourceDBIndex(I))
                        Case dbsourcetypeEnum.dbsourcetypeInternal, dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                            j = j + 1
                        Case dbsourcetypeEnum.dbsourcetypeLocalUser
                            j = j + 3
                        Case Else
                            j = j + 2
                    End Select

                    TempListItem.ImageIndex = j
                End If

                LVW_InsulationDataSets.Items.Add(TempListItem)
            Next I
        End With

        Dim TempTreeNode As TreeNode
        TempTreeNode = localeventargs.Node
        ' Expand Node is enabled only when the node has children. Expand Tree and Collapse Tree
        ' are enabled in both cases.
        If TempTreeNode.Nodes.Count = 0 Then
            ' the node doesn't have any subnodes
            BTN_ExpandTree.Enabled = True
            BTN_ExpandNode.Enabled = False
            BTN_CollapseTree.Enabled = True
        Else
            ' the node has at least one subnode
            BTN_ExpandTree.Enabled = True
            BTN_ExpandNode.Enabled = True
            BTN_CollapseTree.Enabled = True
        End If
        TempTreeNode = Nothing

        'Disable friction and insulation controls
        BTN_EditFrictionDataSet.Enabled = False
        ' These were already cleared at the top of the method. Clearing them again leaves every
        ' edit and set-as-default button off after each refresh, while the New data set buttons
        ' are re-enabled below.
        BTN_SetAsDefaultFrictionDataSet.Enabled = False
        BTN_SetAsDefaultFrictionAll.Enabled = False
        BTN_EditInsulationDataSet.Enabled = False
        BTN_SetAsDefaultInsulationDataSet.Enabled = False
        BTN_SetAsDefaultInsulationAll.Enabled = False

        'If there is something in the list box (materials, sizes or types), you can add a friction data set.
        If LocalTypeIndex + LocalSizeIndex + LocalMaterialIndex > 0 Then
            ' The sum is positive when any level index is positive. Only then can data sets be
            ' added and the physical properties area be shown.
            BTN_NewFrictionDataSet.Enabled = True
            BTN_NewInsulationDataSet.Enabled = True

            BTN_Graph.Enabled = True
            GRD_PhysicalProperties.Visible = True
            BTN_SpecifyPhysicalProperties.Visible = True
            FRM_Graph.Visible = True
            ' Specify Physical Properties depends on a different set of source types than Edit and
            ' Delete. It is enabled for local user, network user or external libraries, judged by
            ' the material's MSTSourceDBIndex.
            If GetMatDBSourceType(PipeMaterialList(LocalMaterialIndex).MSTSourceDBIndex) = dbsourcetypeEnum.dbsourcetypeLocalUser Or
                    GetMatDBSourceType(PipeMaterialList(LocalMaterialIndex).MSTSourceDBIndex) = dbsourcetypeEnum.dbsourcetypeNetworkUser Or
                     GetMatDBSourceType(PipeMaterialList(LocalMaterialIndex).MSTSourceDBIndex) = dbsourcetypeEnum.dbsourcetypeExternal Then
                BTN_SpecifyPhysicalProperties.Enabled = True
            Else
                BTN_SpecifyPhysicalProperties.Enabled = False
            End If

        End If


        'Dispose of temporary variables
        TempListItem = Nothing


    End Sub

End Class
