Imports System.Windows.Forms

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MainWindowTests

    ' Behind the licence check the program's start-up opens the main window with its workspace.
    <Test>
    Public Sub StartUpOpensMainWindow()
        StartBehindLicenceCheck()
        Assert.That(FORMMDI.Visible, [Is].True)
        Assert.That(FORMWorkspace, [Is].Not.Null)
    End Sub

    ' RENVEVIAJunctionImages.vb: a custom junction image saved in the Custom Junction Images
    ' folder loads as the workspace's start loads it, and its file is closed again after.
    <Test>
    Public Sub SavedCustomImageLoadsAndClosesItsFile()
        StartBehindLicenceCheck()
        Dim Folder As String = IO.Path.Combine(CodeBase.My.Application.Info.DirectoryPath, "Custom Junction Images")
        Dim Made As Boolean = Not IO.Directory.Exists(Folder)
        IO.Directory.CreateDirectory(Folder)
        Dim Saved As String = IO.Path.Combine(Folder, "3990.png")
        Using Img As New Drawing.Bitmap(32, 32)
            Img.Save(Saved, Drawing.Imaging.ImageFormat.Png)
        End Using
        Try
            Assert.That(RunWithDialogs(Sub() JunctionImages.AddSavedCustomImages()).Messages, [Is].Empty)
            Assert.That(JunctionImages.CustomKeys, Does.Contain("3990"))
            Assert.DoesNotThrow(Sub()
                                    Using Fs As New IO.FileStream(Saved, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                                    End Using
                                End Sub)
        Finally
            JunctionImages.DeleteCustomImage("3990")
            If Made Then IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' The main menu shows its menus, and a click on Help > About runs the command through
    ' the program's dispatcher (Command_Click), which opens the About window.
    <Test>
    Public Sub MenuClickOpensAboutThroughDispatcher()
        StartBehindLicenceCheck()
        Dim menu As MenuStrip = FORMMDI.MainMenuStrip
        Assert.That(menu, [Is].Not.Null)
        Assert.That(menu.Visible, [Is].True)
        Dim tops As List(Of String) = menu.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Visible).Select(Function(i) i.Text.Replace("&", "")).ToList()
        Assert.That(tops, Does.Contain("File").And.Contain("Help"))

        Dim help As ToolStripMenuItem = menu.Items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text.Replace("&", "") = "Help")
        help.ShowDropDown()
        Application.DoEvents()
        Dim about As ToolStripItem = help.DropDownItems.Cast(Of ToolStripItem)().FirstOrDefault(
            Function(i) TypeOf i.Tag Is DevExpress.XtraBars.BarItemLink AndAlso DirectCast(i.Tag, DevExpress.XtraBars.BarItemLink).Item Is FORMMDI.tb_Help_About)
        Assert.That(about, [Is].Not.Null, "Help menu has no About item")

        ' The About window is modal: a timer, run by its message loop, notes it and closes it.
        Dim shown As Form = Nothing
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    Dim f As Form = Application.OpenForms.OfType(Of About_Form)().FirstOrDefault()
                                    If f IsNot Nothing AndAlso f.Visible Then
                                        shown = f
                                        closer.Stop()
                                        f.Close()
                                    End If
                                End Sub
        closer.Start()
        Try
            about.PerformClick()
        Finally
            closer.Stop()
            help.HideDropDown()
        End Try
        Assert.That(shown, [Is].Not.Null, "About window did not open")
        Assert.That(shown.Owner, [Is].SameAs(FORMMDI))
    End Sub

    ' After start-up the scenario manager's tree holds the base scenario and the layers
    ' tree holds its two category roots with the default standard layer.
    <Test>
    Public Sub ScenarioAndLayerTreesShowNodes()
        StartBehindLicenceCheck()
        Dim scenarios As TreeView = FORMMDI.ScenarioMgrControl1.TVW_Scenarios
        Assert.That(scenarios.Nodes.Count, [Is].EqualTo(1))
        Assert.That(scenarios.Nodes(0).FullPath, [Is].EqualTo(ComponentData.ScenarioMgr.Scenario(1).Name))
        Assert.That(ComponentData.ScenarioMgr.GetScenarioIndex(scenarios.Nodes(0).FullPath), [Is].EqualTo(1))

        Dim layers As Workspace_Layers_UC = FORMMDI.WorkspaceLayers
        Dim roots = layers.TreeList_Layer.Nodes
        Assert.That(roots.Count, [Is].EqualTo(2))
        Assert.That(roots(0).GetValue(layers.cl_LayerID), [Is].EqualTo(-1))
        Assert.That(roots(1).GetValue(layers.cl_LayerID), [Is].EqualTo(-2))
        Dim standard As List(Of String) = roots(1).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Select(Function(n) CStr(n.GetValue(layers.cl_Layer))).ToList()
        Assert.That(standard, Does.Contain("Layer 1"))
        ' The header the layer icons are set from is the first root, found by its node Id.
        Assert.That(layers.TreeList_Layer.FindNodeByID(0), [Is].SameAs(roots(0)))
    End Sub

    ' The start window's recent files and the database windows show long paths shortened
    ' (TrimFileName): a UNC path keeps its server and drops whole folders after it.
    <Test>
    Public Sub LongUncPathIsShortenedByWholeFolders()
        StartBehindLicenceCheck()
        Assert.That(CommonFiles.TrimFileName("\\Server\Share\Models\Line1.fth", 30),
                    [Is].EqualTo("\\Server\...\Models\Line1.fth"))
    End Sub

End Class
