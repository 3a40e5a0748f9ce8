Imports System.Windows.Forms

''' <summary>
''' Pipe edits from the menus and the pipe's own window, on a small model built through the API.
''' Tests begin behind the licence check (ProgramStart).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class PipeEditTests

    ''' <summary>A new model: two assigned-pressure junctions joined by pipe 1, drawn with the API.</summary>
    Friend Shared Sub BuildOnePipeModel()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Api.AFTAPICreateNewModel()
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 1, 100, 200), [Is].Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 2, 500, 200), [Is].Empty)
        Assert.That(Api.AFTAPIAddPipe(1, 1, 2), [Is].Empty)
    End Sub

    <TearDown>
    Public Sub NewModel()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ''' <summary>Answers the pipe window: sets its length and units and presses OK.</summary>
    Friend Shared Function SetLengthAndOK(ByVal F As Form, ByVal Length As String, ByVal Units As String) As Boolean
        Dim P = TryCast(F, Pipe_Form)
        If P Is Nothing Then Return False
        Assert.That(P.CMB_Length.Items.Count, [Is].GreaterThan(0), "length units listed")
        P.CMB_Length.RENVEVIAListSetSelectedItem(Units, False)
        P.TXT_Length.Text = Length
        P.BTN_OK.PerformClick()
        Return True
    End Function

    ' A pipe's length edited in its window (opened as a double-click opens it) is kept.
    <Test>
    Public Sub PipeLengthEditedInItsWindowIsKept()
        BuildOnePipeModel()
        Dim Log = RunWithDialogs(Sub() FORMWorkspace.LIN_Pipe_DblClick(1, 0, 1), Function(F) SetLengthAndOK(F, "250", "meters"))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(PipeObj(1).LengthUnits, [Is].EqualTo("meters"))
        Assert.That(PipeObj(1).LengthTotal, [Is].EqualTo(250).Within(0.001))
    End Sub

    ' A new pipe's record (empty name) reads back field for field.
    <Test>
    Public Sub PipeRecordReadsBackWithEmptyName()
        BuildOnePipeModel()
        With PipeObj(1)
            .LengthUnits = "feet"
            .ElevationUnits = "meters"
            .AddLengthSegment(100, 0)
        End With
        Dim Record As String = PipeObj(1).BuildData()
        Dim Copy As New Pipe_Cls
        Assert.That(RunWithDialogs(Sub() Copy.ParseData(Record, appNumbers.appNumberCurrent, 0)).Messages, [Is].Empty)
        Assert.That(Copy.Name, [Is].Empty)
        Assert.That({Copy.Number, Copy.LengthUnits, Copy.ElevationUnits, Copy.LengthTotal}, [Is].EqualTo({1, "feet", "meters", 100}))
        Assert.That(Copy.BuildData().Split(","c).Length, [Is].EqualTo(Record.Split(","c).Length))
    End Sub

    ' Pipe_Cls.BuildData.vb: a pipe's notes ending in a space read back as written, and the
    ' field after them keeps its place.
    <Test>
    Public Sub PipeNotesEndingInSpaceReadBack()
        BuildOnePipeModel()
        PipeObj(1).Notes = "Near the pump "
        Dim Record As String = PipeObj(1).BuildData()
        Dim Copy As New Pipe_Cls
        Assert.That(RunWithDialogs(Sub() Copy.ParseData(Record, appNumbers.appNumberCurrent, 0)).Messages, [Is].Empty)
        Assert.That(Copy.Notes, [Is].EqualTo("Near the pump"))
        Assert.That(Copy.DesignFactorHeatTransfer, [Is].EqualTo(PipeObj(1).DesignFactorHeatTransfer))
    End Sub

    ' Edit > Global Pipe Edit applies a length set in the template pipe's window to
    ' the pipes chosen, and leaves the others.
    <Test>
    Public Sub GlobalPipeEditAppliesLengthToChosenPipes()
        BuildOnePipeModel()
        Assert.That(New AFTAPI.AFTAPIService().AFTAPIAddPipeByCoords(2, 100, 400, 500, 400), [Is].Empty)
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Edit_GlobalPipeEdit.PerformClick(),
            Function(F)
                If SetLengthAndOK(F, "75", "feet") Then Return True
                Dim G = TryCast(F, GlobalEdit_Pipe_Form)
                If G Is Nothing Then Return False
                For i = 0 To G.LST_Pipes.RENVEVIAList.Count - 1
                    G.LST_Pipes.SetItemChecked(i, G.LST_Pipes.RENVEVIAList(i).Value = 2)
                Next
                G.OPT_PipeTypes_New.Checked = True
                AnswerNested(Sub() G.BTN_OpenSpecWindow.PerformClick())
                With G.GRD_SpecificPipeChanges
                    For r = 0 To .Rows - 1
                        If .RowData(r) = 7 Then .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, r, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                    Next
                End With
                G.BTN_ApplyChanges.PerformClick()
                G.BTN_OK.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(PipeObj(PipeIndexFromTag(2)).LengthTotal, [Is].EqualTo(75).Within(0.001))
        Assert.That(PipeObj(PipeIndexFromTag(2)).LengthUnits, [Is].EqualTo("feet"))
        Assert.That(PipeObj(PipeIndexFromTag(1)).NumLengthSegments, [Is].EqualTo(0))
    End Sub

    ''' <summary>The model's objects as numbers and what the workspace diagram holds.</summary>
    Private Shared Function ModelState() As String
        Dim Doc = FORMWorkspace.DiagramWS.Document
        Return String.Join(";", Enumerable.Range(1, MaxJctIndex).Select(Function(i) "J" & JctObj(i).Number & If(Doc.Contains(JctObj(i).GoJunction), "", "?"))) & "|" &
               String.Join(";", Enumerable.Range(1, MaxPipeIndex).Select(Function(i) "P" & PipeObj(i).Number & If(Doc.Contains(PipeObj(i).GoPipe), "", "?"))) & "|" &
               Doc.Cast(Of Northwoods.Go.GoObject).Count(Function(o) o IsNot WorkspacePrePasteObject)
    End Function

    ' Edit > Paste of a copied pipe and its junctions, then Undo, then Redo, each
    ' leaves the model as it was before that step, with no message.
    <Test>
    Public Sub PasteThenUndoThenRedo()
        BuildOnePipeModel()
        Dim Before As String = ModelState()
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.tb_Edit_SelectAll.PerformClick()
                                     FORMMDI.tb_Edit_Copy.PerformClick()
                                     FORMMDI.tb_Edit_Paste.PerformClick()
                                     ' The pasted copy stands over the original: it is dragged clear and its Paste button clicked.
                                     Dim Ghost = WorkspacePrePasteObject
                                     Ghost.Top += 300
                                     Ghost.OfType(Of Northwoods.Go.GoButton).First(Function(B) B.Text.Trim = "Paste").OnSingleClick(Nothing, FORMWorkspace.DiagramWS)
                                 End Sub)
        Dim Pasted As String = ModelState()
        Assert.That(Log.Messages, [Is].Empty, "paste")
        Assert.That({MaxJctIndex, MaxPipeIndex}, [Is].EqualTo({4, 2}))
        Log = RunWithDialogs(Sub() FORMMDI.tb_Workspace_Undo.PerformClick())
        Assert.That(Log.Messages, [Is].Empty, "undo")
        Assert.That(ModelState(), [Is].EqualTo(Before))
        Log = RunWithDialogs(Sub() FORMMDI.tb_Workspace_Redo.PerformClick())
        Assert.That(Log.Messages, [Is].Empty, "redo")
        Assert.That(ModelState(), [Is].EqualTo(Pasted))
    End Sub

    ' Edit > Duplicate Special with an increment of 10 (Workspace_Mod.WorkspaceDup.vb) of a
    ' takeoff pump J3 (category 2) alone, its takeoff junction J1 left unselected: the copy J13 is made
    ' with no error and keeps J1 as its takeoff junction.
    <Test>
    Public Sub DuplicateSpecialOfTakeoffPumpAloneKeepsItsTakeoffJunction()
        BuildOnePipeModel()
        Assert.That(New AFTAPI.AFTAPIService().AFTAPIAddJctByCoords(JunctionTypeEnum.PUMP, 3, 300, 400), [Is].Empty)
        Dim Pump = JctObj(JctTagRegister.GetObjIndexFromTag(3))
        Pump.JPump.PumpCategory = 2
        Pump.JPump.UpstreamJctForTakeoffCalcs = 1
        Pump.JPump.DownstreamJctForTakeoffCalcs = -1
        FORMWorkspace.DiagramWS.Selection.Select(Pump.GoJunction.Image)
        FORMWorkspace.vw_ObjectSingleClicked(FORMWorkspace.DiagramWS, New Northwoods.Go.GoObjectEventArgs(Pump.GoJunction.Image, New Northwoods.Go.GoInputEventArgs()))
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Edit_DuplicateSpecial.PerformClick(),
            Function(F)
                Dim D = TryCast(F, DuplicateSpecial_Form)
                If D Is Nothing Then Return False
                D.CHK_Increment.Checked = True
                D.CMB_Increment.Text = "10"
                AnswerNested(Sub() D.BTN_OK.PerformClick())
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(JctTagRegister.GetObjIndexFromTag(13), [Is].GreaterThan(0))
        Assert.That(JctObj(JctTagRegister.GetObjIndexFromTag(13)).JPump.UpstreamJctForTakeoffCalcs, [Is].EqualTo(1))
    End Sub

    ' ActionSet.vb: Rotate Icon Right on a junction, then Undo, then Redo, leaves the icon
    ' rotated right as it was before the Undo.
    <Test>
    Public Sub RotateIconThenUndoThenRedo()
        BuildOnePipeModel()
        Dim Jct = JctObj(1).GoJunction
        FORMWorkspace.DiagramWS.Selection.Select(Jct)
        FORMWorkspace.vw_ObjectSingleClicked(FORMWorkspace.DiagramWS, New Northwoods.Go.GoObjectEventArgs(Jct, New Northwoods.Go.GoInputEventArgs()))
        ' A junction with no rotation of its own shows its type's default.
        Dim Shown = Function() If(JctObj(1).IconRotation < 0, ToolboxData(JctObj(1).JctType).UserDefaultRotation, JctObj(1).IconRotation)
        Dim Before As Integer = Shown()
        Assert.That(RunWithDialogs(Sub() FORMMDI.tb_Workspace_RotateIconsRight.PerformClick()).Messages, [Is].Empty, "rotate")
        Dim Rotated As Integer = Shown()
        Assert.That(Rotated, [Is].Not.EqualTo(Before))
        Assert.That(RunWithDialogs(Sub() FORMMDI.tb_Workspace_Undo.PerformClick()).Messages, [Is].Empty, "undo")
        Assert.That(Shown(), [Is].EqualTo(Before), "after undo")
        Assert.That(RunWithDialogs(Sub() FORMMDI.tb_Workspace_Redo.PerformClick()).Messages, [Is].Empty, "redo")
        Assert.That(Shown(), [Is].EqualTo(Rotated), "after redo")
    End Sub

    ' Edit > Delete of a visible pipe (one whose number no junction has) deletes
    ' it with no prompt about hidden objects.
    <Test>
    Public Sub VisiblePipeDeletedWithoutHiddenObjectsPrompt()
        BuildOnePipeModel()
        Assert.That(New AFTAPI.AFTAPIService().AFTAPIAddPipeByCoords(3, 100, 400, 500, 400), [Is].Empty)
        Dim Pipe = PipeObj(PipeIndexFromTag(3)).GoPipe
        ' The pipe is clicked: the diagram selects it and raises its click.
        FORMWorkspace.DiagramWS.Selection.Select(Pipe)
        FORMWorkspace.vw_ObjectSingleClicked(FORMWorkspace.DiagramWS, New Northwoods.Go.GoObjectEventArgs(Pipe, New Northwoods.Go.GoInputEventArgs()))
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Edit_Delete.PerformClick())
        Assert.That(Log.Shown.OfType(Of General_RadioButtons_Form), [Is].Empty)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(MaxPipeIndex, [Is].EqualTo(1))
    End Sub

    ' In a model with a fluid, an assigned-pressure junction given pressure,
    ' temperature and elevation in its window takes the model's fluid and is defined, so Database >
    ' Add to Library no longer refuses it for lacking required data.
    <Test>
    Public Sub AssignedPressureJunctionWithItsDataIsDefined()
        BuildOnePipeModel()
        ' The model's one fluid, as the Analysis Setup fluid panel leaves it.
        With ComponentData.SystemData
            ReDim .ProjectFluid(1) : .ProjectFluid(1) = New Fluid With {.FluidName = "Air"} : .NumberOfProjectFluids = 1
        End With
        Dim Cancel As Boolean
        FORMWorkspace.WorkspaceJctIndex = 1
        Dim Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
            Function(F)
                Dim A = TryCast(F, AssignedPressure_Form)
                If A Is Nothing Then Return False
                A.CMB_PressureUnits.RENVEVIAListSetSelectedItem("psia", False) : A.TXT_Pressure.Text = "50"
                A.CMB_TemperatureUnits.RENVEVIAListSetSelectedItem("deg. F", False) : A.TXT_Temperature.Text = "70"
                A.CMB_ElevationUnits.RENVEVIAListSetSelectedItem("feet", False) : A.TXT_Elevation.Text = "0"
                A.BTN_OK.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(JctObj(1).Defined, [Is].True)
    End Sub

    ' Graph.vb: renumbering a pipe renames it in a stored transient pipe graph; an entry
    ' with no tail does not take the tail of the entry before it.
    <Test>
    Public Sub RenumberedPipeKeepsTransientGraphEntries()
        BuildOnePipeModel()
        Dim Saved As New Graph_Cls With {.GraphType = GraphData_Form.formusageEnum.formusageTransientWHPipeData}
        Saved.List1.AddRange({"AB000002_1", "AB000001"})
        CurrentGraphSets.Add(Saved)
        Try
            Assert.That(RunWithDialogs(Sub() PipeObj(1).Number = 7).Messages, [Is].Empty)
        Finally
            CurrentGraphSets.Remove(Saved)
        End Try
        Assert.That(Saved.List1, [Is].EqualTo({"AB000002_1", "AB000007"}))
    End Sub

    ' PipeFittingLoss.vb: a special dynamic-K entry (ID 801) adds nothing to the pipe's
    ' K, so a static K of 2.5 beside it stays 2.5.
    <Test>
    Public Sub SpecialDynamicKEntryLeavesPipeKUnchanged()
        BuildOnePipeModel()
        With PipeObj(1).AddLossObj
            .AddNewLoss(FittingLossItem.addlossCatEnum.addlossCatSpecial, 800, 1, 2.5F, -1, 0)
            .AddNewLoss(FittingLossItem.addlossCatEnum.addlossCatSpecial, 801, 1, 0, 0, 0)
        End With
        Assert.That(PipeObj(1).AddLossK(False), [Is].EqualTo(2.5).Within(0.001))
    End Sub

    ' Pipe_Form.InsulationTypeAndRestraint.vb: with the final length blank, showing the elevation graph in
    ' length-along-pipe mode keeps the lengths and elevations entered in the grid.
    <Test>
    Public Sub ElevationGraphKeepsGridWhenFinalLengthBlank()
        BuildOnePipeModel()
        Dim Cells As String = Nothing
        Dim Log = RunWithDialogs(Sub() FORMWorkspace.LIN_Pipe_DblClick(1, 0, 1),
            Function(F)
                If TypeOf F Is QuickGraph_Form Then F.Close() : Return True
                Dim P = TryCast(F, Pipe_Form)
                If P Is Nothing Then Return False
                P.OPT_LengthAlongPipe.Checked = True
                With P.GRD_PipeElev
                    If .Rows < 3 Then .Rows = 3
                    .TextMatrix(1, 1) = "10"
                    .TextMatrix(1, 2) = "5"
                    .TextMatrix(.Rows - 1, 1) = ""
                    AnswerNested(Sub() GetType(Pipe_Form).GetMethod("BTN_ShowElevGraph_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(P, {P.BTN_ShowElevGraph, EventArgs.Empty}))
                    Cells = .TextMatrix(1, 1) & "," & .TextMatrix(1, 2)
                End With
                P.BTN_Cancel.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Cells, [Is].EqualTo("10,5"))
    End Sub

    ' Pipe_Form.DataChecksOnClose.vb: OK with a negative heat transfer area ratio shows the
    ' check's message and keeps the window open, saving nothing.
    <Test>
    Public Sub NegativeHeatTransferAreaRatioKeepsPipeWindowOpen()
        BuildOnePipeModel()
        Dim Saved As Boolean
        Dim Log = RunWithDialogs(Sub() FORMWorkspace.LIN_Pipe_DblClick(1, 0, 1),
            Function(F)
                Dim P = TryCast(F, Pipe_Form)
                If P Is Nothing Then Return False
                P.CMB_Length.RENVEVIAListSetSelectedItem("feet", False)
                P.TXT_Length.Text = "100"
                P.TXT_HTAreaRatio.Text = "-1"
                AnswerNested(Sub() P.BTN_OK.PerformClick())
                Saved = PipeObj(1).LengthTotal > 0
                If Not Saved Then P.BTN_Cancel.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, Has.Some.Contains("Heat Transfer Area Ratio"))
        Assert.That(Saved, [Is].False)
    End Sub

    ' Pipe_Mod.vb: scaling a slurry curve to the same diameter drops both region 0 rows that lie
    ' beyond the laminar/turbulent intersection (x 1.5), keeping the first row.
    <Test>
    Public Sub ScaledCurveDropsEveryLaminarRowBeyondIntersection()
        StartBehindLicenceCheck()
        Dim Base As New RawDataSet
        With Base
            .ResetNumYGroups(2)
            .XUnits = "feet/sec"
            .YUnits(1) = "psia"
            For Each Pt In {({1.0F, 1.0F, 0F}), ({2.0F, 2.0F, 0F}), ({3.0F, 3.0F, 0F}), ({4.0F, 2.0F, 1.0F}), ({5.0F, 2.2F, 1.0F})}
                Dim k As Integer = .AddXYData(Pt(0), Pt(1), 1, 0, False)
                .AddXYData(Pt(0), Pt(2), 2, k, False)
            Next
        End With
        Dim Scaled As RawDataSet = Nothing
        NSLCalcScaledCurve(1.0F, Base, 1.0F, Scaled, 62.4F)
        Assert.That(Enumerable.Range(1, Scaled.NumDataPoints).Select(Function(i) Scaled.XValue(i)), [Is].EqualTo({1, 1.5, 4, 5}).Within(0.001))
    End Sub

End Class
