Imports System.Windows.Forms

''' <summary>
''' The workspace's List Undefined Objects panel, the layer tree's heading rows, and
''' File > Save Graph As, from behind the licence check (SolverStart in SteadyRunTests.vb).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class WorkspacePanelTests

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    ''' <summary>A 4 in pipe whose length is not given.</summary>
    Private Shared Sub AddPipeWithoutLength(ByVal Api As AFTAPI.AFTAPIService, ByVal Tag As Integer, ByVal FromJct As Integer, ByVal ToJct As Integer)
        Assert.That(Api.AFTAPIAddPipe(Tag, FromJct, ToJct), [Is].Empty)
        Assert.That(Api.AFTAPISetPipeValue(Tag, AFTAPIParameters.APIParamPipeInput.ID, "4", "inches"), Does.Contain("<error>None</error>"))
        Assert.That(Api.AFTAPISetPipeValue(Tag, AFTAPIParameters.APIParamPipeInput.RoughnessVal, "0.0018", "inches"), Does.Contain("<error>None</error>"))
    End Sub

    ''' <summary>View > List Undefined Objects; the pipe numbers its panel lists.</summary>
    Private Shared Function ListUndefinedPipes() As String()
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_View_ListUndefined.PerformClick())
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(FORMWorkspace.pnlUndefined.Controls.Contains(FORMWorkspace.UndefinedObjectsForm1))
        Return FORMWorkspace.UndefinedObjectsForm1.LST_UndefinedPipes.Items.Cast(Of AFTListItem).Select(Function(I) I.Name.Split(ControlChars.Tab)(0)).ToArray()
    End Function

    ' P3 lacks its length and is listed; the panel closed, P4 is added without a length,
    ' and the next listing shows both.
    <Test>
    Public Sub UndefinedListShowsEachUndefinedPipe()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 400, 200, "95")
        AddAssignedPressure(Api, 3, 700, 200, "90")
        AddPipeWithoutLength(Api, 3, 1, 2)
        Assert.That(ListUndefinedPipes(), [Is].EqualTo({"3"}))
        FORMWorkspace.UndefinedObjectsForm1.BarBTN_Close.PerformClick()
        AddPipeWithoutLength(Api, 4, 2, 3)
        Assert.That(ListUndefinedPipes(), [Is].EqualTo({"3", "4"}))
    End Sub

    ' A check valve whose displaced fluid mass is given by the user lists each of its properties by
    ' name (CheckValve.CopyAndPropertyChecks.vb, JctPropertiesOK), no nameless line among them: a swing check valve and a
    ' translating disk valve.
    <Test>
    Public Sub CheckValvePropertiesAreEachNamed()
        ModelWithJunction(JunctionTypeEnum.CHECK_VALVE, "90")
        Dim Jct = JctObj(JctTagRegister.GetObjIndexFromTag(2))
        For Each Model In {CheckValve.checkvalveInertiaType.SwingCheck, CheckValve.checkvalveInertiaType.TranslatingDisk}
            Jct.JCheckValve.ValveInertiaModel = Model
            Jct.JCheckValve.FluidMassType = GlobalDeclarations.checkvalveFluidMassType.User
            Jct.IsJctDefined(False)
            Dim Names As New List(Of String)
            Dim LineNum As Integer = 0
            Dim Line As String = ""
            Do
                Jct.GetPropertyDefinedString(LineNum, 2, True, Line)
                If LineNum > 0 Then Names.Add(Line)
            Loop While LineNum > 0 AndAlso Names.Count < 100
            Assert.That(Names, Does.Contain("Mass of Displaced Fluid"), Model.ToString())
            Assert.That(Names.Where(Function(N) String.IsNullOrWhiteSpace(N)), [Is].Empty, Model.ToString())
        Next
    End Sub

    ' Clicking the layer tree's "Standard" heading row, and File > New with "Layer 1"
    ' focused, raise nothing, and New leaves "Layer 1" under the heading.
    <Test>
    Public Sub LayerTreeTakesItsHeadingRowAndFileNew()
        NewAirModel()
        Dim Layers As Workspace_Layers_UC = FORMMDI.WorkspaceLayers
        Dim Tree = Layers.TreeList_Layer
        Dim LayerNames = Function() Tree.Nodes(1).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Select(Function(N) CStr(N.GetValue(Layers.cl_Layer))).ToArray()
        Tree.FocusedNode = Tree.Nodes(1)
        Assert.That(Layers.bbl_RenameLayer.Enabled, [Is].False, "a heading is no layer to rename")
        Tree.FocusedNode = Tree.Nodes(1).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single(Function(N) CStr(N.GetValue(Layers.cl_Layer)) = "Layer 1")
        Dim Log = RunWithDialogs(Sub() FORMMDI.MNU_FileNew(), Nothing, DialogResult.No)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(LayerNames(), [Is].EqualTo({"Layer 1"}))
    End Sub

    ' A design alert layer made through the layer tree, deleted, and a new one made: the
    ' new layer takes the deleted one's ID but not its alert settings.
    <Test>
    Public Sub NewLayerTakesNoSettingsOfADeletedLayer()
        NewAirModel()
        Dim Layers As Workspace_Layers_UC = FORMMDI.WorkspaceLayers
        Dim NewAlertLayer = Function(Name As String)
                                Dim Log = RunWithDialogs(Sub() Layers.bbNewDesignAlert.PerformClick(), AnswerName(Name))
                                Assert.That(Log.Failure, [Is].Null)
                                Return CType(Layers.TreeList_Layer.FocusedNode.Tag, Workspace_Layers_DS.LayerRow).LayerID
                            End Function
        ' Read through a lambda: the layers module must not start before the program does.
        Dim AlertSpec = Function(ID As Integer) DesignAlertSpecByLayer(ID)
        Dim DeletedID As Integer = NewAlertLayer("Alerts A")
        Dim Deleted = AlertSpec(DeletedID)
        Assert.That(RunWithDialogs(Sub() Layers.bbl_DeleteLayer.PerformClick(), Nothing, DialogResult.Yes).Failure, [Is].Null)
        Assert.That(NewAlertLayer("Alerts B"), [Is].EqualTo(DeletedID))
        Assert.That(AlertSpec(DeletedID), [Is].Not.SameAs(Deleted))
    End Sub

    ' With the pressure profile of a one-pipe run showing, File > Save Graph As answered
    ' with graph.png writes the graph: inside its frame, the axes, labels and line are drawn.
    <Test>
    Public Sub SaveGraphAsWritesTheGraph()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        RunToCompletion("SaveGraph")
        ShowProfile("Pressure Static", False)
        Dim GraphFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "graph.png")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(GraphFile))
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_File_savegraphas.PerformClick(),
                                 Function(F As Form)
                                     If F.GetType().Name <> "DialogForm" OrElse F.Text <> "Save Graph As" Then Return False
                                     AnswerFileDialog(F, GraphFile)
                                     Return True
                                 End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(GraphFile, Does.Exist)
        ' GraphGetImage blacks out a 6-pixel band at the top and left; the graph lies inside it.
        Dim Dark As Integer
        Using Image As New Drawing.Bitmap(GraphFile)
            For Y As Integer = 16 To Image.Height - 17
                For X As Integer = 16 To Image.Width - 17
                    If Image.GetPixel(X, Y).GetBrightness() < 0.5 Then Dark += 1
                Next
            Next
        End Using
        Assert.That(Dark, [Is].GreaterThan(500))
    End Sub

    ' After a two-pipe model's run and its Graph Results, File > New and a run of J1 100
    ' psia, P7 1000 ft, J2 90 psia: Graph Results' profile list offers P7 alone, and the static
    ' pressure along P7 runs from the one-pipe run's 99.81 to 89.79 psia.
    <Test>
    Public Sub GraphResultsListsTheNewModelsPipesAfterFileNew()
        Dim ProfilePipes = Function()
                               Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Window_GraphResults.PerformClick())
                               Assert.That(Log.Failure, [Is].Null)
                               Return FORMGraphData.chklst_ProfilePipes.Items.Cast(Of AFTListItem).Select(Function(I) I.Name.Split(ControlChars.Tab)(0)).ToArray()
                           End Function
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 400, 200, "95")
        AddAssignedPressure(Api, 3, 700, 200, "90")
        AddPipe(Api, 1, 1, 2, "300")
        AddPipe(Api, 2, 2, 3, "300")
        RunToCompletion("ModelA")
        Assert.That(ProfilePipes(), [Is].EqualTo({"1", "2"}))
        NewModelClearingOutput()
        Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 7, 1, 2, "1000")
        RunToCompletion("ModelB")
        Assert.That(ProfilePipes(), [Is].EqualTo({"7"}))
        Dim Profile = ShowProfile("Pressure Static", False).Series.Cast(Of DevExpress.XtraCharts.Series).Single().Points.Cast(Of DevExpress.XtraCharts.SeriesPoint)
        Assert.That(Profile.First().Values(0), [Is].EqualTo(99.81).Within(0.5).Percent)
        Assert.That(Profile.Last().Values(0), [Is].EqualTo(89.79).Within(0.5).Percent)
    End Sub

    ' Cycling the bookmarks forward, before any was visited, passes over a bookmark whose junction
    ' is gone and selects the next one (the cycle stopped at the first).
    <Test>
    Public Sub NextBookmarkPassesOverDeletedJunction()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 400, 200, "95")
        Dim Marks As New Bookmark
        Marks.AddBookmark(9, ObjTypeEnum.JctTag)
        Marks.AddBookmark(2, ObjTypeEnum.JctTag)
        Assert.That(JctObj(JctTagRegister.GetObjIndexFromTag(2)).Selected, [Is].False)
        Marks.CycleBookmark(1)
        Assert.That(JctObj(JctTagRegister.GetObjIndexFromTag(2)).Selected, [Is].True)
    End Sub

    ' An annotation box anchored to a junction has its right edge beside the junction.
    <Test>
    Public Sub JunctionAnchoredAnnotationRightEdgeFollowsJunction()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        Dim A As Annotation = New AnnotationMgr_Cls().CreateNew(New AFTView_Annotation)
        A.AnchorType = Annotation.AnnotationAnchorTypeEnum.Pipe ' resolved against junctions
        A.AnchorObjectTag = 1
        A.X1 = 10 : A.X2 = 60 : A.Y1 = 5 : A.Y2 = 25
        Assert.That(A.TrueX2, [Is].EqualTo(60 + JctObj(JctIndexFromTag(1)).CenterX).Within(1))
        Assert.That(A.TrueY2, [Is].EqualTo(25 + JctObj(JctIndexFromTag(1)).CenterY).Within(1))
    End Sub

    ' An annotation box partly left of and above the workspace origin is moved in whole, its
    ' size kept.
    <Test>
    Public Sub AnnotationMovedIntoWorkspaceKeepsItsSize()
        StartBehindLicenceCheck()
        Dim A As Annotation = New AnnotationMgr_Cls().CreateNew(New AFTView_Annotation)
        A.X1 = -30 : A.X2 = 70 : A.Y1 = -20 : A.Y2 = 30
        A.CheckLocationProblems(1)
        Assert.That({A.X1, A.X2, A.Y1, A.Y2}, [Is].EqualTo({0.0F, 100.0F, 0.0F, 50.0F}))
    End Sub

    ' Once all annotations are cleared, looking one up finds none.
    <Test>
    Public Sub AnnotationLookupAfterClearFindsNone()
        StartBehindLicenceCheck()
        Dim Mgr As New AnnotationMgr_Cls
        Dim A As Annotation = Mgr.CreateNew(New AFTView_Annotation)
        Mgr.ClearAllAnnotations()
        Assert.That(Mgr.GetAnnotationIndex(A.GoAnnotation), [Is].EqualTo(0))
    End Sub

    ' View > Zoom Out from just above 1% (reached by zooming out to 1% and below, then in twice)
    ' makes the workspace smaller (it jumped to 10%).
    <Test>
    Public Sub ZoomOutJustAboveOnePercentShrinksTheWorkspace()
        StartBehindLicenceCheck()
        Dim Ws As AFTDiagram = FORMWorkspace.DiagramWS
        Try
            For i As Integer = 1 To 40
                If Ws.DocScale < 0.01F Then Exit For
                FORMMDI.tb_View_ZoomOut.PerformClick()
            Next
            FORMMDI.tb_View_ZoomIn.PerformClick()
            FORMMDI.tb_View_ZoomIn.PerformClick()
            Dim Before As Single = Ws.DocScale
            Assert.That(Before, [Is].GreaterThan(0.01F).And.LessThan(0.02F))
            FORMMDI.tb_View_ZoomOut.PerformClick()
            Assert.That(Ws.DocScale, [Is].LessThan(Before))
        Finally
            FORMMDI.tb_View_ZoomNormal.PerformClick()
        End Try
    End Sub

    ' Annotation_Form.vb: a visual report note edited on its own from the annotation manager and
    ' OK'd stays the visual report's note.
    <Test>
    Public Sub NoteEditedFromTheManagerKeepsItsOwner()
        StartBehindLicenceCheck()
        Dim A As Annotation = ComponentData.AnnotationMgr.CreateNew(New AFTView_Annotation)
        A.OwnerForm = 2
        Dim Editor As New Annotation_Form With {.ObjIndex = ComponentData.AnnotationMgr.GetAnnotationIndex(A.GoAnnotation)}
        Dim Log = RunWithDialogs(Sub() Editor.ShowManagerAnnotation(New DynamicArray),
            Function(F)
                If F IsNot Editor Then Return False
                Editor.BTN_OK.PerformClick()
                Return True
            End Function)
        Editor.Dispose()
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(A.OwnerForm, [Is].EqualTo(2))
    End Sub

End Class
