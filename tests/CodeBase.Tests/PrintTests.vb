Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' File > Print Preview, Export PDF and Print Setup of the workspace and output windows, on the
''' virtual PDF printer (CUPS with cups-pdf) that .ci/run installs. Tests begin behind the licence
''' check (ProgramStart).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class PrintTests

    ''' <summary>A new model of two junctions joined by one pipe, the second junction at X.</summary>
    Private Shared Sub BuildModel(ByVal X As Integer)
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.TANK, 1, 100, 100), [Is].Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.DEAD_END, 2, X, 100), [Is].Empty)
        Assert.That(Api.AFTAPIAddPipe(1, 1, 2), [Is].Empty)
    End Sub

    ''' <summary>
    ''' Clicks a File menu item that opens the print preview and, once the preview shows its
    ''' document, runs InPreview on it, then closes it. Returns the pages the preview lists.
    ''' </summary>
    Private Shared Function RunPreview(ByVal MenuItem As DevExpress.XtraBars.BarItem, Optional ByVal InPreview As Action(Of Print_Form) = Nothing,
                                       Optional ByVal PdfPath As String = Nothing) As Integer
        Dim PageCount As Integer = -1
        Dim Log = RunWithDialogs(Sub() MenuItem.PerformClick(),
            Function(F As Form) As Boolean
                If F.GetType().Name = "DialogForm" AndAlso PdfPath IsNot Nothing Then
                    AnswerFileDialog(F, PdfPath)
                    Return True
                End If
                Dim Preview = TryCast(F, Print_Form)
                If Preview Is Nothing Then Return False
                ' The preview is looked at once it lists the pages it printed.
                Dim Wait As New Timer With {.Interval = 200}
                AddHandler Wait.Tick,
                    Sub()
                        PageCount = Preview.C1PrintPreviewControl1.PreviewThumbnailView.Items.Count
                        If PageCount = 0 Then Exit Sub
                        Wait.Dispose()
                        If InPreview IsNot Nothing Then InPreview(Preview)
                        Preview.Close()
                    End Sub
                Wait.Start()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null, String.Join(vbLf, Log.Messages))
        Assert.That(Application.OpenForms.OfType(Of Print_Form).Count, [Is].EqualTo(0), "a print window left behind")
        Return PageCount
    End Function

    ' File > Print Preview opens the preview with its pages: a workspace that fits one page on
    ' one, a wider one on more, and the output window's tables.
    <Test>
    Public Sub PrintPreviewOpensWithItsPages()
        BuildModel(400)
        FORMMDI.SetActiveForm(FORMWorkspace)
        Assert.That(RunPreview(FORMMDI.tb_File_PrintPreViewSpecial), [Is].EqualTo(1))
        BuildModel(3000)
        Assert.That(RunPreview(FORMMDI.tb_File_PrintPreViewSpecial), [Is].GreaterThan(1))
        FORMMDI.SetActiveForm(FORMOutput)
        Try
            Assert.That(RunPreview(FORMMDI.tb_File_PrintPreViewSpecial), [Is].GreaterThanOrEqualTo(1))
        Finally
            FORMMDI.SetActiveForm(FORMWorkspace)
        End Try
    End Sub

    ' File > Export PDF of the workspace: the preview's Save File button writes the PDF file
    ' named in the save window.
    <Test>
    Public Sub ExportPdfWritesTheWorkspace()
        BuildModel(400)
        FORMMDI.SetActiveForm(FORMWorkspace)
        Dim PdfPath As String = Path.Combine(Path.GetTempPath(), "print-test-" & Guid.NewGuid().ToString("N") & ".pdf")
        Try
            RunPreview(FORMMDI.tb_File_Export_PDF, Sub(P) AnswerNested(Sub() P.C1PrintPreviewControl1.ToolBars.File.Save.PerformClick()), PdfPath)
            Assert.That(File.Exists(PdfPath), [Is].True)
            Dim Bytes As Byte() = File.ReadAllBytes(PdfPath)
            Assert.That(Bytes.Length, [Is].GreaterThan(0))
            Assert.That(System.Text.Encoding.ASCII.GetString(Bytes, 0, 4), [Is].EqualTo("%PDF"))
        Finally
            File.Delete(PdfPath)
        End Try
    End Sub

    ' File > Print Setup opens the page setup on the workspace's diagram and closes.
    <Test>
    Public Sub PrintSetupOpensAndCloses()
        BuildModel(400)
        Dim Diagram As AFTDiagram = Nothing
        RunPreview(FORMMDI.tb_File_printsetup, Sub(P) Diagram = P.Diagram)
        Assert.That(Diagram, [Is].SameAs(FORMWorkspace.DiagramWS))
    End Sub

End Class
