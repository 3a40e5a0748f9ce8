Imports System.Windows.Forms

''' <summary>
''' The scenario manager from the menus on a small model built through the API: a
''' child made, switched to and back, each scenario keeping its own values, compared with its
''' parent. Tests begin behind the licence check (ProgramStart).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ScenarioTests

    <TearDown>
    Public Sub NewModel()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ''' <summary>Opens pipe 1's window as a double-click does and sets its length in feet.</summary>
    Private Shared Sub EditPipeLength(ByVal Length As String)
        Dim Log = RunWithDialogs(Sub() FORMWorkspace.LIN_Pipe_DblClick(1, 0, 1), Function(F) PipeEditTests.SetLengthAndOK(F, Length, "feet"))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
    End Sub

    ''' <summary>View > Scenario Manager; Act runs on its window.</summary>
    Private Shared Sub InScenarioManager(ByVal Act As Action(Of ScenarioMgr_Form), ByVal JobName As String)
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_View_ScenarioManager.PerformClick(),
            Function(F)
                If TypeOf F Is General_Textbox_Form Then
                    CType(F, General_Textbox_Form).TXT_Name.Text = "Child"
                    CType(F, General_Textbox_Form).BTN_OK.PerformClick()
                    Return True
                End If
                If Not TypeOf F Is ScenarioMgr_Form Then Return False
                Act(CType(F, ScenarioMgr_Form))
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null, JobName)
        Assert.That(Log.Messages, [Is].Empty, JobName)
    End Sub

    Private Shared ReadOnly Property PipeLength As Single
        Get
            Return PipeObj(PipeIndexFromTag(1)).LengthTotal
        End Get
    End Property

    ' The scenario manager makes a child of the base scenario, switches to it
    ' and back (and View > Last Scenario), each keeping its own pipe length; Tools > Compare
    ' Scenarios > Current vs. Parent shows both lengths.
    <Test>
    Public Sub ScenarioSwitchKeepsEachScenariosValues()
        PipeEditTests.BuildOnePipeModel()
        EditPipeLength("100")
        InScenarioManager(Sub(M)
                              M.TVW_Scenarios.SelectedNode = M.TVW_Scenarios.Nodes(0)
                              AnswerNested(Sub() M.BTN_NewScenario.PerformClick())
                              M.TVW_Scenarios.SelectedNode = M.TVW_Scenarios.Nodes(0).Nodes(0)
                              M.BTN_SwitchToScenario.PerformClick()
                          End Sub, "child made and switched to")
        Assert.That(ScenarioMgr.CurrentPathName, [Does].EndWith("Child"))
        Assert.That(PipeLength, [Is].EqualTo(100).Within(0.001))
        EditPipeLength("250")
        InScenarioManager(Sub(M)
                              M.TVW_Scenarios.SelectedNode = M.TVW_Scenarios.Nodes(0)
                              M.BTN_SwitchToScenario.PerformClick()
                          End Sub, "switched back")
        Assert.That(PipeLength, [Is].EqualTo(100).Within(0.001))
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_View_LastScenario.PerformClick())
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty, "last scenario")
        Assert.That(ScenarioMgr.CurrentPathName, [Does].EndWith("Child"))
        Assert.That(PipeLength, [Is].EqualTo(250).Within(0.001))

        Dim Grid As New List(Of String)
        Log = RunWithDialogs(Sub() FORMMDI.tb_Tools_MeVsParent.PerformClick(),
            Function(F)
                Dim C = TryCast(F, ScenarioCompare_Form)
                If C Is Nothing Then Return False
                ' Current vs. Parent compares as the window loads; its grid is read once shown.
                Dim Read As Action = Sub()
                                         With C.AncestralDataView.GRD_AncestralData
                                             For r = 0 To .Rows - 1
                                                 Grid.Add(String.Join("|", Enumerable.Range(0, .Cols).Select(Function(k) .TextMatrix(r, k))))
                                             Next
                                         End With
                                         C.Close()
                                     End Sub
                If C.AncestralDataView.Visible Then Read() Else AddHandler C.Shown, Sub() C.BeginInvoke(Read)
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty, "compare")
        Assert.That(Grid, Has.Some.EndsWith("|Base Scenario|Child"))
        Assert.That(Grid, Has.Some.EndsWith("|Length|100 feet|250 feet"), String.Join(vbLf, Grid))
    End Sub

    ' A rename through the API that the scenario manager refuses (an empty name) is reported as an
    ' error, and the scenario keeps its name.
    <Test>
    Public Sub RefusedApiRenameIsReported()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        Dim BasePath As String = ScenarioMgr.Scenario(1).FullPath
        Assert.That(Api.AFTAPIRenameScenario(BasePath, ""), Does.StartWith("Error"))
        Assert.That(ScenarioMgr.Scenario(1).FullPath, [Is].EqualTo(BasePath))
    End Sub

    ' Deleting all the children of the workspace scenario in the scenario manager keeps that
    ' scenario loaded: only its children are gone.
    <Test>
    Public Sub DeletingTheChildrenOfTheWorkspaceScenarioKeepsItLoaded()
        PipeEditTests.BuildOnePipeModel()
        InScenarioManager(Sub(M)
                              M.TVW_Scenarios.SelectedNode = M.TVW_Scenarios.Nodes(0)
                              AnswerNested(Sub() M.BTN_NewScenario.PerformClick())
                              M.TVW_Scenarios.SelectedNode = M.TVW_Scenarios.Nodes(0).Nodes(0)
                              AnswerNested(Sub() M.BTN_NewScenario.PerformClick())
                              M.TVW_Scenarios.SelectedNode = M.TVW_Scenarios.Nodes(0).Nodes(0)
                              M.BTN_SwitchToScenario.PerformClick()
                          End Sub, "child and grandchild made, child loaded")
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_View_ScenarioManager.PerformClick(),
            Function(F)
                Dim M = TryCast(F, ScenarioMgr_Form)
                If M Is Nothing Then Return False
                M.TVW_Scenarios.SelectedNode = M.TVW_Scenarios.Nodes(0).Nodes(0)
                AnswerNested(Sub() GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(M.cmOtherActions, {New ToolStripItemClickedEventArgs(M.mDeleteAllChildren)}))
                M.BTN_Close.PerformClick()
                Return True
            End Function, DialogResult.Yes)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(ScenarioMgr.NumScenarios, [Is].EqualTo(2))
        Assert.That(ScenarioMgr.CurrentPathName, [Does].EndWith("Child"))
    End Sub

    ' A double-click on empty space in the main window's scenario tree, whose first click left no
    ' node selected, loads nothing and fails in nothing.
    <Test>
    Public Sub DoubleClickOnEmptyScenarioTreeLoadsNothing()
        StartBehindLicenceCheck()
        Dim Tree As TreeView = FORMMDI.ScenarioMgrControl1.TVW_Scenarios
        Tree.SelectedNode = Nothing
        Dim Log = RunWithDialogs(Sub() GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Tree, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)}))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(ScenarioMgr.CurrentPathName, [Is].EqualTo(ScenarioMgr.Scenario(1).FullPath))
    End Sub

    ' Renaming a scenario in the scenario manager (its menu's Rename) to the name it has is refused and changes
    ' nothing: the saved model stays saved, its output kept.
    <Test>
    Public Sub RefusedRenameInScenarioManagerKeepsTheModelSaved()
        PipeEditTests.BuildOnePipeModel()
        InScenarioManager(Sub(M)
                              M.TVW_Scenarios.SelectedNode = M.TVW_Scenarios.Nodes(0)
                              AnswerNested(Sub() M.BTN_NewScenario.PerformClick())
                              M.BTN_Close.PerformClick()
                          End Sub, "child made")
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        InScenarioManager(Sub(M)
                              M.TVW_Scenarios.SelectedNode = M.TVW_Scenarios.Nodes(0).Nodes(0)
                              AnswerNested(Sub() GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(M.cmOtherActions, {New ToolStripItemClickedEventArgs(M.mRename)}))
                              M.BTN_Close.PerformClick()
                          End Sub, "child renamed to its own name")
        Assert.That(ScenarioMgr.Scenario(ScenarioMgr.GetScenarioIndex(ScenarioMgr.Scenario(1).FullPath & ScenarioMgr.ScenarioPathSeparator & "Child")).Name, [Is].EqualTo("Child"))
        Assert.That(ModelSavedFlag, [Is].EqualTo(ModelSaveFlagEnum.modelIsSaved))
    End Sub

    ' General_Table_Form: the compared tables' view (View Details) shows a table one
    ' point longer than its grid's data rows whole, the grid grown to take the last point.
    <Test>
    Public Sub ComparedTableOnePointLongerThanTheGridIsShownWhole()
        StartBehindLicenceCheck()
        Dim Points As Integer = If(ParameterData.MaxDataPointsInTablesThisModel > 0, ParameterData.MaxDataPointsInTablesThisModel, 50) + 1
        Dim Table As New RawDataSet
        Table.HeaderColumnNames.AddRange({"Point", "Flow", "Head"})
        For i = 1 To Points
            Table.AddXYData(CSng(i), CSng(2 * i))
        Next
        Assert.That(Table.NumDataPoints, [Is].EqualTo(Points))
        Using View As New General_Table_Form
            View.ShowMultiTable(New List(Of RawDataSet) From {Table}, New List(Of String) From {"Base"}, New List(Of String()) From {New String() {}}, 0)
            Assert.That({View.GRD_Data.TextMatrix(Points + 1, 1), View.GRD_Data.TextMatrix(Points + 1, 2)}, [Is].EqualTo({CStr(CSng(Points)), CStr(CSng(2 * Points))}))
        End Using
    End Sub

    ' Scenario.ReadFluidsDBAndOutput.vb: the hex summary order of a version-3 file of this
    ' program holding the one code 9 is read as 19, as a 9 in a longer list is (Substring(0, 2)
    ' raised on it and it stayed 9).
    <Test>
    Public Sub OldHexSummaryOrderOfTheOneCodeNineIsRenumbered()
        StartBehindLicenceCheck()
        Dim OldFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".aro")
        IO.File.WriteAllLines(OldFile, {"[OUTPUT -- SCENARIO #2 -- Old]", "Hex Summary Order= 9", "[END]"})
        Dim Read As New Scenario With {.Name = "Old"}
        Dim Num As Integer = 2, App As appNumbers = CType(GetAppNumber(), appNumbers), Ver As Single = 3, ErrLocation As String = ""
        Dim FileNum As Integer = FreeFile()
        Assert.That(NewFileOpen(FileNum, OldFile), [Is].Empty)
        Try
            Read.ReadScenarioOutput(FileNum, Num, App, Ver, ErrLocation)
        Finally
            AFTFiles.Remove(FileNum)
        End Try
        Using Written As New IO.StreamWriter(OldFile)
            Read.WriteScenarioOutput(Written, Num)
        End Using
        Assert.That(IO.File.ReadAllLines(OldFile), Does.Contain("HEX SUMMARY ORDER= 19"))
    End Sub

End Class
