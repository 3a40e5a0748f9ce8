Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports ClosedXML.Excel

''' <summary>
''' Exchange jobs: EPANET import/export, GIS shapefile import, Excel change import
''' and the Excel export manager, run through the program's own routines behind the
''' licence check. Test files are written by the tests in a temporary folder.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ImportExportTests

    Private mFolder As String
    Private mStartFolder As String

    <OneTimeSetUp>
    Public Sub MakeFolder()
        mStartFolder = Environment.CurrentDirectory
        mFolder = Path.Combine(Path.GetTempPath(), "exchange-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(mFolder)
        ' The file windows open in the current folder, and Mono's file window ends the program (a GDI+ error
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

#Region "Jobs"

    ' The GIS import reads a polyline shapefile and places one pipe per line on the
    ' workspace (the steps of GISMainForm's Add File and Import buttons).
    <Test>
    Public Sub GisShapefileImportPlacesItsPipes()
        StartProgram()
        Dim PipesBefore As Integer = MaxPipeIndex
        Dim Wrapper As EGISWrapper = ImportTwoLineShapefile("lines")
        Assert.That(Wrapper.ShapeFileObjectType, [Is].EqualTo(ComponentData.objtypesEnum.objtypePipe))
        Assert.That(Wrapper.GetShapes.Count, [Is].EqualTo(2))
        Assert.That(MaxPipeIndex, [Is].EqualTo(PipesBefore + 2))
        ' Each pipe keeps its line's points in its notes and takes the scaled line length.
        Dim Second As Pipe_Cls = PipeObj(MaxPipeIndex)
        Assert.That(Second.Notes, Does.Contain("X: 100").And.Contain("Y: 250"))
        Assert.That(Second.LengthTotal, [Is].EqualTo(Math.Sqrt(100 ^ 2 + 150 ^ 2)).Within(0.01))
    End Sub

    ' Import Excel Change Data reads the "AFT Transfer" sheet of a workbook picked in the
    ' open dialog and applies a confirmed change to a pipe.
    <Test>
    Public Sub ExcelChangeImportAppliesAPipeChange()
        StartProgram()
        ImportTwoLineShapefile("forchange")
        Dim Target As Pipe_Cls = PipeObj(MaxPipeIndex)
        Dim Book As String = Path.Combine(mFolder, "changes.xlsx")
        Using Wb As New XLWorkbook()
            Dim Ws = Wb.Worksheets.Add("AFT Transfer")
            Ws.Cell(1, 2).Value = "Confirm"
            Ws.Cell(2, 2).Value = "Y"
            Ws.Cell(2, 3).Value = "Pipe"
            Ws.Cell(2, 4).Value = "P" & Target.Number
            Ws.Cell(2, 5).Value = "Length"
            Ws.Cell(2, 6).Value = "Set equal to value"
            Ws.Cell(2, 7).Value = 123.5
            Wb.SaveAs(Book)
        End Using

        AnswerOpenDialog(FORMMDI.CMDialogOpen, Book)
        Dim Log As List(Of String) = CloseNextInfoForm()
        ReadExcelObjChanges()

        Assert.That(Target.LengthTotal, [Is].EqualTo(123.5F).Within(0.001), String.Join(vbLf, Log))
        Assert.That(Log, Has.Some.Contains("Length"))
    End Sub

    ' A shapefile of a type the import does not handle (polygons) is refused with the
    ' reason, and nothing of it is read.
    <Test>
    Public Sub GisImportRefusesPolygonShapefile()
        Dim Shp As String = Path.Combine(mFolder, "areas.shp")
        WritePolylineShapefile(Shp, {New Double() {0, 0, 0, 100}}, {"Area"}, 5)
        Dim Wrapper As New EGISWrapper(Shp)
        Dim Failure As String = "", Caution As String = ""
        Assert.That(Wrapper.ProcessShapeFile(Failure, Caution), [Is].False)
        Assert.That(Failure, Does.Contain("unsupported shape type").And.Contain("Polygon"))
        Assert.That(Wrapper.GetShapes, [Is].Empty)
    End Sub

    ' Error path: a confirmed row naming a pipe the model does not have is listed as an error in
    ' the change log, and the model's pipes keep their data.
    <Test>
    Public Sub ExcelChangeImportReportsMissingPipe()
        StartProgram()
        ImportTwoLineShapefile("formissing")
        Dim Target As Pipe_Cls = PipeObj(MaxPipeIndex)
        Dim LengthBefore As Single = Target.LengthTotal
        Dim Book As String = Path.Combine(mFolder, "missing.xlsx")
        Using Wb As New XLWorkbook()
            Dim Ws = Wb.Worksheets.Add("AFT Transfer")
            Ws.Cell(2, 2).Value = "Y"
            Ws.Cell(2, 3).Value = "Pipe"
            Ws.Cell(2, 4).Value = "P9999"
            Ws.Cell(2, 5).Value = "Length"
            Ws.Cell(2, 6).Value = "Set equal to value"
            Ws.Cell(2, 7).Value = 5
            Wb.SaveAs(Book)
        End Using

        AnswerOpenDialog(FORMMDI.CMDialogOpen, Book)
        Dim Log As List(Of String) = CloseNextInfoForm()
        ReadExcelObjChanges()

        Assert.That(Log, Has.Some.Contains("Row = 2").And.Some.Contains("9999"), String.Join(vbLf, Log))
        Assert.That(Log, Has.Some.Contains("NONE"))
        Assert.That(Target.LengthTotal, [Is].EqualTo(LengthBefore))
    End Sub

    ' File > Import EPANET (MNU_File_ImportEPA) reads a network input file into an empty
    ' model (its reservoir and junction become junctions joined by its pipe), and File > Export
    ' EPANET (MNU_File_ExportEPA) writes the model back out with the same pipe.
    <Test>
    Public Sub EpanetImportAndExportRoundTrip()
        StartProgram()
        NewModel()
        Dim Inp As String = Path.Combine(mFolder, "tiny.inp")
        File.WriteAllLines(Inp, {"[TITLE]", "tiny", "", "[JUNCTIONS]", ";ID  Elev  Demand  Pattern", " 2  10  5  ;", "",
            "[RESERVOIRS]", ";ID  Head  Pattern", " 1  100  ;", "",
            "[PIPES]", ";ID  Node1  Node2  Length  Diameter  Roughness  MinorLoss  Status", " 1  1  2  1000  12  100  0  Open  ;", "",
            "[COORDINATES]", ";Node  X-Coord  Y-Coord", " 1  0  100", " 2  100  100", "",
            "[OPTIONS]", " Units  GPM", " Headloss  H-W", "", "[END]"})

        RunTransferEpa("MNU_File_ImportEPA", Inp, Function(F) F.Btn_Import)
        Assert.That(MaxPipeIndex, [Is].EqualTo(1))
        Assert.That(MaxJctIndex, [Is].EqualTo(2))
        Assert.That(PipeObj(1).LengthTotal, [Is].EqualTo(1000).Within(0.01))

        Dim Out As String = Path.Combine(mFolder, "back.inp")
        Dim Messages As List(Of String) = RunTransferEpa("MNU_File_ExportEPA", Out, Function(F) F.BTN_Export)
        Assert.That(Messages, Has.Some.Contains("The export was successful."))
        Dim Lines As String() = File.ReadAllLines(Out)
        Dim PipeRows = Lines.SkipWhile(Function(L) L.Trim() <> "[PIPES]").Skip(1).TakeWhile(Function(L) Not L.Trim().StartsWith("[")) _
            .Where(Function(L) L.Trim().Length > 0 AndAlso Not L.Trim().StartsWith(";")).ToList()
        Assert.That(PipeRows.Count, [Is].EqualTo(1), String.Join(vbLf, Lines))
        Assert.That(Double.Parse(PipeRows(0).Split({" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)(3), Globalization.CultureInfo.InvariantCulture),
                    [Is].EqualTo(1000).Within(0.01), PipeRows(0))
    End Sub

    ' A junction line with no trailing comment keeps its default name; its demand (the last
    ' field) does not become the name.
    <Test>
    Public Sub EpanetImportDoesNotNameAJunctionFromItsDemand()
        StartProgram()
        NewModel()
        Dim Inp As String = Path.Combine(mFolder, "demand.inp")
        File.WriteAllLines(Inp, {"[JUNCTIONS]", ";ID  Elev  Demand", " 2  10  150", "",
            "[RESERVOIRS]", ";ID  Head  Pattern", " 1  100  ;", "",
            "[PIPES]", ";ID  Node1  Node2  Length  Diameter  Roughness  MinorLoss  Status", " 1  1  2  1000  12  100  0  Open  ;", "",
            "[COORDINATES]", ";Node  X-Coord  Y-Coord", " 1  0  100", " 2  100  100", "",
            "[OPTIONS]", " Units  GPM", " Headloss  H-W", "", "[END]"})

        RunTransferEpa("MNU_File_ImportEPA", Inp, Function(F) F.Btn_Import)
        Assert.That(MaxJctIndex, [Is].EqualTo(2))
        Dim Names As String() = Enumerable.Range(1, MaxJctIndex).Select(Function(J) JctObj(J).Name).ToArray()
        Assert.That(Names, Has.None.EqualTo("50"), String.Join(", ", Names))
    End Sub

    ' In a million-litres-per-day network an assigned flow comes in as litres per hour
    ' (2.4 MLD is 100,000 liter/hr), not as a million times its value in another unit.
    <Test>
    Public Sub EpanetImportGivesAnMldFlowItsUnits()
        ImportEpa("mld.inp", "[JUNCTIONS]", ";ID  Elev  Demand  Pattern", " 2  10  2.4  ;", "",
            "[RESERVOIRS]", ";ID  Head  Pattern", " 1  100  ;", "",
            "[PIPES]", ";ID  Node1  Node2  Length  Diameter  Roughness  MinorLoss  Status", " 1  2  1  1000  300  100  0  Open  ;", "",
            "[COORDINATES]", ";Node  X-Coord  Y-Coord", " 1  100  100", " 2  0  100", "",
            "[OPTIONS]", " Units  MLD", " Headloss  H-W", "", "[END]")
        Dim Flow As JunctionCommon = OnlyJunction(JunctionTypeEnum.FLOW_KNOWN)
        Assert.That(Flow.JFlowKnown.FlowUnits, [Is].EqualTo("liter/hr"))
        Assert.That(Flow.JFlowKnown.Flow, [Is].EqualTo(100000).Within(1))
    End Sub

    ' A D-W roughness is read in millifeet, the unit the export writes it in.
    <Test>
    Public Sub EpanetImportReadsAbsoluteRoughnessInMillifeet()
        ImportEpa("dw.inp", "[JUNCTIONS]", ";ID  Elev  Demand  Pattern", " 2  10  5  ;", "",
            "[RESERVOIRS]", ";ID  Head  Pattern", " 1  100  ;", "",
            "[PIPES]", ";ID  Node1  Node2  Length  Diameter  Roughness  MinorLoss  Status", " 1  1  2  1000  12  0.15  0  Open  ;", "",
            "[COORDINATES]", ";Node  X-Coord  Y-Coord", " 1  0  100", " 2  100  100", "",
            "[OPTIONS]", " Units  GPM", " Headloss  D-W", "", "[END]")
        Assert.That(PipeObj(1).Roughness * Convert_To_Feet(PipeObj(1).RoughnessUnits), [Is].EqualTo(0.00015).Within(0.000001))
    End Sub

    ' A pump with a head curve keeps a flow unit for its flow and takes the head unit.
    <Test>
    Public Sub EpanetImportGivesAPumpCurveFlowAndHeadUnits()
        ImportEpa("pump.inp", "[JUNCTIONS]", ";ID  Elev  Demand  Pattern", " 2  10  0  ;", " 3  10  5  ;", "",
            "[RESERVOIRS]", ";ID  Head  Pattern", " 1  100  ;", "",
            "[PIPES]", ";ID  Node1  Node2  Length  Diameter  Roughness  MinorLoss  Status", " 1  1  2  1000  12  100  0  Open  ;", "",
            "[PUMPS]", ";ID  Node1  Node2  Parameters", " 9  2  3  HEAD C1  ;", "",
            "[CURVES]", ";ID  X-Value  Y-Value", " C1  100  50", "",
            "[COORDINATES]", ";Node  X-Coord  Y-Coord", " 1  0  100", " 2  100  100", " 3  200  100", "",
            "[OPTIONS]", " Units  GPM", " Headloss  H-W", "", "[END]")
        Dim Pump As JunctionCommon = OnlyJunction(JunctionTypeEnum.PUMP)
        Assert.That(Pump.JPump.FlowUnits, [Is].EqualTo("gal/min"))
        Assert.That(Pump.JPump.PressureUnits, [Is].EqualTo("feet"))
    End Sub

    ' File > Export EPANET writes an assigned-flow junction as a junction with that flow as its
    ' demand, not as a reservoir whose head is the flow.
    <Test>
    Public Sub EpanetExportWritesAssignedFlowAsAJunction()
        StartProgram()
        NewModel()
        ' Junction 2 only feeds its one pipe and has a demand, so it comes in as an assigned flow.
        Dim Inp As String = Path.Combine(mFolder, "inflow.inp")
        File.WriteAllLines(Inp, {"[JUNCTIONS]", ";ID  Elev  Demand  Pattern", " 2  10  5  ;", "",
            "[RESERVOIRS]", ";ID  Head  Pattern", " 1  100  ;", "",
            "[PIPES]", ";ID  Node1  Node2  Length  Diameter  Roughness  MinorLoss  Status", " 1  2  1  1000  12  100  0  Open  ;", "",
            "[COORDINATES]", ";Node  X-Coord  Y-Coord", " 1  100  100", " 2  0  100", "",
            "[OPTIONS]", " Units  GPM", " Headloss  H-W", "", "[END]"})
        RunTransferEpa("MNU_File_ImportEPA", Inp, Function(F) F.Btn_Import)
        Assert.That(Enumerable.Range(1, MaxJctIndex).Count(Function(J) JctObj(J).JctType = JunctionTypeEnum.FLOW_KNOWN), [Is].EqualTo(1))

        Dim Out As String = Path.Combine(mFolder, "flow.inp")
        Dim Messages As List(Of String) = RunTransferEpa("MNU_File_ExportEPA", Out, Function(F) F.BTN_Export)
        Assert.That(Messages, Has.Some.Contains("The export was successful."))
        Dim Lines As String() = File.ReadAllLines(Out)
        Dim Ids = Function(Section As String) Lines.SkipWhile(Function(L) L.Trim() <> Section).Skip(1).TakeWhile(Function(L) Not L.Trim().StartsWith("[")) _
            .Where(Function(L) L.Trim().Length > 0 AndAlso Not L.Trim().StartsWith(";")) _
            .Select(Function(L) L.Split({" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)(0)).ToList()
        Assert.That(Ids("[RESERVOIRS]"), Has.No.Member("2"), String.Join(vbLf, Lines))
        Assert.That(Ids("[JUNCTIONS]"), Has.Member("2"), String.Join(vbLf, Lines))
    End Sub

    ' File > Export EPANET writes an absolute (D-W) roughness in millifeet, as the format reads
    ' it: 0.00015 ft is written as 0.15.
    <Test>
    Public Sub EpanetExportWritesAbsoluteRoughnessInMillifeet()
        Dim Row As String() = ExportOnePipe("1000", Sub()
                                                         PipeObj(1).RoughnessType = 0
                                                         PipeObj(1).RoughnessUnits = "feet"
                                                         PipeObj(1).Roughness = 0.00015F
                                                     End Sub)
        Assert.That(Double.Parse(Row(5), Globalization.CultureInfo.InvariantCulture), [Is].EqualTo(0.15).Within(0.000001), String.Join(" ", Row))
    End Sub

    ' Under a culture whose decimal mark is a comma, File > Export EPANET still writes numbers
    ' with a point: a pipe of 1000.5 ft is written as 1000.5.
    <Test>
    Public Sub EpanetExportWritesDecimalPointsUnderACommaCulture()
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' As in a program started under that culture, whose DecimalSymbol is read at start.
            Dim Row As String() = ExportOnePipe("1000.5", Sub()
                                                               Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                                                               DecimalSymbol = GetDecimalSymbol()
                                                           End Sub)
            Assert.That(Row(3), [Is].EqualTo("1000.5"), String.Join(" ", Row))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            DecimalSymbol = GetDecimalSymbol()
        End Try
    End Sub

    ' Pipe layout import of a network input file (EPANetFile): a valve whose ID is 100000 or
    ' more is read like any other valve: it is in the valve list and among the junctions as a valve.
    <Test>
    Public Sub EpanetFileReadKeepsAValveWithALargeId()
        StartProgram()
        Dim Inp As String = Path.Combine(mFolder, "bigvalve.inp")
        File.WriteAllLines(Inp, {"[JUNCTIONS]", ";ID  Elev  Demand", " 2  10  0  ;", " 3  10  0  ;", "",
            "[RESERVOIRS]", ";ID  Head  Pattern", " 1  100  ;", "",
            "[PIPES]", ";ID  Node1  Node2  Length  Diameter  Roughness  MinorLoss  Status", " 1  1  2  1000  12  100  0  Open  ;", "",
            "[VALVES]", ";ID  Node1  Node2  Diameter  Type  Setting  MinorLoss", " 100001  2  3  12  TCV  5  0  ;", "",
            "[COORDINATES]", ";Node  X-Coord  Y-Coord", " 1  0  100", " 2  100  100", " 3  200  100", "",
            "[OPTIONS]", " Units  GPM", " Headloss  H-W", "", "[END]"})

        Dim Epa As New EPANetFile(Inp)
        Assert.That(Epa.EPAInfo.GetValves.Length - 1, [Is].EqualTo(1))
        Assert.That(Epa.EPAInfo.GetCommonJcts.Skip(1).Count(Function(C) C.Type = EPANetFile.EPA_JunctionTypes.Valve), [Is].EqualTo(1))
    End Sub

    ' Error path: "Export Now" (tb_File_ExportExcelNow) on a model without results reports
    ' that the scenario's output file is missing and leaves the chosen workbook as it was. (The
    ' export of solved values is not tested: a run needs the native REFPROP.DLL, absent here.)
    <Test>
    Public Sub ExcelExportNowWithoutResultsReportsMissingOutput()
        StartProgram()
        NewModel()
        Dim Book As String = Path.Combine(mFolder, "export.xlsx")
        Using Wb As New XLWorkbook()
            Wb.Worksheets.Add("Results").Cell("A1").Value = "kept"
            Wb.SaveAs(Book)
        End Using
        ExcelExportMgr.ClearAllExportItems()
        ExcelExportMgr.FileLocationType = 1 ' existing workbook
        ExcelExportMgr.WorkBookPathName = Book
        ExcelExportMgr.AddExportItem(New ExcelExportItem With {
            .ExportItemID = ExcelExportMgr.GetNextExportItemIDToUse(), .ApplyToExport = True,
            .ExportType = exportTypesEnum.exportTransposedTable, .SourceObjectType = ComponentData.objtypesEnum.objtypePipe,
            .ObjectTag = 1, .ParameterID = PipeOutputParameters.OUT_PIPE_MDOT, .Units = "lbm/sec",
            .SheetName = "Results", .StartCell = "B2", .EndCell = "B2"})

        Dim Report As List(Of String) = CloseNextInfoForm()
        ExcelExportMgr.ExecuteExcelExport(FORMMDI, True, True)

        Assert.That(Report, Has.Some.Contains(".out file").And.Some.Contains("does not exist"), String.Join(vbLf, Report))
        Using Wb As New XLWorkbook(Book)
            Assert.That(Wb.Worksheet("Results").Cell("A1").GetString(), [Is].EqualTo("kept"))
            Assert.That(Wb.Worksheet("Results").Cell("B2").IsEmpty(), [Is].True)
        End Using
    End Sub

    ' Tools > Excel Export Manager, a cell of an output grid of the given object type added as a
    ' single value (AddFromGrid's SetParamAndUnitsFromOutput for that grid's object type); returns
    ' the error it raised, if any.
    Private Shared Function ExportRowFromGridError(ByVal ObjType As ComponentData.objtypesEnum) As Exception
        StartProgram()
        NewModel()
        Dim Failure As Exception = Nothing
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_tools_ExcelExportManager.PerformClick(),
            Function(F As Form)
                Dim M = TryCast(F, ExcelExportManager_Form)
                If M Is Nothing Then Return False
                Try
                    M.GRD_ExportObjs.Rows = M.GRD_ExportObjs.Rows + 1
                    Dim Grid As New RENVEVIAGrid With {.MouseDownCol = 1, .MouseDownRow = 1}
                    GetType(ExcelExportManager_Form).GetMethod("SetParamAndUnitsFromOutput", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(M, {Grid, ObjType})
                Catch Ex As TargetInvocationException
                    Failure = Ex.InnerException
                End Try
                M.Close()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Return Failure
    End Function

    ' The transient max/min grid (above): the new row is filled without an error (a null
    ' reference, the grid's column layout never being taken).
    <Test>
    Public Sub ExcelExportRowFromTransientMaxMinGridIsFilled()
        Assert.That(ExportRowFromGridError(ComponentData.objtypesEnum.objtypePipeTransientMaxMin), [Is].Null)
    End Sub

    ' The junction transient grid (above): the new row is filled without an error (a null
    ' reference, as for the max/min grid).
    <Test>
    Public Sub ExcelExportRowFromJunctionTransientGridIsFilled()
        Assert.That(ExportRowFromGridError(ComponentData.objtypesEnum.objtypeJctTransient), [Is].Null)
    End Sub

    ' Graph list, a folder's multi-scenario pump/system window, Excel export (its Export): the
    ' first checked series has a bad cell reference and fails; the second names sheet "Second",
    ' not yet in the new workbook. Its points go to a new sheet "Second" (they went to Sheet1, the
    ' sheet the failed series had left, which was also kept as "Second").
    <Test>
    Public Sub MultiScenarioExcelExportAfterFailedSeriesMakesItsSheet()
        StartProgram()
        Dim Book As String = Path.Combine(mFolder, "multi scenario.xlsx")
        Dim Sep As String = Convert.ToChar(&H13)
        Dim G As New Graph_Cls
        G.ScenarioData.ScenarioFullPath = "Base"
        G.ScenarioData.Series.Add(New CGraphDataSeries(String.Join(Sep, {"Bad", "1", "", "0|1|2|False", "True", "Sheet1", "not a cell"})))
        G.ScenarioData.Series.Add(New CGraphDataSeries(String.Join(Sep, {"Good", "4", "", "0|1|2|False" & Convert.ToChar(&H12) & "1|3|4|False", "True", "Second", "B2"})))
        Dim Exported As Boolean
        Dim Log = RunWithDialogs(Sub()
                                     Using W As New GraphMultiScenarioPumpVsSys_Form
                                         W.SeriesList.Add(G)
                                         W.Show()
                                         W.txtWorkbook.Text = Book
                                         W.chkHeaders.Checked = False
                                         Exported = W.Export()
                                         W.Close()
                                     End Using
                                 End Sub)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Exported, [Is].True)
        Using Wb As New XLWorkbook(Book)
            Assert.That(Wb.Worksheets.Select(Function(S) S.Name).ToArray(), Has.Member("Second"))
            Assert.That(Wb.Worksheet("Second").Cell("C3").GetDouble(), [Is].EqualTo(4))
            Assert.That(Wb.Worksheet("Sheet1").Cell("B2").IsEmpty(), [Is].True)
        End Using
    End Sub

    ' The cost library window (Database > Create Cost Library, MNU_DatabaseCostDatabaseCreate)
    ' exports a pipe cost template: New library on an engineering library (a small one of the
    ' test's, picked with the selector's Browse button), a material picked in its tree, Export
    ' (BTN_MaterialExport), the column window's Export button and the save dialog. The written
    ' .xlsx opens and holds the headers and the material's size/type rows.
    <Test>
    Public Sub CostTemplateExportWritesWorkbookWithMaterialRows()
        StartProgram()
        Dim Book As String = Path.Combine(mFolder, "costs.xlsx")
        Dim Library As String = Path.Combine(mFolder, "englib.dat")
        File.WriteAllLines(Library, {"TEST ENGINEERING LIBRARY", "[Pipe Material List]", "Number = 2",
            "1,Test Steel,2 inch,STD,2.067,inches", "1,Test Steel,2 inch,XS,1.939,inches"})
        Dim Material As String = Nothing, FirstSize As String = Nothing, FirstType As String = Nothing
        Dim Stage As Integer = 0
        ' Browse is clicked once: a tick can come while the picked file's dialog is still closing.
        Dim Browsed As Boolean = False
        Dim Messages As New List(Of String)
        Dim Failure As Exception = Nothing
        Dim GiveUp As Date = Now.AddMinutes(1)
        ' Mono does not tick a timer again while its handler runs, so each button that opens a
        ' modal window gets a new ticker for the time it is open.
        Dim Tick As EventHandler = Nothing
        Dim Click As Action(Of Button) =
            Sub(B)
                Dim Inner As New Timer With {.Interval = 200}
                AddHandler Inner.Tick, Tick
                Inner.Start()
                Try
                    B.PerformClick()
                Finally
                    Inner.Stop()
                    Inner.Dispose()
                End Try
            End Sub
        Tick =
            Sub(Sender, E)
                Try
                    ' A job still open after a minute fails with its stage and windows, so it never hangs.
                    If Now > GiveUp Then Throw New TimeoutException("stage " & Stage & ": " & String.Join(", ", Application.OpenForms.Cast(Of Form).Where(Function(F) F.Visible).Select(Function(F) F.GetType().Name & " " & F.Text)))
                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If Not F.Visible Then Continue For
                        If TypeOf F Is DBCreate_Cost_Form AndAlso Stage = 0 Then
                            Stage = 1
                            Dim CostForm As DBCreate_Cost_Form = CType(F, DBCreate_Cost_Form)
                            Click(CostForm.BTN_New)
                            Assert.That(CostForm.TVW_Materials.Nodes.Count, [Is].GreaterThan(0), "no materials in the new library")
                            Dim Node As TreeNode = CostForm.TVW_Materials.Nodes(0)
                            Material = Node.Text : FirstSize = Node.Nodes(0).Text : FirstType = Node.Nodes(0).Nodes(0).Text
                            CostForm.TAB_Specs.SelectedTab = CostForm.TAB_PipeMaterials
                            CostForm.TVW_Materials.SelectedNode = Node
                            Stage = 2
                            Click(CostForm.BTN_MaterialExport)
                            Stage = 4
                            Click(CostForm.BTN_Close)
                        ElseIf TypeOf F Is DBSelect_Form AndAlso Stage = 1 AndAlso Not Browsed Then
                            Browsed = True
                            Click(CType(F, DBSelect_Form).BTN_Browse)
                        ElseIf F.GetType().Name = "DialogForm" AndAlso Stage = 1 Then
                            AnswerShownFileDialog(F, Library)
                        ElseIf TypeOf F Is DBExport_PipeJctForCosts_Form AndAlso Stage = 2 Then
                            Stage = 3
                            Click(CType(F, DBExport_PipeJctForCosts_Form).BTN_Export)
                        ElseIf F.GetType().Name = "DialogForm" AndAlso Stage = 3 Then
                            AnswerShownFileDialog(F, Book)
                        ElseIf F.GetType().Name = "MessageBoxForm" Then
                            Messages.Add(String.Join(" | ", F.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance) _
                                .Where(Function(Fi) Fi.FieldType Is GetType(String)).Select(Function(Fi) CStr(Fi.GetValue(F)))))
                            F.DialogResult = DialogResult.OK
                            F.Close()
                        End If
                    Next
                Catch Ex As Exception
                    ' Ends the job: every window it opened is closed and the failure reported after.
                    If Failure Is Nothing Then Failure = Ex
                    Stage = 9
                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If F IsNot FORMMDI AndAlso F.Visible AndAlso F.Modal Then F.Close()
                    Next
                End Try
            End Sub
        Dim Ticker As New Timer With {.Interval = 200}
        AddHandler Ticker.Tick, Tick
        Ticker.Start()
        ' Mono at times fires no timer in the column window's modal loop; a tick posted to the
        ' window's thread each second is run by that loop all the same.
        Dim Done As Boolean = False
        Dim Poster As New Threading.Thread(
            Sub()
                While Not Done
                    Threading.Thread.Sleep(1000)
                    If Not Done Then FORMMDI.BeginInvoke(New Action(Sub() If Not Done Then Tick(Nothing, EventArgs.Empty)))
                End While
            End Sub) With {.IsBackground = True}
        Poster.Start()
        Try
            FORMMDI.MNU_DatabaseCostDatabaseCreate()
        Finally
            Done = True
            Ticker.Stop()
            Ticker.Dispose()
        End Try

        If Failure IsNot Nothing Then Assert.Fail(Failure.ToString())
        Assert.That(Messages, Has.Some.Contains("Cost data has been exported"), String.Join(vbLf, Messages))
        Using Wb As New XLWorkbook(Book)
            Dim Ws = Wb.Worksheet(1)
            Assert.That(Ws.Cell(2, 1).GetString(), [Is].EqualTo("Cost Units:"))
            Assert.That(Ws.Cell(3, 1).GetString(), [Is].EqualTo("Length Units:"))
            Assert.That(Ws.Cell(5, 1).GetString(), [Is].EqualTo("Material Name"))
            Assert.That(Ws.Cell(5, 2).GetString(), [Is].EqualTo("Size"))
            ' A new library has no costs: the first row is the material's first size and type.
            Assert.That({Material, FirstSize, FirstType}, [Is].EqualTo({"Test Steel", "2 inch", "STD"}))
            Assert.That({Ws.Cell(6, 1).GetString(), Ws.Cell(6, 2).GetString(), Ws.Cell(6, 3).GetString()},
                        [Is].EqualTo({Material, FirstSize, FirstType}))
            Assert.That(Ws.Cell(7, 3).GetString(), [Is].EqualTo("XS"))
        End Using
    End Sub

#End Region

#Region "Test helpers"

    ''' <summary>The program behind the licence check, its main window shown (a start that failed
    ''' in an earlier test is not run again, so it is checked here).</summary>
    Private Shared Sub StartProgram()
        StartBehindLicenceCheck()
        Assert.That(FORMMDI IsNot Nothing AndAlso FORMMDI.Visible, [Is].True, "the main window is not shown")
    End Sub

    ''' <summary>A new, empty model (the previous test's model counts as saved, so no save prompt).</summary>
    Private Shared Sub NewModel()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Assert.That(New AFTAPI.AFTAPIService().AFTAPICreateNewModel(), [Is].Null.Or.Empty)
    End Sub

    ''' <summary>Writes a polyline shapefile with two lines and imports it as the GIS form does.</summary>
    Private Function ImportTwoLineShapefile(Name As String) As EGISWrapper
        Dim Shp As String = Path.Combine(mFolder, Name & ".shp")
        WritePolylineShapefile(Shp, {New Double() {0, 0, 0, 100}, New Double() {0, 100, 100, 250}}, {"LineA", "LineB"})
        ' Add File button: load, read and scale the file.
        Dim Wrapper As New EGISWrapper(Shp)
        Dim Failure As String = "", Caution As String = ""
        Assert.That(Wrapper.ProcessShapeFile(Failure, Caution), [Is].True, Failure)
        Assert.That(Wrapper.GetWorkspaceScale(), [Is].True)
        Wrapper.SelectedUnits = ComponentData.ParameterData.PreferredUnits(0).ToString
        Dim Files As New Dictionary(Of Integer, EGISWrapper) From {{1, Wrapper}}
        ' LoadFileInfoToGrid: scale 1:1 until the user sets a scale.
        Wrapper.ScalePipeLengths(1.0R, 1.0R)
        ' Import button.
        GISImport.TempObjectsClear()
        GISImport.GISPlaceComponents(Files)
        Return Wrapper
    End Function

    ''' <summary>An ESRI polyline (or, by ShapeType, polygon) shapefile (.shp, .shx, .dbf with one text field NAME).</summary>
    Private Shared Sub WritePolylineShapefile(ShpPath As String, Lines As Double()(), Names As String(), Optional ShapeType As Integer = 3)
        Dim Records As New List(Of Byte())
        For Each L As Double() In Lines
            Using Ms As New MemoryStream(), W As New BinaryWriter(Ms)
                W.Write(ShapeType)
                W.Write(Math.Min(L(0), L(2))) : W.Write(Math.Min(L(1), L(3)))
                W.Write(Math.Max(L(0), L(2))) : W.Write(Math.Max(L(1), L(3)))
                W.Write(1) : W.Write(2) : W.Write(0)
                For Each V As Double In L
                    W.Write(V)
                Next
                Records.Add(Ms.ToArray())
            End Using
        Next
        Dim All As Double() = Lines.SelectMany(Function(L) L).ToArray()
        Dim Xs = All.Where(Function(v, i) i Mod 2 = 0), Ys = All.Where(Function(v, i) i Mod 2 = 1)
        Dim ShpLength As Integer = 100 + Records.Sum(Function(R) R.Length + 8)
        Dim ShxLength As Integer = 100 + 8 * Records.Count
        Using Shp As New BinaryWriter(File.Create(ShpPath)), Shx As New BinaryWriter(File.Create(Path.ChangeExtension(ShpPath, ".shx")))
            For Each Pair In {Tuple.Create(Shp, ShpLength), Tuple.Create(Shx, ShxLength)}
                Dim W As BinaryWriter = Pair.Item1
                WriteBigEndian(W, 9994)
                For i As Integer = 1 To 5
                    W.Write(0)
                Next
                WriteBigEndian(W, Pair.Item2 \ 2)
                W.Write(1000) : W.Write(ShapeType)
                W.Write(Xs.Min()) : W.Write(Ys.Min()) : W.Write(Xs.Max()) : W.Write(Ys.Max())
                For i As Integer = 1 To 4
                    W.Write(0.0R)
                Next
            Next
            Dim Offset As Integer = 100
            For i As Integer = 0 To Records.Count - 1
                WriteBigEndian(Shp, i + 1) : WriteBigEndian(Shp, Records(i).Length \ 2) : Shp.Write(Records(i))
                WriteBigEndian(Shx, Offset \ 2) : WriteBigEndian(Shx, Records(i).Length \ 2)
                Offset += Records(i).Length + 8
            Next
        End Using
        ' dBase III table: one character field NAME, 10 wide.
        Using Dbf As New BinaryWriter(File.Create(Path.ChangeExtension(ShpPath, ".dbf")))
            Dbf.Write(CByte(3)) : Dbf.Write(CByte(124)) : Dbf.Write(CByte(1)) : Dbf.Write(CByte(1))
            Dbf.Write(Names.Length) : Dbf.Write(CShort(65)) : Dbf.Write(CShort(11))
            Dbf.Write(New Byte(19) {})
            Dim Field(31) As Byte
            Encoding.ASCII.GetBytes("NAME").CopyTo(Field, 0)
            Field(11) = AscW("C"c) : Field(16) = 10
            Dbf.Write(Field)
            Dbf.Write(CByte(&HD))
            For Each N As String In Names
                Dbf.Write(CByte(AscW(" "c)))
                Dbf.Write(Encoding.ASCII.GetBytes(N.PadRight(10)))
            Next
            Dbf.Write(CByte(&H1A))
        End Using
    End Sub

    Private Shared Sub WriteBigEndian(W As BinaryWriter, Value As Integer)
        Dim B As Byte() = BitConverter.GetBytes(Value)
        Array.Reverse(B)
        W.Write(B)
    End Sub

    ''' <summary>Runs a File menu EPANET command: its transfer window gets the file path (as its
    ''' Browse button would set it) and its Import/Export button is clicked. Returns the messages shown.</summary>
    Private Shared Function RunTransferEpa(MenuRoutine As String, FilePath As String, GetButton As Func(Of TransferEPA_Form, Button)) As List(Of String)
        Dim Ticker As New Timer With {.Interval = 200}
        AddHandler Ticker.Tick,
            Sub()
                For Each F As Form In Application.OpenForms
                    If TypeOf F Is TransferEPA_Form AndAlso F.Visible Then
                        Ticker.Stop()
                        Ticker.Dispose()
                        Dim Transfer As TransferEPA_Form = CType(F, TransferEPA_Form)
                        Transfer.TXT_Path.Text = FilePath
                        GetButton(Transfer).Enabled = True
                        GetButton(Transfer).PerformClick()
                        Exit Sub
                    End If
                Next
            End Sub
        Ticker.Start()
        ' The command ends with a message box (success or errors): its text is kept and it is closed.
        Dim Messages As New List(Of String)
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick,
            Sub()
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If F.Visible AndAlso F.GetType().Name = "MessageBoxForm" Then
                        Messages.Add(String.Join(" | ", F.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance) _
                            .Where(Function(Fi) Fi.FieldType Is GetType(String)).Select(Function(Fi) CStr(Fi.GetValue(F)))))
                        F.DialogResult = DialogResult.OK
                        F.Close()
                    End If
                Next
            End Sub
        Closer.Start()
        Try
            GetType(MDI_Form).GetMethod(MenuRoutine, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(FORMMDI, Nothing)
        Finally
            Closer.Stop()
            Closer.Dispose()
        End Try
        Return Messages
    End Function

    ''' <summary>Imports a reservoir and a junction joined by one pipe of the given length into a new
    ''' model, runs BeforeExport, exports the model and returns the fields of its one pipe row.</summary>
    ''' <summary>Starts the program with a new model and brings in an EPANET input file of the
    ''' given lines through File > Import EPANET.</summary>
    Private Sub ImportEpa(FileName As String, ParamArray Lines() As String)
        StartProgram()
        NewModel()
        Dim Inp As String = Path.Combine(mFolder, FileName)
        File.WriteAllLines(Inp, Lines)
        RunTransferEpa("MNU_File_ImportEPA", Inp, Function(F) F.Btn_Import)
    End Sub

    Private Shared Function OnlyJunction(JctType As JunctionTypeEnum) As JunctionCommon
        Return Enumerable.Range(1, MaxJctIndex).Select(Function(J) JctObj(J)).Single(Function(J) J.JctType = JctType)
    End Function

    Private Function ExportOnePipe(Length As String, BeforeExport As Action) As String()
        ImportEpa("one-pipe.inp", "[JUNCTIONS]", " 2  10  5  ;", "", "[RESERVOIRS]", " 1  100  ;", "",
            "[PIPES]", " 1  1  2  " & Length & "  12  100  0  Open  ;", "", "[COORDINATES]", " 1  0  100", " 2  100  100", "",
            "[OPTIONS]", " Units  GPM", " Headloss  H-W", "", "[END]")
        BeforeExport()
        Dim Out As String = Path.Combine(mFolder, "one-pipe-out.inp")
        Assert.That(RunTransferEpa("MNU_File_ExportEPA", Out, Function(F) F.BTN_Export), Has.Some.Contains("The export was successful."))
        Return File.ReadAllLines(Out).SkipWhile(Function(L) L.Trim() <> "[PIPES]").Skip(1) _
            .First(Function(L) L.Trim().Length > 0 AndAlso Not L.Trim().StartsWith(";")).Split({" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Answers the next showing of a file dialog with a file path and its Open button
    ''' (the dialog of Mono's Windows Forms, driven through its own controls).</summary>
    Private Shared Sub AnswerOpenDialog(Dialog As FileDialog, FilePath As String)
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Ticker As New Timer With {.Interval = 200}
        AddHandler Ticker.Tick,
            Sub()
                Dim DialogWindow As Form = CType(GetType(FileDialog).GetField("form", Flags).GetValue(Dialog), Form)
                If DialogWindow Is Nothing OrElse Not DialogWindow.Visible Then Exit Sub
                Ticker.Stop()
                Ticker.Dispose()
                CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dialog), ComboBox).Text = FilePath
                GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Flags).Invoke(Dialog, {Nothing, EventArgs.Empty})
            End Sub
        Ticker.Start()
    End Sub

    ''' <summary>Answers a shown file dialog window (Mono's DialogForm, whose owner is the
    ''' dialog) with a file path and its Open/Save button.</summary>
    Private Shared Sub AnswerShownFileDialog(DialogWindow As Form, FilePath As String)
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Dialog As FileDialog = CType(DialogWindow.GetType().GetField("owner", Flags).GetValue(DialogWindow), FileDialog)
        CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dialog), ComboBox).Text = FilePath
        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Flags).Invoke(Dialog, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Closes the next General_Info_Form shown (a job's log) and fills the returned list
    ''' with its lines.</summary>
    Private Shared Function CloseNextInfoForm() As List(Of String)
        Dim Lines As New List(Of String)
        Dim Ticker As New Timer With {.Interval = 200}
        AddHandler Ticker.Tick,
            Sub()
                For Each F As Form In Application.OpenForms
                    If TypeOf F Is General_Info_Form AndAlso F.Visible Then
                        Ticker.Stop()
                        Ticker.Dispose()
                        For Each Item As Object In CType(F, General_Info_Form).LST_Info.Items
                            Lines.Add(Item.ToString())
                        Next
                        F.Close()
                        Exit Sub
                    End If
                Next
            End Sub
        Ticker.Start()
        Return Lines
    End Function

#End Region

End Class
