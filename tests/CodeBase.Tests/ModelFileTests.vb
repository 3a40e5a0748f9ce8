Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The model file through the File menu items (Save As, New, Open, the recent files), run from
''' behind the licence check as a user runs them.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ModelFileTests

    Private mFolder As String
    Private mStartFolder As String

    <SetUp>
    Public Sub MakeFolder()
        StartBehindLicenceCheck()
        mStartFolder = Environment.CurrentDirectory
        ' One folder, kept: the file windows start in the last folder they showed, which must remain.
        mFolder = Path.Combine(Path.GetTempPath(), "modelfile-tests")
        Directory.CreateDirectory(mFolder)
        ' The file windows open in the current folder (see ImportExportTests.MakeFolder).
        Environment.CurrentDirectory = mFolder
    End Sub

    <TearDown>
    Public Sub NewModelAndRemoveFiles()
        ' Later tests start from a new, saved model (File > New, which also drops this file's lock).
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick())
        ' File > New leaves the old-model mark that a test may set, which a later save would act on.
        Workspace_Layers_Module.IsOldModel = False
        Environment.CurrentDirectory = mStartFolder
        For Each FilePath As String In Directory.GetFiles(mFolder)
            File.Delete(FilePath)
        Next
    End Sub

    ' A model of three junctions and two pipes, each with its own name, built on the workspace.
    Private Shared Sub BuildThreeJunctionModel()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.TANK, 11, 100, 100), [Is].EqualTo(""))
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.BRANCH, 12, 300, 150), [Is].EqualTo(""))
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 13, 500, 100), [Is].EqualTo(""))
        Assert.That(Api.AFTAPIAddPipe(21, 11, 12), [Is].EqualTo(""))
        Assert.That(Api.AFTAPIAddPipe(22, 12, 13), [Is].EqualTo(""))
        JctObj(JctIndexFromTag(11)).Name = "Supply Tank"
        JctObj(JctIndexFromTag(12)).Name = "Tee North"
        JctObj(JctIndexFromTag(13)).Name = "Outfall"
        PipeObj(PipeIndexFromTag(21)).Name = "Feed Line"
        PipeObj(PipeIndexFromTag(22)).Name = "Drain Line"
        AutoConnectAll(False)
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
    End Sub

    ' What a user sees of the model: each junction's number, name, type and place, and each
    ' pipe's number, name and the junctions at its ends.
    Private Shared Function ModelSummary() As String
        Dim Lines As New List(Of String)
        For i As Integer = 1 To MaxJctIndex
            With JctObj(i)
                Lines.Add(String.Format("J{0} {1} type {2} at {3},{4}", .Number, .Name, .JctType, .GoJunction.Center.X, .GoJunction.Center.Y))
            End With
        Next
        For i As Integer = 1 To MaxPipeIndex
            With PipeObj(i)
                Lines.Add(String.Format("P{0} {1} from J{2} to J{3}", .Number, .Name,
                                        JctObj(.UpstreamJctIndex).Number, JctObj(.DownstreamJctIndex).Number))
            End With
        Next
        Return String.Join(vbLf, Lines)
    End Function

    ' Saves the model through File > Save As, answering the save window with FilePath.
    Private Shared Function SaveAs(ByVal FilePath As String) As DialogLog
        Return RunWithDialogs(Sub() FORMMDI.tb_File_saveas.PerformClick(), AnswerFile(FilePath))
    End Function

    ' Opens FilePath through File > Open, answering the open window with it.
    Private Shared Function OpenFile(ByVal FilePath As String) As DialogLog
        Return RunWithDialogs(Sub() FORMMDI.tb_File_open.PerformClick(), AnswerFile(FilePath))
    End Function

    ' Save As → New → Open through the menu items brings the same model back, and the
    ' caption and the recent-file list show the saved file.
    <Test>
    Public Sub SaveAsNewOpenRoundTrip()
        BuildThreeJunctionModel()
        Dim Before As String = ModelSummary()
        Dim FilePath As String = Path.Combine(mFolder, "three junctions.aro")

        Dim Log As DialogLog = SaveAs(FilePath)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(File.Exists(FilePath), [Is].True)
        Assert.That(FORMMDI.Text, Does.EndWith(" - three junctions.aro"))
        Assert.That(FORMMDI.tb_File_Previous1.Visible, [Is].True)
        Assert.That(FORMMDI.tb_File_Previous1.Text, Does.Contain("three junctions.aro"))

        Log = RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick())
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(MaxJctIndex + MaxPipeIndex, [Is].EqualTo(0))
        Assert.That(ScenarioMgr, [Is].Not.Null)

        Log = OpenFile(FilePath)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(ModelSummary(), [Is].EqualTo(Before))
        Assert.That(FORMMDI.Text, Does.EndWith(" - three junctions.aro"))
        Assert.That(WorkspaceLayersDS.Tables("Layer").Rows.Count, [Is].EqualTo(1))
    End Sub

    ' After File > New, recent file 1 (a rooted path of this system) opens the model.
    <Test>
    Public Sub RecentFileReopens()
        BuildThreeJunctionModel()
        Dim Before As String = ModelSummary()
        Dim FilePath As String = Path.Combine(mFolder, "recent model.aro")
        Assert.That(SaveAs(FilePath).Failure, [Is].Null)
        RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick())
        Environment.CurrentDirectory = mStartFolder

        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_File_Previous1.PerformClick())
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(ProjectPathName, [Is].EqualTo(FilePath))
        Assert.That(ModelSummary(), [Is].EqualTo(Before))
    End Sub

    ' A note written in the design notebook is in the model file that File > Save As
    ' writes, and File > Open brings it back (over what the notebook held since).
    <Test>
    Public Sub DesignNotebookNoteRoundTrip()
        BuildThreeJunctionModel()
        DesignNotebookObj.NotebookChangelog(1) = Tuple.Create("2026-12-16", "Tee North moved east")
        DesignNotebookObj.NotebookApprovals(1) = Tuple.Create("2026-12-17", "JS", "Tee North")
        Dim FilePath As String = Path.Combine(mFolder, "notebook.aro")
        Assert.That(SaveAs(FilePath).Failure, [Is].Null)
        Assert.That(File.ReadAllText(FilePath), Does.Contain("[DESIGN NOTEBOOK DATA]").And.Contain("Tee North moved east"))

        DesignNotebookObj.NotebookChangelog.Clear()
        Dim Log As DialogLog = OpenFile(FilePath)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(DesignNotebookObj.NotebookChangelog(1), [Is].EqualTo(Tuple.Create("2026-12-16", "Tee North moved east")))
        Assert.That(DesignNotebookObj.NotebookApprovals(1), [Is].EqualTo(Tuple.Create("2026-12-17", "JS", "Tee North")))
    End Sub

    ' A dead end's cost library goes into the model file that File > Save As writes,
    ' and File > Open brings it back.
    <Test>
    Public Sub DeadEndCostLibraryRoundTrip()
        BuildThreeJunctionModel()
        Dim Api As New AFTAPI.AFTAPIService
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.DEAD_END, 14, 500, 300), [Is].EqualTo(""))
        Assert.That(Api.AFTAPIAddPipe(23, 12, 14), [Is].EqualTo(""))
        AutoConnectAll(False)
        JctObj(JctIndexFromTag(14)).JDeadEnd.JctCostDBDesc = "Plant Costs"
        Dim FilePath As String = Path.Combine(mFolder, "dead end.aro")
        Assert.That(SaveAs(FilePath).Failure, [Is].Null)

        RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick())
        Dim Log As DialogLog = OpenFile(FilePath)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(JctObj(JctIndexFromTag(14)).JDeadEnd.JctCostDBDesc, [Is].EqualTo("Plant Costs"))
    End Sub

    ' With an unsaved change to a model made before Workspace Layers, opening a recent
    ' file and answering Yes to saving, Yes to the layers assistant (closed unused) and No to
    ' "still save?" stops the open, so the change is kept.
    <Test>
    Public Sub DecliningTheSaveBeforeAnOpenKeepsTheModel()
        BuildThreeJunctionModel()
        Dim Other As String = Path.Combine(mFolder, "other.aro")
        Dim FilePath As String = Path.Combine(mFolder, "old model.aro")
        Assert.That(SaveAs(Other).Failure, [Is].Null)
        Assert.That(SaveAs(FilePath).Failure, [Is].Null)
        Assert.That(FORMMDI.tb_File_Previous2.Text, Does.Contain("other.aro"))
        JctObj(JctIndexFromTag(12)).Name = "Tee South"
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        Workspace_Layers_Module.IsOldModel = True
        Workspace_Layers_Module.LayersImported = False

        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_File_Previous2.PerformClick(),
                                              Function(F As Form)
                                                  If F.GetType().Name = "WorkspaceLayers_Import_Form" Then
                                                      F.DialogResult = DialogResult.Cancel
                                                      F.Close()
                                                      Return True
                                                  End If
                                                  If F.GetType().Name <> "MessageBoxForm" OrElse Not MessageText(F).Contains("still like to save") Then Return False
                                                  F.DialogResult = DialogResult.No
                                                  F.Close()
                                                  Return True
                                              End Function, DialogResult.Yes)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(ProjectPathName, [Is].EqualTo(FilePath))
        Assert.That(JctObj(JctIndexFromTag(12)).Name, [Is].EqualTo("Tee South"))
    End Sub

    ' A graph saved with the incremental search method (1) comes back from File > Open
    ' with search method 1, not -1.
    <Test>
    Public Sub GraphSearchMethodRoundTrip()
        BuildThreeJunctionModel()
        Dim GS As New Graph_Cls
        GS.Name = "System Curve"
        GS.SearchMethod = 1
        CurrentGraphSets.Add(GS)
        Dim FilePath As String = Path.Combine(mFolder, "search method.aro")
        Assert.That(SaveAs(FilePath).Failure, [Is].Null)

        RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick())
        Assert.That(OpenFile(FilePath).Failure, [Is].Null)
        Assert.That(CurrentGraphSets.Single(Function(G) G.Name = "System Curve").SearchMethod, [Is].EqualTo(1))
    End Sub

    ' Eleven graph folders come back from File > Open in the order of their numbers
    ' (folder 10 last, not before folder 2), and keep those numbers.
    <Test>
    Public Sub GraphFolderOrderRoundTrip()
        BuildThreeJunctionModel()
        For i As Integer = 1 To 10
            Dim Folder As New CGraphGroup("Folder " & i)
            Folder.Index = i
            CurrentGraphGroups.Add(Folder.Name, Folder)
        Next
        Dim FilePath As String = Path.Combine(mFolder, "graph folders.aro")
        Assert.That(SaveAs(FilePath).Failure, [Is].Null)

        RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick())
        Assert.That(OpenFile(FilePath).Failure, [Is].Null)
        Dim Shown = FORMMDI.GraphList.lst_Current.Nodes.Cast(Of TreeNode).Select(Function(N) N.Text).ToArray()
        Assert.That(Shown, [Is].EqualTo({"My Graphs"}.Concat(Enumerable.Range(1, 10).Select(Function(i) "Folder " & i)).ToArray()))
        Assert.That(CurrentGraphGroups("Folder 10").Index, [Is].EqualTo(10))
    End Sub

    ' The last graph of a folder moved down with Move Graph Item Down goes into the next
    ' folder, and File > Save As and File > Open keep it there.
    <Test>
    Public Sub GraphMovedIntoTheNextFolderRoundTrip()
        BuildThreeJunctionModel()
        Dim Folder As New CGraphGroup("Folder 1")
        Folder.Index = 1
        CurrentGraphGroups.Add(Folder.Name, Folder)
        Dim GS As New Graph_Cls
        GS.Name = "Moved Graph"
        CurrentGraphSets.Add(GS)
        With FORMMDI.GraphList
            .GraphStateLoadList()
            .lst_Current.SelectedNode = FindTreeNodeByText(.lst_Current, "Moved Graph")
            .SetCMList()
        End With
        FORMMDI.tb_gr_GraphMoveDown.PerformClick()
        Assert.That(FORMMDI.GraphList.lst_Current.SelectedNode.Parent.Text, [Is].EqualTo("Folder 1"))
        Dim FilePath As String = Path.Combine(mFolder, "moved graph.aro")
        Assert.That(SaveAs(FilePath).Failure, [Is].Null)

        RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick())
        Assert.That(OpenFile(FilePath).Failure, [Is].Null)
        Assert.That(CurrentGraphSets.Single(Function(G) G.Name = "Moved Graph").Group, [Is].EqualTo("Folder 1"))
    End Sub

    ' HeatExchangerLink.vb: a valid thermal link that File > Save As writes is still
    ' valid after File > Open (its "True" was read as a number, which made it invalid).
    <Test>
    Public Sub ValidThermalLinkRoundTrip()
        BuildThreeJunctionModel()
        Dim Manager = SolutionUtilitiesData.HeatExchangerLinkManager
        Manager.RunCrossAppHXLinking = True
        Dim Link = Manager.AddLink()
        Manager(Link).LinkID = Manager.GetLinkIDToUse()
        Manager(Link).FathomJctTag = 12
        Manager(Link).ArrowJctTag = 4
        Manager(Link).isLinkValid = True
        Dim FilePath As String = Path.Combine(mFolder, "thermal link.aro")
        Assert.That(SaveAs(FilePath).Failure, [Is].Null)

        RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick())
        Assert.That(OpenFile(FilePath).Failure, [Is].Null)
        Dim Kept = SolutionUtilitiesData.HeatExchangerLinkManager
        Assert.That(Kept.NumberofLinks, [Is].EqualTo(1))
        Assert.That(Kept(1).isLinkValid, [Is].True)
    End Sub

    ' ModelFileRead_Mod.vb: the new section loader, told the file is encrypted, finds a heading of
    ' an encrypted file and loads the data under it (the plain heading was sought among the
    ' encrypted lines).
    <Test>
    Public Sub EncryptedFileHeadingFoundByTheNewLoader()
        Dim FilePath As String = Path.Combine(mFolder, "encrypted.dat")
        File.WriteAllLines(FilePath, {"[COST SETTINGS]", "Currency = Dollar", "[OTHER]"}.Select(Function(L) Crypt("E", GetKey(1), L)))
        Dim FileNum As Integer = FreeFile()
        Assert.That(NewFileOpen(FileNum, FilePath), [Is].Empty)
        Dim NumLines As Integer, Found As Boolean
        NEWLoadHeadingData(FileNum, "[COST SETTINGS]", NumLines, False, True, Found)
        AFTFiles.Remove(FileNum)
        Assert.That(Found, [Is].True)
        Assert.That(NumLines, [Is].EqualTo(1))
    End Sub

End Class
