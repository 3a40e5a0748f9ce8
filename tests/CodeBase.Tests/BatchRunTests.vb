Imports System.Windows.Forms

''' <summary>
''' File > Batch Run of saved models that are ready to run: the batch window runs each model,
''' saves it with its results and shows the batch status.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class BatchRunTests

    Private ReadOnly Files As New List(Of String)

    ''' <summary>
    ''' An air model J1 to J2 through P1 (4 in), run, saved (File > Save) and closed; its file, its
    ''' output file and its mass flow.
    ''' </summary>
    Private Function SavedModel(ByVal InPsia As String, ByVal OutPsia As String, ByVal Feet As String, ByRef OutFile As String, ByRef MassFlow As Double) As String
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, InPsia)
        AddAssignedPressure(Api, 2, 500, 200, OutPsia)
        AddPipe(Api, 1, 1, 2, Feet)
        RunToCompletion("BatchRun")
        MassFlow = OutputValue(Api.AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"))
        Dim Save = RunWithDialogs(Sub() FORMMDI.tb_File_save.PerformClick())
        Assert.That(Save.Failure, [Is].Null)
        Assert.That(Save.Messages, [Is].Empty)
        Dim ModelPath As String = ProjectPathName
        OutFile = ScenarioMgr.ActiveScenario.TransientOutputFileNameFullPath
        Files.Add(OutFile)
        Files.AddRange(IO.Directory.GetFiles(IO.Path.GetDirectoryName(ModelPath), IO.Path.GetFileNameWithoutExtension(ModelPath) & ".*"))
        NewModelClearingOutput()
        Return ModelPath
    End Function

    <TearDown>
    Public Sub NewModelRemovingFiles()
        NewModelClearingOutput()
        ' A batch leaves Graph Results' data panel loaded with the last batch model's lists (each
        ' ClearModelObjects in batch mode reloads it, through ClearGraphs, from the output being
        ' cleared), and nothing but the start or Tools > Options' OK (FORMGraphData.Init) loads it
        ' again for a later model, whose graph page then lacks its own lists (a transient model's
        ' XTS types). Later fixtures start with the panel as the start leaves it.
        FORMGraphData.Init()
        For Each FilePath In Files.Distinct()
            If IO.File.Exists(FilePath) Then IO.File.Delete(FilePath)
        Next
        Files.Clear()
    End Sub

    ' Two saved models (their output files removed) added to the batch list and started: both run,
    ' the batch status reports no errors, batch mode ends, and each model opens again with its
    ' run's results, its output file written anew.
    <Test>
    Public Sub BatchRunsEachSavedModel()
        Dim OutFiles(1) As String
        Dim Flows(1) As Double
        Dim Models = {SavedModel("100", "90", "1000", OutFiles(0), Flows(0)), SavedModel("150", "100", "300", OutFiles(1), Flows(1))}
        For Each OutFile In OutFiles
            IO.File.Delete(OutFile)
        Next
        Dim Status As New List(Of String)
        ' The batch's runs check the licence inside RunBatch, where no test can step past the check.
        Dim Log = RunWithDialogs(
            Sub() BehindLicenceCheck(Function()
                                         FORMMDI.tb_File_startBatchRun.PerformClick()
                                         Return True
                                     End Function),
            Function(F As Form)
                Dim Batch = TryCast(F, BatchManager_Form)
                If Batch Is Nothing Then Return False
                For Each ModelPath In Models
                    Dim Add = RunWithDialogs(Sub() Batch.BTN_Add.PerformClick(), AnswerFile(ModelPath))
                    Assert.That(Add.Failure, [Is].Null)
                Next
                Dim Run = RunWithDialogs(Sub() Batch.BTN_Start.PerformClick(),
                                         Function(D As Form)
                                             Dim Info = TryCast(D, General_Info_Form)
                                             If Info Is Nothing Then Return False
                                             Status.AddRange(Info.LST_Info.Items.Cast(Of Object).Select(Function(Item) Item.ToString()))
                                             Info.BTN_Close.PerformClick()
                                             Return True
                                         End Function)
                Assert.That(Run.Failure, [Is].Null)
                Assert.That(Run.Messages, [Is].Empty)
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Status.Where(Function(Line) Line.Trim() <> ""),
                    [Is].EqualTo({Models(0), "  - Run Completed Successfully", "  - Scenario had 0 Warnings and 0 Design Alerts",
                                  Models(1), "  - Run Completed Successfully", "  - Scenario had 0 Warnings and 0 Design Alerts",
                                  "All batch runs completed without errors!"}))
        Assert.That(BatchMode, [Is].False)
        For m As Integer = 0 To 1
            Assert.That(IO.File.Exists(OutFiles(m)), OutFiles(m))
            Dim Open = RunWithDialogs(Sub() FORMMDI.tb_File_open.PerformClick(), AnswerFile(Models(m)))
            Assert.That(Open.Failure, [Is].Null)
            Assert.That(Open.Messages, [Is].Empty)
            Dim Flow = OutputValue(New AFTAPI.AFTAPIService().AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"))
            Assert.That(Flow, [Is].EqualTo(Flows(m)).Within(0.5).Percent, Models(m))
        Next
        Assert.That(Flows(0), [Is].EqualTo(2.59).Within(0.5).Percent)
    End Sub

    ' A batch of a model's child scenario marks it for the model's batch; the batch window opened
    ' again, only that one of the two scenarios selected, lists it again (BatchManager_Form Load).
    <Test>
    Public Sub BatchWindowListsTheMarkedScenarioWhileFewerAreSelected()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        RunToCompletion("BatchScenario")
        Files.AddRange(IO.Directory.GetFiles(IO.Path.GetDirectoryName(ProjectPathName), IO.Path.GetFileNameWithoutExtension(ProjectPathName) & ".*"))
        Dim Child As String = ScenarioMgr.Scenario(1).FullPath & ScenarioMgr.ScenarioPathSeparator & "First"
        Assert.That(Api.AFTAPICreateScenario(ScenarioMgr.Scenario(1).FullPath, "First"), Does.Not.StartWith("Error"))
        Dim Listed As New List(Of String)
        For Each Pass In {1, 2}
            Dim Log = RunWithDialogs(
                Sub() BehindLicenceCheck(Function()
                                             FORMMDI.tb_File_startBatchRun.PerformClick()
                                             Return True
                                         End Function),
                Function(F As Form)
                    Dim Batch = TryCast(F, BatchManager_Form)
                    If Batch Is Nothing Then Return False
                    If Pass = 2 Then
                        Listed.AddRange(Batch.LST_Files.RENVEVIAList.Select(Function(Item) Item.Name))
                        Batch.BTN_Cancel.PerformClick()
                        Return True
                    End If
                    Dim Add = RunWithDialogs(Sub() Batch.BTN_Add.PerformClick(),
                                             Function(D As Form)
                                                 Dim Pick = TryCast(D, SelectScenario_Form)
                                                 If Pick Is Nothing Then Return False
                                                 For Row = 1 To Pick.GRD_SelectScenarios.Rows - 1
                                                     If CInt(Pick.GRD_SelectScenarios.RowData(Row)) = ScenarioMgr.GetScenarioIndex(Child) Then
                                                         Pick.GRD_SelectScenarios.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Row, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                                     End If
                                                 Next
                                                 Pick.BTN_Ok.PerformClick()
                                                 Return True
                                             End Function)
                    Assert.That(Add.Failure, [Is].Null)
                    Dim Run = RunWithDialogs(Sub() Batch.BTN_Start.PerformClick(),
                                             Function(D As Form)
                                                 Dim Info = TryCast(D, General_Info_Form)
                                                 If Info Is Nothing Then Return False
                                                 Info.BTN_Close.PerformClick()
                                                 Return True
                                             End Function)
                    Assert.That(Run.Failure, [Is].Null)
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null, "pass " & Pass)
            Assert.That(Log.Messages, [Is].Empty, "pass " & Pass)
        Next
        Assert.That(Listed, [Is].EqualTo({Child}))
        Assert.That(ScenarioMgr.NumberOfSelectedScenarios, [Is].EqualTo(1))
    End Sub

    ' A batch list file whose CONVERT entry comes before a saved model: the model is converted and
    ' saved, and the batch status says so once (SolveMod.BatchRun.vb).
    <Test>
    Public Sub BatchConvertReportsEachModelConvertedOnce()
        Dim OutFile As String = Nothing
        Dim Flow As Double
        Dim ModelPath = SavedModel("100", "90", "1000", OutFile, Flow)
        Dim ListPath = IO.Path.Combine(IO.Path.GetTempPath(), "BatchConvert" & Guid.NewGuid().ToString("N") & ".lst")
        IO.File.WriteAllLines(ListPath, {"CONVERT", ModelPath})
        Files.Add(ListPath)
        Dim Status As New List(Of String)
        Dim Log = RunWithDialogs(
            Sub() BehindLicenceCheck(Function()
                                         FORMMDI.tb_File_startBatchRun.PerformClick()
                                         Return True
                                     End Function),
            Function(F As Form)
                Dim Batch = TryCast(F, BatchManager_Form)
                If Batch Is Nothing Then Return False
                Dim Load = RunWithDialogs(Sub() Batch.BTN_LoadListFile.PerformClick(), AnswerFile(ListPath))
                Assert.That(Load.Failure, [Is].Null)
                Dim Run = RunWithDialogs(Sub() Batch.BTN_Start.PerformClick(),
                                         Function(D As Form)
                                             Dim Info = TryCast(D, General_Info_Form)
                                             If Info Is Nothing Then Return False
                                             Status.AddRange(Info.LST_Info.Items.Cast(Of Object).Select(Function(Item) Item.ToString()))
                                             Info.BTN_Close.PerformClick()
                                             Return True
                                         End Function)
                Assert.That(Run.Failure, [Is].Null)
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Status.Where(Function(Line) Line.Trim() <> ""),
                    [Is].EqualTo({"CONVERT", ModelPath, "  - Model Converted And Saved Successfully",
                                  "All batch runs completed without errors!"}))
    End Sub

    ' A batch's test export (an entry TEST_EXPORT_ACTIVE before its models, SolveMod.BatchRun.vb) gathers
    ' each model's graphs (CompareTools.Tools.GetGraphs); for a model with no graph list items it
    ' ends the graph process as it does after exporting graphs, the main window's controls enabled.
    <Test>
    Public Sub TestExportOfModelWithoutGraphsEndsTheGraphProcess()
        StartBehindLicenceCheck()
        NewModelClearingOutput()
        Dim ExportLog As New List(Of String)
        Dim Graphs = CompareTools.Tools.GetGraphs(New CompareTools.Compare_Export, ExportLog)
        Assert.That(Graphs, [Is].Empty)
        Assert.That(ExportLog, Has.None.StartsWith("ERROR"))
        Assert.That(FORMMDIControls.Enabled, [Is].True)
    End Sub

    ' A batch exporting each scenario to its own sheet (mode 1) names the sheets from the scenario;
    ' three scenarios with the same 30-character name get three different sheet names, the later
    ' ones shortened by three characters and numbered.
    <Test>
    Public Sub BatchSheetsOfThreeScenariosWithOneLongNameAreNamedApart()
        StartBehindLicenceCheck()
        Dim Mgr As New ExcelExportManager
        Mgr.BatchExportMode = 1
        Assert.That(Mgr.SetupBatchRun(), [Is].True)
        Dim Name As String = "Scenario With A Thirty Letters"
        Dim Sheets = {Mgr.AddScenarioToTableOfContents(Name), Mgr.AddScenarioToTableOfContents(Name), Mgr.AddScenarioToTableOfContents(Name)}
        Assert.That(Sheets, [Is].EqualTo({Name, Name.Substring(0, 27) & "(2)", Name.Substring(0, 27) & "(3)"}))
    End Sub

End Class
