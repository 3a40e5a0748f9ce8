Imports System.Windows.Forms

''' <summary>
''' Numbers seen by use: the Model Data window's junction tables, a velocity design
''' alert through a run to its line on the velocity profile, and the profile pipe list's None and
''' Invert buttons. Models are built with the program's API and run through the Run command from
''' behind the licence check (SolverStart in SteadyRunTests.vb).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class NumbersSeenByUseTests

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    ' Three assigned pressures (100, 95, 90 psia) and two pipes; Window > Model Data shows
    ' the Assigned Pressure tab, and its table holds each junction's pressure.
    <Test>
    Public Sub ModelDataShowsTheJunctionTable()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 400, 200, "95")
        AddAssignedPressure(Api, 3, 700, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        AddPipe(Api, 2, 2, 3, "1000")
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Window_ModelData.PerformClick())
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Dim Tab = FORMInput.TAB_MDJunctions.TabPages.Cast(Of TabPage).SingleOrDefault(Function(P) CStr(P.Tag) = "4")
        Assert.That(Tab, [Is].Not.Null, "no Assigned Pressure tab")
        Dim Grid = FORMInput.GRDLST_JunctionInput(4)
        Dim Cells As New List(Of String)
        For Row As Integer = 1 To Grid.Rows - 1
            For Col As Integer = 0 To Grid.Cols - 1
                Cells.Add(CStr(Grid.TextMatrix(Row, Col)).Trim)
            Next
        Next
        Assert.That(Cells, Does.Contain("100").And.Contain("95").And.Contain("90"))
    End Sub

    ' Output_Mod.GeneralSolutionControlInfo.vb: the absolute flow tolerance chosen in the Tolerance section of
    ' Analysis > Steady Solution Control, then a model built; Window > Model Data's general list gives
    ' the mass flow rate tolerance once (the Output window's list is written by the same routine).
    <Test>
    Public Sub ModelDataListsTheAbsoluteFlowToleranceOnce()
        Dim Api = NewAirModel()
        Dim OldType As Integer = SolutionData.FlowType
        Dim OldAbs As Single = SolutionData.AbsFlow
        Dim OldUnits As String = SolutionData.FlowUnits
        Try
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_SolutionControl.PerformClick(),
                Function(F As Form)
                    If Not TypeOf F Is AnalysisSetup_Form Then Return False
                    ClickSection(F, "Tolerance")
                    Dim UC As AS_ToleranceUC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_ToleranceUC)().First()
                    UC.OPT_FlowToleranceType_Absolute.Checked = True
                    UC.TXT_Flowrate_Tolerance_Absolute.Text = "0.001"
                    UC.CMB_Flowrate_AbsToleranceUnits.SelectedIndex = UC.CMB_Flowrate_AbsToleranceUnits.FindStringExact("lbm/sec")
                    CType(F.Controls.Find("BTN_OK", True)(0), Button).PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(SolutionData.FlowType, [Is].EqualTo(0))
            AddAssignedPressure(Api, 1, 100, 200, "100")
            AddAssignedPressure(Api, 2, 500, 200, "90")
            AddPipe(Api, 1, 1, 2, "1000")
            Log = RunWithDialogs(Sub() FORMMDI.tb_Window_ModelData.PerformClick())
            Assert.That(Log.Failure, [Is].Null)
            Dim Lines As List(Of String) = FORMInput.LST_GeneralInput.Items.Cast(Of Object)().Select(Function(I) CStr(I)).ToList()
            Assert.That(Lines.Where(Function(L) L.StartsWith("Mass Flow Rate Tolerance")).Count(), [Is].EqualTo(1), String.Join(" | ", Lines))
        Finally
            SolutionData.FlowType = OldType
            SolutionData.AbsFlow = OldAbs
            SolutionData.FlowUnits = OldUnits
            FORMMDI.tb_Window_Workspace.PerformClick()
        End Try
    End Sub

    ' Bill of Materials in Window > Model Data: pipes without a material are grouped by diameter,
    ' so a 4 in and a 6 in pipe each give a group of one segment, the last one too.
    <Test>
    Public Sub BillOfMaterialsListsEachDiameterGroup()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 400, 200, "95")
        AddAssignedPressure(Api, 3, 700, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        AddPipe(Api, 2, 2, 3, "1000")
        Assert.That(Api.AFTAPISetPipeValue(2, AFTAPIParameters.APIParamPipeInput.ID, "6", "inches"), Does.Contain("<error>None</error>"))
        Dim Items = ShowBillOfMaterials()
        Assert.That(Items, Has.Some.StartsWith("Diameter: 4 ").And.Some.StartsWith("Diameter: 6 "))
        Assert.That(Items.Where(Function(I) I = "Number of Pipe Segments= 1").Count(), [Is].EqualTo(2))
    End Sub

    ' The same two pipes beside an 8 in steel pipe: the steel pipe gets its material group, and the
    ' 4 in and 6 in pipes still their diameter groups.
    <Test>
    Public Sub BillOfMaterialsGroupsByDiameterBesideAPipeWithMaterial()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 400, 200, "95")
        AddAssignedPressure(Api, 3, 700, 200, "90")
        AddAssignedPressure(Api, 4, 1000, 200, "85")
        AddPipe(Api, 1, 1, 2, "1000")
        AddPipe(Api, 2, 2, 3, "1000")
        AddPipe(Api, 3, 3, 4, "1000")
        For Each Result In {Api.AFTAPISetPipeValue(2, AFTAPIParameters.APIParamPipeInput.ID, "6", "inches"),
                            Api.AFTAPISetPipeValue(3, AFTAPIParameters.APIParamPipeInput.ID, "8", "inches"),
                            Api.AFTAPISetPipeValue(3, AFTAPIParameters.APIParamPipeInput.Material, "Steel")}
            Assert.That(Result, Does.Contain("<error>None</error>"))
        Next
        Dim Items = ShowBillOfMaterials()
        Assert.That(Items, Has.Some.StartsWith("Steel"))
        Assert.That(Items, Has.Some.StartsWith("Diameter: 4 ").And.Some.StartsWith("Diameter: 6 "))
        Assert.That(Items.Where(Function(I) I = "Number of Pipe Segments= 1").Count(), [Is].EqualTo(3))
    End Sub

    ''' <summary>Window > Model Data with the Bill of Materials option of Model Data Control on;
    ''' the lines of its Bill of Materials list.</summary>
    Private Shared Function ShowBillOfMaterials() As List(Of String)
        Dim Saved = MDPref.IncludeBillOfMaterials
        MDPref.IncludeBillOfMaterials = 1
        Try
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Window_ModelData.PerformClick())
            Assert.That(Log.Failure, [Is].Null)
            Return FORMInput.LST_BillOfMaterials.Items.Cast(Of Object).Select(Function(I) CStr(I).Trim).ToList()
        Finally
            MDPref.IncludeBillOfMaterials = Saved
        End Try
    End Function

    ' A pipe alert "velocity at most 50 feet/sec" on P1 (J1 100 psia to J2 90 psia, 1000 ft
    ' of 4 in: 58 to 65 ft/s) is taken at the Design Alert Manager's OK and through a run without a
    ' unit error, and the velocity profile with its Alerts box checked draws the alert at 50.
    <Test>
    Public Sub VelocityAlertIsConvertedAsAVelocityAndDrawn()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Tools_DesignAlerts.PerformClick(),
                                 Function(F As Form)
                                     Dim Manager = TryCast(F, DesignAlertMgr_Form)
                                     If Manager Is Nothing Then Return False
                                     With Manager
                                         .BTN_CreateDesignAlert.PerformClick()
                                         .CMB_AvailableDA.SelectedIndex = .CMB_AvailableDA.RENVEVIAListGetIndex(7) ' Velocity
                                         .CMB_ParamRange.SelectedIndex = 0
                                         .CMB_DAUnits.SelectedIndex = .CMB_DAUnits.FindStringExact("feet/sec")
                                         ' Typed, then left for the units box (LostFocus takes it).
                                         .TXT_DAValue.Focus()
                                         .TXT_DAValue.Text = "50"
                                         .CMB_DAUnits.Focus()
                                         .BTN_SelectPipes_All.PerformClick()
                                         AnswerNested(Sub() .BTN_OK.PerformClick())
                                     End With
                                     Return True
                                 End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Dim Alert = DesignAlertMgr.DesignAlertSet(1).DesignAlertParam(1)
        Assert.That({Alert.Parameter, Alert.Value, Alert.Units}, [Is].EqualTo({7, 50.0F, "feet/sec"}))

        RunToCompletion("VelocityAlert")
        Dim Graph = ShowProfile("Velocity", True)
        Dim Line = Graph.Series.Cast(Of DevExpress.XtraCharts.Series).SingleOrDefault(Function(S) S.Name.EndsWith("(Max)"))
        Assert.That(Line, [Is].Not.Null, "no alert line")
        Assert.That(Line.Points.Cast(Of DevExpress.XtraCharts.SeriesPoint).Select(Function(P) P.Values(0)), [Is].All.EqualTo(50).Within(0.01))
    End Sub

    ' On Graph Results' profile pipe list (J1 100, J2 95, J3 90 psia, P1 and P2 between
    ' them), with P1 checked Invert checks P2 alone, and None then checks none.
    <Test>
    Public Sub PipeListNoneAndInvertDoWhatTheySay()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 400, 200, "95")
        AddAssignedPressure(Api, 3, 700, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        AddPipe(Api, 2, 2, 3, "1000")
        RunToCompletion("PipeList")
        Dim Checked = Function() FORMGraphData.chklst_ProfilePipes.CheckedIndices.Cast(Of Integer).ToArray()
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.tb_Window_GraphResults.PerformClick()
                                     With FORMGraphData
                                         .tab_Specs.SelectedTabPage = .tab_Profile
                                         .chklst_ProfilePipes.SetItemChecked(0, True)
                                         .btn_ProfilePipesSelectList_Invert.PerformClick()
                                         Assert.That(Checked(), [Is].EqualTo({1}), "Invert")
                                         .btn_ProfilePipesSelectList_None.PerformClick()
                                         Assert.That(Checked(), [Is].Empty, "None")
                                     End With
                                 End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
    End Sub

    ' Screen_Cls.vb: Base Area chosen for the Model Data screen table; a screen whose
    ' base area is the upstream pipe's reduced area shows that under Base Area.
    <Test>
    Public Sub ModelDataShowsAScreensReducedBaseArea()
        Dim Api = NewAirModel()
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.SCREEN_LOSS, 1, 100, 200), [Is].Empty)
        JctObj(JctIndexFromTag(1)).JScreen.BaseAreaType = 4
        Const BaseAreaParam As Integer = 110 ' Screen_Cls.jctscreenlistItems.jctscreenlistBaseArea
        AllJctTypeObj.JScreen.SetJctTypeMDParam(BaseAreaParam, True)
        Try
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Window_ModelData.PerformClick())
            Assert.That(Log.Failure, [Is].Null)
            Dim Grid = FORMInput.GRDLST_JunctionInput(JunctionTypeEnum.SCREEN_LOSS)
            Dim Col = Enumerable.Range(0, Grid.Cols).First(Function(C) CStr(Grid.TextMatrix(0, C)) = "Base Area")
            Assert.That(CStr(Grid.TextMatrix(1, Col)).Trim, [Is].EqualTo("Upstream Pipe Reduced"))
        Finally
            AllJctTypeObj.JScreen.SetJctTypeMDParam(BaseAreaParam, False)
            FORMMDI.tb_Window_Workspace.PerformClick()
        End Try
    End Sub

End Class

''' <summary>Graph Results' profile of the run's first pipes, as SteadyRunTests draws it.</summary>
Friend Module ProfileGraph

    ''' <summary>
    ''' Window > Graph Results, its Profile page, the parameter cell set to Parameter (and its
    ''' Alerts cell checked when asked), the first Pipes pipes checked (P1 alone unless told), Generate;
    ''' returns the chart drawn.
    ''' </summary>
    Friend Function ShowProfile(ByVal Parameter As String, ByVal Alerts As Boolean, Optional ByVal Pipes As Integer = 1) As DevExpress.XtraCharts.ChartControl
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.tb_Window_GraphResults.PerformClick()
                                     FORMGraphData.tab_Specs.SelectedTabPage = FORMGraphData.tab_Profile
                                     With FORMGraphData.tvw_ProfileParameters
                                         .tvw_Params.FocusedNode = .tvw_Params.Nodes(0)
                                         .tvw_Params.FocusedColumn = .clParameter
                                         .tvw_Params.ShowEditor()
                                         Dim Editor = CType(.tvw_Params.ActiveEditor, ComboBox)
                                         Editor.SelectedIndex = Editor.FindStringExact(Parameter)
                                         .tvw_Params.CloseEditor()
                                         If Alerts Then .tvw_Params.Nodes(0).SetValue(.clDesignAlerts, True)
                                     End With
                                     For i As Integer = 0 To Pipes - 1
                                         FORMGraphData.chklst_ProfilePipes.SetItemChecked(i, True)
                                     Next
                                     FORMGraphData.btn_Apply.PerformClick()
                                 End Sub, Nothing)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Return FORMGraph.GetGraphs().Single().GRA_Data
    End Function

End Module
