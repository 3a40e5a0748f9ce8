Option Strict Off
Option Explicit On

Partial Friend Class DBManager_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the connected-databases tree and the cost database list from the model's database
    ''' objects, the way SetNewConnectedDB adds one. Each node's Tag is its DatabaseObj index. The
    ''' pending connection states start again from the live ones, since the objects may have been
    ''' replaced (user defaults, same as parent) or renumbered (removal).
    ''' </summary>
    Private Sub LoadConnectedDB()
        If EXE_Mode Then On Error Resume Next

        Dim nodx As System.Windows.Forms.TreeNode
        Dim i As Integer

        ' Drop the cost database selection first, so the list rebuild below saves no multipliers
        ' into a database whose index may have changed.
        Call EnableCostDBInfoFields(False)

        TVW_ConnectedDB.Nodes.Clear()
        LST_ConnectedDB.BindStart()
        LST_ConnectedDB.BindEnd()
        LBL_FileName.Text = ""
        ' Pipe material databases are added under this header, as in the available tree.
        CommonControls.AddNodeToTreeView(TVW_ConnectedDB, "", PipeMatDBHeader, "PIPE MATERIAL DATABASES", CommonGraphicsBitmaps.PipeSection, Nothing)

        LST_CostDatabases.BindStart()
        For i = 1 To ComponentData.NumDatabases
            nodx = Nothing
            With ComponentData.DatabaseObj(i)
                Select Case .DBCategory
                    Case DatabaseObject.dbCategoryEnum.dbcategoryEngineering
                        If .DBSourceType = DatabaseObject.dbSourceTypeEnum.dbsourcetypeAFTPipeMat Then
                            nodx = CommonControls.AddNodeToTreeView(Me.TVW_ConnectedDB, PipeMatDBHeader, .FileName, .Description, CommonGraphicsBitmaps.PipeSection, Nothing)
                        Else
                            Select Case .DBSourceType
                                Case DatabaseObject.dbSourceTypeEnum.dbsourcetypeLocalUser
                                    nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.Database, CommonGraphicsBitmaps.Database)
                                Case DatabaseObject.dbSourceTypeEnum.dbSourceTypeLibrary
                                    nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.RemoteDatabase, CommonGraphicsBitmaps.RemoteDatabase)
                                Case Else
                                    nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.LibraryLink, CommonGraphicsBitmaps.LibraryLink)
                            End Select
                        End If

                    Case DatabaseObject.dbCategoryEnum.dbCategorySub_Pressure,
                         DatabaseObject.dbCategoryEnum.dbcategoryCost
                        ' Sub-databases go under their parent file's node, which is connected
                        ' before them.
                        Select Case .DBSourceType
                            Case DatabaseObject.dbSourceTypeEnum.dbsourcetypeLocalUser
                                nodx = CommonControls.AddNodeToTreeView(Me.TVW_ConnectedDB, .DBParentFileName, .FileName, .Description, CommonGraphicsBitmaps.Pressure, Nothing)
                            Case DatabaseObject.dbSourceTypeEnum.dbSourceTypeLibrary
                                nodx = CommonControls.AddNodeToTreeView(Me.TVW_ConnectedDB, .DBParentFileName, .FileName, .Description, CommonGraphicsBitmaps.Price, Nothing)
                            Case Else
                                nodx = CommonControls.AddNodeToTreeView(Me.TVW_ConnectedDB, .DBParentFileName, .FileName, .Description, CommonGraphicsBitmaps.LibraryLink2, Nothing)
                        End Select
                        LST_CostDatabases.RENVEVIAListAdd(.Description, i)

                    Case DatabaseObject.dbCategoryEnum.dbCategorySub_InputSelary
                        Select Case .DBSourceType
                            Case DatabaseObject.dbSourceTypeEnum.dbsourcetypeLocalUser
                                nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.SalaryFile, CommonGraphicsBitmaps.SalaryFile)
                            Case DatabaseObject.dbSourceTypeEnum.dbSourceTypeLibrary
                                nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.LibrarySalaryFile, CommonGraphicsBitmaps.LibrarySalaryFile)
                            Case Else
                                nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.RemoteSalaryFile, CommonGraphicsBitmaps.RemoteSalaryFile)
                        End Select

                    Case Else
                        nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description)
                End Select
                If nodx IsNot Nothing Then nodx.Tag = CommonStrings.ToSTR(i)
                Call .InitTempFields()
            End With
        Next i
        LST_CostDatabases.BindEnd()

        TVW_ConnectedDB.ExpandAll()
        TVW_ConnectedDB.SelectedNode = Nothing
        ' Binding the list selects its first entry; nothing is selected until the user picks one.
        Call EnableCostDBInfoFields(False)
        BTN_DisconnectDB.Enabled = False

    End Sub

    ''' <summary>
    ''' Mode tells which tree holds the selected database: 0 neither, 1 the available tree (it can
    ''' be connected), 2 the connected tree (it can be disconnected). BTN_Content shows the
    ''' available tree's selection only while the add button is enabled.
    ''' </summary>
    Private Sub EnableConnectionButtons(ByVal Mode As Integer)
        BTN_AddConnection.Enabled = (Mode = 1)
        BTN_DisconnectDB.Enabled = (Mode = 2)
    End Sub

    ''' <summary>
    ''' Shows the user cost multipliers of the given cost database in the grid, in the layout
    ''' SaveUserCostMultipliers reads back: rows 1 to 3 are pipe materials, junctions and
    ''' fittings/losses, columns 1 to 3 their material, installation and maintenance multipliers.
    ''' </summary>
    Private Sub LoadUserCostMultipliers(ByRef LocalCostDBIndex As Integer)
        If EXE_Mode = True Then On Error Resume Next

        Dim FirstMultiplier() As globalmultEnum = {globalmultEnum.globalmultPipeMaterial, globalmultEnum.globalmultJctMaterial, globalmultEnum.globalmultAddLossMaterial}
        Dim RowIndex As Integer
        Dim Index As Integer

        If Optimization_Mod.ShowFullCostInfo = False Then Exit Sub
        If LocalCostDBIndex = 0 Then Exit Sub  'no active cost database

        With GRD_GlobalMultipliers
            For RowIndex = 1 To 3
                For Index = 1 To 3
                    .set_TextMatrix(RowIndex, Index, CommonStrings.ToSTR(DatabaseObj(LocalCostDBIndex).UserCostMultiplier(FirstMultiplier(RowIndex - 1) + Index - 1)))
                Next
            Next
        End With
    End Sub

End Class
