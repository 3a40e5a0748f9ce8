Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The Database menu's library windows: the Database Manager, the Library Manager,
''' a junction added to a library and the design notebook's list of pipe materials.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class DatabaseTests

    Private mFolder As String
    Private mStartFolder As String

    <OneTimeSetUp>
    Public Sub MakeFolder()
        mStartFolder = Environment.CurrentDirectory
        mFolder = Path.Combine(Path.GetTempPath(), "database-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(mFolder)
        ' The file windows open in the current folder, and Mono's ends the program (a GDI+ error
        ' painting its list) when that is the shared temp folder: they open in this one.
        Environment.CurrentDirectory = mFolder
    End Sub

    <OneTimeTearDown>
    Public Sub RemoveFolder()
        ' The open dialog makes the picked file's folder the current one.
        Environment.CurrentDirectory = mStartFolder
        Try
            Directory.Delete(mFolder, True)
        Catch
        End Try
    End Sub

    ''' <summary>The descriptions of the model's connected libraries, in order.</summary>
    Private Shared Function Connected() As List(Of String)
        Return Enumerable.Range(1, ComponentData.NumDatabases).Select(Function(i) ComponentData.DatabaseObj(i).Description).ToList()
    End Function

    ''' <summary>File > New from the menu, answering No to saving the model.</summary>
    Private Shared Function FileNew() As DialogLog
        Return RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick(), Nothing, DialogResult.No)
    End Function

    ''' <summary>A click on a top-level tree node, as the mouse gives it.</summary>
    Private Shared Sub ClickNode(ByVal Tree As TreeView, ByVal Text As String)
        Dim Node As TreeNode = Tree.Nodes.Cast(Of TreeNode).First(Function(N) N.Text = Text)
        GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
            Tree, {New TreeNodeMouseClickEventArgs(Node, MouseButtons.Left, 1, 0, 0)})
    End Sub

    ''' <summary>Runs a click that opens a file window and answers it with the path.</summary>
    Private Shared Sub PickFile(ByVal Click As Action, ByVal FilePath As String)
        Dim Log As DialogLog = RunWithDialogs(Click, Function(D)
                                                          If D.GetType().Name <> "DialogForm" Then Return False
                                                          AnswerFileDialog(D, FilePath)
                                                          Return True
                                                      End Function)
        If Log.Failure IsNot Nothing Then Throw Log.Failure
    End Sub

    ''' <summary>
    ''' Database > Library Manager > Create New Library..., with the file and the description the
    ''' user gives, then Close.
    ''' </summary>
    Private Shared Sub CreateNewLibrary(ByVal FilePath As String, ByVal Description As String)
        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Database_LibraryManager.PerformClick(),
            Function(F)
                If TypeOf F Is LibraryMgr_Form Then
                    Dim Manager As LibraryMgr_Form = CType(F, LibraryMgr_Form)
                    Dim Browser As LibraryBrowser_UC = Manager.PNL_SectionUCSpace.Controls.OfType(Of LibraryBrowser_UC).First()
                    AnswerNested(Sub() Browser.BTN_CreateNewLibrary.PerformClick())
                    Manager.BTN_Close.PerformClick()
                ElseIf F.GetType().Name = "DialogForm" Then
                    AnswerFileDialog(F, FilePath)
                ElseIf TypeOf F Is General_Textbox_Form Then
                    CType(F, General_Textbox_Form).TXT_Name.Text = Description
                    CType(F, General_Textbox_Form).BTN_OK.PerformClick()
                Else
                    Return False
                End If
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
    End Sub

    ' Database > Library Manager opens the library browser; Close leaves the model's libraries
    ' as they were, and File > New works after it.
    <Test>
    Public Sub LibraryManagerClosesAndFileNewWorksAfter()
        StartBehindLicenceCheck()
        Dim Before As List(Of String) = Connected()
        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Database_LibraryManager.PerformClick(),
            Function(F)
                If Not TypeOf F Is LibraryMgr_Form Then Return False
                CType(F, LibraryMgr_Form).BTN_Close.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Shown.OfType(Of LibraryMgr_Form).Count, [Is].EqualTo(1))
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(ComponentData.DatabaseObj.Length - 1, [Is].EqualTo(ComponentData.NumDatabases))
        Assert.That(Connected(), [Is].EqualTo(Before))

        Log = FileNew()
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Connected().Take(2), [Is].EqualTo({"AFT INTERNAL LIBRARY", "LOCAL USER LIBRARY"}))
    End Sub

    ' Database > Database Manager opens over the main window with a library made with Create
    ' New Library; it disconnects and connects that library, lists the junctions of a source
    ' library, copies one into the new library as target, and Close keeps the connections.
    <Test>
    Public Sub DatabaseManagerConnectsNewLibraryAndCopiesAnItem()
        StartBehindLicenceCheck()
        Dim Target As String = Path.Combine(mFolder, "new library.dat")
        Dim Source As String = Path.Combine(mFolder, "source.dat")
        ' Two area change junctions, as Add Junction to Library writes them.
        File.WriteAllLines(Source, {"SOURCE LIBRARY", "", "[Area Change List]", "Number= 2",
                                    "Sudden,06110144,8,0,0,0,0,0,0,None,0,0,None", "Conical,06110144,8,0,0,1,30,0,0,None,0,0,None"})
        CreateNewLibrary(Target, "NEW TEST LIBRARY")
        Assert.That(Connected(), Has.Member("NEW TEST LIBRARY"))

        Dim Disconnected As List(Of String) = Nothing, Reconnected As List(Of String) = Nothing
        Dim SourceItems As List(Of String) = Nothing, TargetItems As List(Of String) = Nothing
        Dim Manager As DBManager_Form = Nothing
        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Database_DatabaseManager.PerformClick(),
            Function(F)
                If Not TypeOf F Is DBManager_Form Then Return False
                Manager = CType(F, DBManager_Form)
                With Manager
                    ClickNode(.TVW_ConnectedDB, "NEW TEST LIBRARY")
                    .BTN_DisconnectDB.PerformClick()
                    Disconnected = Connected()
                    ClickNode(.TVW_AvailableDB, "NEW TEST LIBRARY")
                    .BTN_AddConnection.PerformClick()
                    Reconnected = Connected()

                    .TAB_Databases.SelectedTabPage = .TAB_EditDatabase
                    .OPT_SourceDBType_Other.Checked = True
                    PickFile(Sub() .BTN_SelectSourceDB.PerformClick(), Source)
                    SourceItems = .LST_SourceDBItems.RENVEVIAList.Select(Function(Item) Item.Name).ToList()
                    PickFile(Sub() .BTN_SelectTargetDB.PerformClick(), Target)
                    .LST_SourceDBItems.SetItemChecked(1, True)
                    .LST_SourceDBItems.SelectedIndex = 1
                    .BTN_TransferItems_Copy.PerformClick()
                    TargetItems = .LST_TargetDBItems.RENVEVIAList.Select(Function(Item) Item.Name).ToList()
                    .BTN_Close.PerformClick()
                End With
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Manager, [Is].Not.Null, "the Database Manager did not open")
        Assert.That(Manager.Owner, [Is].SameAs(FORMMDI))
        Assert.That(Disconnected, Has.No.Member("NEW TEST LIBRARY"))
        Assert.That(Reconnected, Has.Member("NEW TEST LIBRARY"))
        Assert.That(SourceItems, [Is].EqualTo({"Sudden", "Conical"}))
        Assert.That(TargetItems, [Is].EqualTo({"Conical"}))
        Assert.That(File.ReadAllLines(Target), Has.Member("Conical,06110144,8,0,0,1,30,0,0,None,0,0,None").And.No.Member("Sudden,06110144,8,0,0,0,0,0,0,None,0,0,None"))
        Assert.That(Connected(), Has.Member("NEW TEST LIBRARY"))
        FileNew()
    End Sub

    ' Database Manager > Delete Section on a section of whole text (unit preferences) that the
    ' next section's heading follows at once: the rewritten library holds that heading once.
    <Test>
    Public Sub DatabaseManagerDeleteSectionKeepsNextHeadingOnce()
        StartBehindLicenceCheck()
        Dim Target As String = Path.Combine(mFolder, "sections.dat")
        File.WriteAllLines(Target, {"SECTIONS LIBRARY", "", "[UNIT PREFERENCES]", "1,feet", "[Area Change List]", "Number= 1",
                                    "Sudden,06110144,8,0,0,0,0,0,0,None,0,0,None"})
        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Database_DatabaseManager.PerformClick(),
            Function(F)
                If Not TypeOf F Is DBManager_Form Then Return False
                With CType(F, DBManager_Form)
                    .TAB_Databases.SelectedTabPage = .TAB_EditDatabase
                    PickFile(Sub() .BTN_SelectTargetDB.PerformClick(), Target)
                    .CMB_TargetSection.SelectedIndex = .CMB_TargetSection.RENVEVIAList.ToList().FindIndex(Function(Item) Item.Name = "Unit Preferences")
                    AnswerNested(Sub() .BTN_DeleteSection.PerformClick())
                    .BTN_Close.PerformClick()
                End With
                Return True
            End Function, DialogResult.Yes)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(File.ReadAllLines(Target), [Is].EqualTo({"SECTIONS LIBRARY", "", "[Area Change List]", "Number= 1",
                                                            "Sudden,06110144,8,0,0,0,0,0,0,None,0,0,None"}))
        FileNew()
    End Sub

    ' Import Material for an annular conduit: a row whose inner pipe OD is not smaller than its
    ' outer pipe ID is left out (the user answers Yes to go on reading); the good row is kept with
    ' its gap as diameter.
    <Test>
    Public Sub ImportMaterialLeavesOutAnnulusWithInnerODNotSmaller()
        StartBehindLicenceCheck()
        Dim Source As String = Path.Combine(mFolder, "annulus.csv")
        File.WriteAllLines(Source, {"Annulus Import,1 inch,A,4,3", "Annulus Import,2 inch,B,3,4"})
        Dim Import As New DBImport_Material_Form
        Try
            Import.Show()
            Import.CMB_Geometry.SelectedIndex = Import.CMB_Geometry.RENVEVIAListGetIndex(PipeGeomEnum.pipeGeomAnnulus)
            Change_ComboBox_ListIndex(Import.CMB_DiameterUnits, "inches")
            Import.TXT_Roughness.Text = "0.0018"
            Dim Log As DialogLog = RunWithDialogs(Sub() Import.BTN_Import.PerformClick(),
                Function(D)
                    If D.GetType().Name <> "DialogForm" Then Return False
                    AnswerFileDialog(D, Source)
                    Return True
                End Function, DialogResult.Yes)
            Assert.That(Log.Failure, [Is].Null)
            Dim Sizes As New List(Of String)
            For M As Integer = 1 To ComponentData.NumberOfPipeMaterials
                With ComponentData.PipeMaterialList(M)
                    If .Name <> "Annulus Import" Then Continue For
                    For S As Integer = 1 To .NumSizes
                        For T As Integer = 1 To .PipeSize(S).NumTypes
                            Sizes.Add(.PipeSize(S).Name & " " & .PipeSize(S).PipeType(T).Name & " " & CStr(.PipeSize(S).PipeType(T).ID))
                        Next
                    Next
                End With
            Next
            Assert.That(Sizes, [Is].EqualTo({"1 inch A 1"}), String.Join(";", Log.Messages))
        Finally
            Import.Close()
            FORMMDI.tb_Database_Reinitialize.PerformClick()
        End Try
    End Sub

    ' A branch with an imposed flow and its temperature, added to the local user library (Database > Add Junction
    ' to Library), is offered again after Database > Reinitialize Libraries in another branch's
    ' window, where picking it gives that branch the same flow.
    <Test>
    Public Sub JunctionAddedToLibraryIsUsedOnAnotherJunction()
        StartBehindLicenceCheck()
        Dim UserLibrary As String = File.ReadAllText(UserData_FileName)
        Try
            FileNew()
            Dim Api As New AFTAPI.AFTAPIService()
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.BRANCH, 1, 100, 100), [Is].Empty)
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.BRANCH, 2, 400, 100), [Is].Empty)
            With JctObj(1).JBranch
                .BoundaryFlowType = 1 ' mass flow (Branch.vb:156)
                .BoundaryFlow = 5
                .BoundaryFlowUnits = "lbm/sec"
                .BoundaryTemperature = 70
                .BoundaryTemperatureUnits = "deg. F"
            End With
            SelectObjectGraphics(1)
            Dim Libraries As List(Of String) = Nothing
            Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Database_AddComponent.PerformClick(),
                Function(F)
                    If Not TypeOf F Is DBAdd_Component_Form Then Return False
                    Dim Add As DBAdd_Component_Form = CType(F, DBAdd_Component_Form)
                    Libraries = Add.CMB_DataBase.RENVEVIAList.Select(Function(Item) Item.Name).ToList()
                    Add.TXT_Name.Text = "Library Branch"
                    Add.BTN_OK.PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Log.Messages, [Is].Empty)
            Assert.That(Libraries, Has.Member("LOCAL USER LIBRARY"))
            Assert.That(File.ReadAllLines(UserData_FileName), Has.Member("[Branch List]"))

            FORMMDI.tb_Database_Reinitialize.PerformClick()
            Dim Offered As List(Of String) = Nothing
            Dim Cancel As Boolean
            FORMWorkspace.WorkspaceJctIndex = 2
            Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
                Function(F)
                    If Not TypeOf F Is Branch_Form Then Return False
                    Dim Form As Branch_Form = CType(F, Branch_Form)
                    Offered = Form.CMB_CustomList.RENVEVIAList.Select(Function(Item) Item.Name).ToList()
                    Form.CMB_CustomList.SelectedIndex = Offered.IndexOf("Library Branch")
                    Form.BTN_OK.PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Log.Messages, [Is].Empty)
            Assert.That(Offered, Has.Member("Library Branch"))
            Assert.That(Cancel, [Is].False)
            Assert.That(JctObj(2).JBranch.BoundaryFlow, [Is].EqualTo(5))
            Assert.That(JctObj(2).JBranch.BoundaryFlowUnits, [Is].EqualTo("lbm/sec"))
        Finally
            File.WriteAllText(UserData_FileName, UserLibrary)
            FileNew()
        End Try
    End Sub

    ' The shipped pipe material library: the pipe window lists its steel with sizes and schedules
    ' and takes the inside diameter from it; Tools > Design Notebook then opens on that model with
    ' its list of the model's libraries.
    <Test>
    Public Sub PipeWindowTakesShippedMaterialAndDesignNotebookOpens()
        StartBehindLicenceCheck()
        FileNew()
        Dim Api As New AFTAPI.AFTAPIService()
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.BRANCH, 1, 100, 100), [Is].Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.DEAD_END, 2, 400, 100), [Is].Empty)
        Assert.That(Api.AFTAPIAddPipe(1, 1, 2), [Is].Empty)
        Dim Materials, Sizes, Types As List(Of String)
        FORMWorkspace.WorkspacePipeIndex = 1
        Dim Log As DialogLog = RunWithDialogs(Sub() OpenSpecWindow(0, 0),
            Function(F)
                If Not TypeOf F Is Pipe_Form Then Return False
                With CType(F, Pipe_Form)
                    Materials = .CMB_Material.RENVEVIAList.Select(Function(Item) Item.Name).ToList()
                    .CMB_Material.SelectedIndex = Materials.IndexOf("Steel")
                    Sizes = .CMB_Size.RENVEVIAList.Select(Function(Item) Item.Name).ToList()
                    .CMB_Size.SelectedIndex = Sizes.IndexOf("2 inch")
                    Types = .CMB_Type.RENVEVIAList.Select(Function(Item) Item.Name).ToList()
                    .CMB_Type.SelectedIndex = Types.IndexOf("Sch 40")
                    .BTN_OK.PerformClick()
                End With
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Materials, Has.Member("Steel"))
        Assert.That(Sizes, [Is].EqualTo({"1 inch", "2 inch", "4 inch", "6 inch"}))
        Assert.That(Types, [Is].EqualTo({"Sch 40", "Sch 80"}))
        Assert.That(PipeObj(1).Material & " " & PipeObj(1).Size & " " & PipeObj(1).MaterialType, [Is].EqualTo("Steel 2 inch Sch 40"))
        Assert.That(PipeObj(1).ID, [Is].EqualTo(2.067).Within(0.0001))
        Assert.That(PipeObj(1).IDUnits, [Is].EqualTo("inches"))

        Dim Headers As List(Of String) = Nothing
        Log = RunWithDialogs(Sub() FORMMDI.tb_Tools_DesignNotebook.PerformClick(),
            Function(F)
                If Not TypeOf F Is DesignNotebook_Form Then Return False
                Dim Notebook As DesignNotebook_Form = CType(F, DesignNotebook_Form)
                Headers = Notebook.PNL_SectionUCSpace.Controls.OfType(Of DesignNotebook_Libraries_UC).First().TREE_UsedLibraries.Nodes.
                    Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Select(Function(N) CStr(N.GetValue(0))).ToList()
                Notebook.BTN_Close.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Headers, Has.Member("Pipe Material Libraries").And.Member("Custom Insulations"))
        FileNew()
    End Sub

    ' A junction deleted from the selected library when that library's junction section does not
    ' hold the name (Database Manager, DelCstmCompData) leaves the section's count and rows as
    ' they were, so every row is still read.
    <Test>
    Public Sub JunctionDeletedFromLibraryWithoutItKeepsTheOthers()
        StartBehindLicenceCheck()
        Dim UserLibrary As String = File.ReadAllText(UserData_FileName)
        Dim Index As Integer = GetDBIndex(GetDBName(UserData_FileName))
        Assert.That(Index, [Is].GreaterThan(0))
        Try
            File.WriteAllLines(UserData_FileName, {File.ReadAllLines(UserData_FileName)(0), "", "[Area Change List]", "Number= 2",
                                                   "Sudden,06110144,8,0,0,0,0,0,0,None,0,0,None", "Conical,06110144,8,0,0,1,30,0,0,None,0,0,None"})
            Dim ErrorCode As Integer
            DelCstmCompData(Index, "Gradual", 5, ErrorCode, False)
            Assert.That(ErrorCode, [Is].EqualTo(0))
            Dim Lines As String() = File.ReadAllLines(UserData_FileName)
            Assert.That(Lines, Has.Member("Number= 2").And.No.Member("Number= 1"))
            Assert.That(Lines, Has.Member("Sudden,06110144,8,0,0,0,0,0,0,None,0,0,None").And.Member("Conical,06110144,8,0,0,1,30,0,0,None,0,0,None"))
        Finally
            File.WriteAllText(UserData_FileName, UserLibrary)
        End Try
    End Sub

    ' An insulation added from Database > Insulations (DBManage_Insulation_Form, source 2) to a
    ' user library file that has no description line, as the program itself creates it, keeps the
    ' file's other sections.
    <Test>
    Public Sub InsulationAddedKeepsTheUserLibrarysOtherData()
        StartBehindLicenceCheck()
        Dim UserLibrary As String = File.ReadAllText(UserData_FileName)
        Dim Index As Integer = GetDBIndex(GetDBName(UserData_FileName))
        Assert.That(Index, [Is].GreaterThan(0))
        Dim Count As Integer = NumCustomInsulations
        Try
            File.WriteAllLines(UserData_FileName, {"[Area Change List]", "Number= 1", "Sudden,06110144,8,0,0,0,0,0,0,None,0,0,None", ""})
            Dim Added As New Insulation
            Added.Name = "Test Insulation"
            Added.DBSourceNum = Index
            AddCustomInsulation(Added)
            Dim Lines As String() = File.ReadAllLines(UserData_FileName)
            Assert.That(Lines, Has.Member("[Area Change List]").And.Member("Sudden,06110144,8,0,0,0,0,0,0,None,0,0,None"))
            Assert.That(Lines.Any(Function(L) L.StartsWith("Test Insulation,")), [Is].True)
        Finally
            File.WriteAllText(UserData_FileName, UserLibrary)
            NumCustomInsulations = Count
            ReDim Preserve CustomInsulationObj(Count)
        End Try
    End Sub

    ' A valve whose data set name is blank (an empty field in its model line) or names no loaded
    ' data set, added to the local user library (Database > Add Junction to Library): the library
    ' gets the valve with no data set.
    <Test>
    Public Sub JunctionWithoutLoadedDataSetAddedToLibrary()
        StartBehindLicenceCheck()
        Dim UserLibrary As String = File.ReadAllText(UserData_FileName)
        Try
            FileNew()
            Dim Api As New AFTAPI.AFTAPIService()
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.VALVE, 1, 100, 100), [Is].Empty)
            JctObj(1).JValve.LossValueUser = 20
            SelectObjectGraphics(1)
            For Each DataSetName As String In {"", "Missing Curve"}
                JctObj(1).RawDataFileName = DataSetName
                Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Database_AddComponent.PerformClick(),
                    Function(F)
                        If Not TypeOf F Is DBAdd_Component_Form Then Return False
                        CType(F, DBAdd_Component_Form).TXT_Name.Text = "Valve " & DataSetName.Length
                        CType(F, DBAdd_Component_Form).BTN_OK.PerformClick()
                        Return True
                    End Function)
                Assert.That(Log.Failure, [Is].Null)
                Assert.That(Log.Messages, [Is].Empty)
                Assert.That(File.ReadAllLines(UserData_FileName).Any(Function(L) L.StartsWith("Valve " & DataSetName.Length & ",")), [Is].True, DataSetName)
            Next
        Finally
            File.WriteAllText(UserData_FileName, UserLibrary)
            FileNew()
        End Try
    End Sub

    ' A delete from a library section of a key that no row carries, or that several rows share
    ' (as a second copy into the library leaves them): the section's count is the rows kept, so
    ' the rows after it are still read as the next section. Additional losses go by their ID,
    ' insulations and fluids by their name.
    <Test>
    Public Sub LibraryDeleteCountsTheRowsKept()
        StartBehindLicenceCheck()
        Dim UserLibrary As String = File.ReadAllText(UserData_FileName)
        Dim Index As Integer = GetDBIndex(GetDBName(UserData_FileName))
        Assert.That(Index, [Is].GreaterThan(0))
        Dim Insulations As Integer = NumCustomInsulations, Fluids As Integer = NumCustomFluids
        Try
            File.WriteAllLines(UserData_FileName, {"[ADDITIONAL LOSSES]", "Number= 3", "1,5,Bend A", "1,5,Bend B", "1,6,Bend C",
                                                   "[INSULATION DATA]", "Number= 3", "Test Foam,1", "Test Foam,1", "Glass,1",
                                                   "[Fluid List]", "Number= 3", "Test Brine,1", "Test Brine,1", "Oil,1", "", "[Area Change List]", "Number= 1"})
            DelCstmAddLoss(Index, 7)
            Assert.That(File.ReadAllLines(UserData_FileName).Take(5), [Is].EqualTo({"[ADDITIONAL LOSSES]", "Number= 3", "1,5,Bend A", "1,5,Bend B", "1,6,Bend C"}))
            DelCstmAddLoss(Index, 5)
            ReDim Preserve CustomInsulationObj(Insulations + 1)
            CustomInsulationObj(Insulations + 1) = New Insulation With {.Name = "Test Foam", .DBSourceNum = Index}
            NumCustomInsulations = Insulations + 1
            DelCstmInsulation(Index, "Test Foam")
            ReDim Preserve CustomFluidObj(Fluids + 1)
            CustomFluidObj(Fluids + 1) = New Fluid With {.FluidName = "Test Brine", .DBSourceNum = Index}
            NumCustomFluids = Fluids + 1
            DelCstmFluid(Index, "Test Brine")
            Assert.That(File.ReadAllLines(UserData_FileName), [Is].EqualTo({"[ADDITIONAL LOSSES]", "Number= 1", "1,6,Bend C",
                                                                            "[INSULATION DATA]", "Number= 1", "Glass,1",
                                                                            "[Fluid List]", "Number= 1", "Oil,1", "", "[Area Change List]", "Number= 1"}))
        Finally
            File.WriteAllText(UserData_FileName, UserLibrary)
            NumCustomInsulations = Insulations
            ReDim Preserve CustomInsulationObj(Insulations)
            NumCustomFluids = Fluids
            ReDim Preserve CustomFluidObj(Fluids)
        End Try
    End Sub

    ' DBSelect_Form.vb: the library list window, set to cost libraries and shown without its list
    ' loaded first, lists the cost libraries (it was set back to engineering libraries).
    <Test>
    Public Sub LibraryListSetToCostShowsCostLibraries()
        StartBehindLicenceCheck()
        Dim Heading As String = Nothing
        Dim Selector As New DBSelect_Form
        Selector.DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryCost
        Dim Log As DialogLog = RunWithDialogs(Sub() Selector.ShowDialog(),
            Function(F)
                If Not TypeOf F Is DBSelect_Form Then Return False
                Heading = CType(F, DBSelect_Form).LBL_Heading.Text
                CType(F, DBSelect_Form).BTN_Cancel.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Heading, [Is].EqualTo("Available Cost Libraries"))
        Assert.That(Selector.DBLoadType, [Is].EqualTo(DatabaseObject.dbcategoryEnum.dbcategoryCost))
    End Sub

End Class
