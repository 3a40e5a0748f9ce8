Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' What a user does with a steady run's results: the Visual Report of the output, File > Export
''' Picture and File > Print on the virtual PDF printer (CUPS with cups-pdf) that .ci/run installs.
''' The run is J1 110 psia to J2 100 psia through 2000 ft of 4 in pipe, air, from SolverStart.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ReportAfterRunTests

    Private Sub RunOnePipeAirModel()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "110")
        AddAssignedPressure(Api, 2, 500, 200, "100")
        AddPipe(Api, 1, 1, 2, "2000")
        RunToCompletion("ReportAfterRun")
    End Sub

    <TearDown>
    Public Sub NewModel()
        FORMMDI.tb_Window_Workspace.PerformClick()
        NewModelClearingOutput()
    End Sub

    ' View > Visual Report Control in output mode: the pipe row chosen (Mass Flow Rate) is drawn
    ' on the pipe's label with its value, beside the junction row chosen.
    <Test>
    Public Sub VisualReportShowsThePipeOutputValue()
        RunOnePipeAirModel()
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_View_VisualReportControl.PerformClick(),
            Function(F As Form)
                If Not TypeOf F Is VisualReportControl_Form Then Return False
                Dim VR = CType(F, VisualReportControl_Form)
                VR.OPT_InputOutput_Output.Checked = True
                For Each Choice In {Tuple.Create(VR.GRD_PipeResults, "Mass Flow Rate"), Tuple.Create(VR.GRD_JctResults, "Pressure Static Inlet")}
                    Dim Grid = Choice.Item1
                    For Row As Integer = 0 To Grid.Rows - 1
                        If CStr(Grid.TextMatrix(Row, 1)).StartsWith(Choice.Item2 & " (") Then Grid.SetCellCheck(Row, 0, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
                    Next
                Next
                AnswerNested(Sub() VR.BTN_Show.PerformClick())
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(FORMMDI.PrimaryWindowActive, [Is].EqualTo(PrimaryWindowEnum.VISUAL_REPORT_WINDOW))
        Dim Labels As List(Of String) = FORMVisual.DiagramVR.Document.OfType(Of Northwoods.Go.GoGroup)().
            SelectMany(Function(G) G.OfType(Of AFTDiagramLabel)()).Select(Function(L) L.Text).ToList()
        Dim PipeLabel = Labels.Single(Function(L) L.StartsWith("P1"))
        Dim Found = System.Text.RegularExpressions.Regex.Match(PipeLabel, "Mass Flow Rate\s*=\s*([0-9.E+-]+)\s*lbm/sec")
        Assert.That(Found.Success, PipeLabel)
        Assert.That(Double.Parse(Found.Groups(1).Value, Globalization.CultureInfo.InvariantCulture), [Is].EqualTo(1.915).Within(0.05)) ' shown to two digits
    End Sub

    ''' <summary>
    ''' Clicks a File menu item that opens the print preview of the active window and, once the
    ''' preview lists its pages, runs InPreview on it (a click that opens a modal window goes through
    ''' AnswerNested), then closes it. Answer takes the other windows. An error the program does not
    ''' catch while a window handles its messages is the job's failure (with no handler, Mono ends
    ''' the program's message loops and disposes every window).
    ''' </summary>
    Private Shared Sub InPrintPreview(ByVal MenuItem As DevExpress.XtraBars.BarItem, ByVal InPreview As Action(Of Print_Form), ByVal Answer As Func(Of Form, Boolean))
        Dim Uncaught As Exception = Nothing
        Dim OnError As Threading.ThreadExceptionEventHandler = Sub(o, e) If Uncaught Is Nothing Then Uncaught = e.Exception
        AddHandler Application.ThreadException, OnError
        Try
            Dim Log = RunWithDialogs(Sub() MenuItem.PerformClick(),
                Function(F As Form) As Boolean
                    Dim Preview = TryCast(F, Print_Form)
                    If Preview Is Nothing Then Return Answer(F)
                    Dim Wait As New Timer With {.Interval = 200}
                    AddHandler Wait.Tick,
                        Sub()
                            If Preview.C1PrintPreviewControl1.PreviewThumbnailView.Items.Count = 0 Then Exit Sub
                            Wait.Dispose()
                            InPreview(Preview)
                            Preview.Close()
                        End Sub
                    Wait.Start()
                    Return True
                End Function)
            If Log.Failure Is Nothing Then Log.Failure = Uncaught
            Assert.That(Log.Failure, [Is].Null, String.Join(vbLf, Log.Messages))
            Assert.That(Application.OpenForms.OfType(Of Print_Form).Count, [Is].EqualTo(0), "a print window left behind")
        Finally
            RemoveHandler Application.ThreadException, OnError
        End Try
    End Sub

    ' File > Print of the workspace after a run, the preview's Print, OK in the print window: the
    ' PDF printer completes the job (its PDF appears in ~/PDF) and the program goes on.
    <Test>
    Public Sub PrintReachesThePrinter()
        RunOnePipeAirModel()
        FORMMDI.SetActiveForm(FORMWorkspace)
        ' cups-pdf writes to the printing user's home as the user database has it, whatever HOME says.
        Dim Home As String = File.ReadAllLines("/etc/passwd").Select(Function(L) L.Split(":"c)).Where(Function(P) P.Length > 5 AndAlso P(0) = Environment.UserName).Select(Function(P) P(5)).FirstOrDefault()
        Dim Folder As String = Path.Combine(If(Home, Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)), "PDF")
        Dim Before As String() = If(Directory.Exists(Folder), Directory.GetFiles(Folder), New String() {})
        Dim PrintWindowAnswered As Boolean = False
        InPrintPreview(FORMMDI.tb_File_print,
            Sub(P) AnswerNested(Sub() P.C1PrintPreviewControl1.ToolBars.File.Print.PerformClick()),
            Function(F As Form) As Boolean
                If F.GetType().Name <> "DialogForm" OrElse F.Text <> "Print" Then Return False
                PrintWindowAnswered = True
                CType(F.AcceptButton, Button).PerformClick()
                Return True
            End Function)
        Assert.That(PrintWindowAnswered, [Is].True)
        ' The printer writes the file once it has the job.
        Dim NewPdf As String = Nothing
        For Wait As Integer = 1 To 100
            If Directory.Exists(Folder) Then NewPdf = Directory.GetFiles(Folder).Except(Before).FirstOrDefault()
            If NewPdf IsNot Nothing Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.That(NewPdf, [Is].Not.Null, "no PDF from the printer in " & Folder)
        Try
            Threading.Thread.Sleep(500)
            Assert.That(System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(NewPdf), 0, 4), [Is].EqualTo("%PDF"))
        Finally
            File.Delete(NewPdf)
        End Try
    End Sub

    ' File > Export Picture after a run: the preview's Save File, JPEG chosen as the type, writes
    ' the workspace's page as a JPEG picture.
    <Test>
    Public Sub ExportPictureWritesAJpeg()
        RunOnePipeAirModel()
        FORMMDI.SetActiveForm(FORMWorkspace)
        Dim JpegPath As String = Path.Combine(Path.GetTempPath(), "picture-test-" & Guid.NewGuid().ToString("N") & ".jpg")
        Try
            InPrintPreview(FORMMDI.tb_File_ExportPicture,
                Sub(P) AnswerNested(Sub() P.C1PrintPreviewControl1.ToolBars.File.Save.PerformClick()),
                Function(F As Form) As Boolean
                    If F.GetType().Name <> "DialogForm" Then Return False
                    ' The type list's second entry, JPEG.
                    Dim Owner = CType(F.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F), FileDialog)
                    CType(GetType(FileDialog).GetField("fileTypeComboBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Owner), ComboBox).SelectedIndex = 1
                    AnswerFileDialog(F, JpegPath)
                    Return True
                End Function)
            Assert.That(File.Exists(JpegPath), [Is].True)
            Dim Bytes As Byte() = File.ReadAllBytes(JpegPath)
            Assert.That({Bytes(0), Bytes(1)}, [Is].EqualTo(New Byte() {&HFF, &HD8}))
            Using Picture As New Drawing.Bitmap(JpegPath)
                ' Not a blank page: the diagram is drawn on it.
                Dim Dark As Integer = 0
                For X As Integer = 0 To Picture.Width - 1 Step 2
                    For Y As Integer = 0 To Picture.Height - 1 Step 2
                        If Picture.GetPixel(X, Y).GetBrightness() < 0.5 Then Dark += 1
                    Next
                Next
                Assert.That(Dark, [Is].GreaterThan(50))
            End Using
        Finally
            File.Delete(JpegPath)
        End Try
    End Sub

    ' Visual Report settings recalled from a file (no parent scenario line) take the show flags
    ' their VRShowOptions line holds: all 17 fields on a full line; a shorter, older line leaves
    ' the later flags as they were.
    <Test>
    Public Sub RecalledVisualReportSettingsTakeTheLaterShowFlags()
        StartBehindLicenceCheck()
        Dim VR As New VisualPrefInfo
        PutLinesStored(1, {"", "VRShowOptions"}, {"", "0,0,0,0,1,1,1,1,1,1,1,0,1,0,1,1,1"})
        BuildVRControlData(-1, VR, "", "")
        Assert.That({VR.ShowGrid, VR.ShowTime, VR.VRShowLinkedPipes, VR.ShowWkspcSymbols}, [Is].EqualTo({1, 1, 1, 1}))
        PutLinesStored(1, {"", "VRShowOptions"}, {"", "0,0,0,0,1,1,1,1,1,1,1"})
        BuildVRControlData(-1, VR, "", "")
        Assert.That({VR.ShowGrid, VR.ShowWkspcSymbols}, [Is].EqualTo({1, 1}))
    End Sub

End Class
