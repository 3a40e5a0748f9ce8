Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The sizing window (Window > Sizing) from behind the licence check. The sizing module's
''' check-out is licence machinery: the tests set its flag and mode themselves, as the module
''' window does once the module is checked out.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SizingTests

    Private mLevel As Integer
    Private mCategory As optobjCategoryEnum

    <SetUp>
    Public Sub TurnOnSizing()
        StartBehindLicenceCheck()
        mLevel = OptimizationData.OptimizeLevel
        mCategory = OptimizationData.ObjectiveCategory
        ANSEnabled = True
        FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork
        ChangeMenus(CInt(FORMMDI.PrimaryWindowActive))
    End Sub

    <TearDown>
    Public Sub TurnOffSizing()
        FORMMDI.SetActiveForm(FORMWorkspace)
        ANSEnabled = False
        FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable
        ChangeMenus(CInt(FORMMDI.PrimaryWindowActive))
        ' Later tests find the model's sizing level and objective as they were.
        OptimizationData.OptimizeLevel = mLevel
        OptimizationData.ObjectiveCategory = mCategory
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
    End Sub

    ' The page the sizing window shows now.
    Private Shared Function ShownPage() As Control
        Return FORMSizingPanel.SplitContainerControl1.Panel1.Controls.OfType(Of UserControl).SingleOrDefault()
    End Function

    ' Clicks a step button of the sizing window's strip, as the mouse does.
    Private Shared Sub ClickStep(ByVal StepButton As SizingConfigPanel_Form.sizingpanelButtonsEnum)
        Dim Button As Object = FORMSizingPanel.PNL_SizingButtonPanel.Buttons(StepButton)
        Dim Shown As Control = FORMSizingPanel.PNL_SizingButtonPanel.Controls.Cast(Of Control).Single(Function(C) C.Tag Is Button)
        Assert.That(Shown.Visible AndAlso Shown.Enabled, [Is].True, "step button " & StepButton.ToString() & " can't be clicked")
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Shown, {EventArgs.Empty})
    End Sub

    ' Window > Sizing shows the Objective page; the objective chosen there (perform sizing,
    ' for pipe weight) reaches the model's sizing data; the Size/Cost Assignments and Assign Cost
    ' Libraries steps show their pages, the step clicked being the one step checked.
    <Test>
    Public Sub SizingWindowShowsItsPagesAndTheObjectiveReachesSizingData()
        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Window_Sizing.PerformClick())
        Assert.That(Log.Failure, [Is].Null)
        Dim Objective As SizingObjective_UC = TryCast(ShownPage(), SizingObjective_UC)
        Assert.That(Objective, [Is].Not.Null, "no objective page")

        Log = RunWithDialogs(Sub()
                                 Objective.OPT_Size.PerformClick()
                                 Objective.OPT_Obj_PipeWeight.PerformClick()
                             End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(OptimizationData.OptimizeLevel, [Is].GreaterThanOrEqualTo(optlevelEnum.optlevelContinous))
        Assert.That(OptimizationData.ObjectiveCategory, [Is].EqualTo(optobjCategoryEnum.optobjCatEngineering))
        Assert.That(OptimizationData.ObjectiveCostType(1), [Is].EqualTo(optobjCostTypeEnum.optobjCostTypePipeWeight))

        Log = RunWithDialogs(Sub() ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelSizeCostAssignments))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(ShownPage(), [Is].InstanceOf(Of SizingCostAssignments_UC))
        Log = RunWithDialogs(Sub() ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelCostDB))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(ShownPage(), [Is].InstanceOf(Of SizingCostDatabase_UC))
        Assert.That(FORMSizingPanel.PNL_SizingButtonPanel.Buttons.Where(Function(B) B.Checked).Select(Function(B) CInt(B.Tag)),
                    [Is].EqualTo({CInt(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelCostDB)}))
    End Sub

    ' Clicks a cell of a grid as the mouse does.
    Private Shared Sub ClickCell(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Row As Integer, ByVal Col As Integer)
        ' A user clicks a grid once it is drawn: on a busy machine the window's layout comes later.
        Dim Until As Date = Now.AddSeconds(30)
        While Grid.ClientSize.Height = 0 AndAlso Now < Until
            Application.DoEvents()
        End While
        Dim Cell As Drawing.Rectangle = Grid.GetCellRect(Row, Col)
        For Each Name In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid,
                {New MouseEventArgs(If(Name = "OnMouseMove", MouseButtons.None, MouseButtons.Left), 1, Cell.Left + Cell.Width \ 2, Cell.Top + Cell.Height \ 2, 0)})
        Next
    End Sub

    ' Perform Sizing set up on the sizing window's pages as a user does it (P1 of the
    ' shipped steel, 4 in Sch 40; pipe weight; P1 sized from a candidate set of the steel's Sch 40
    ' sizes; a design requirement on P1, mass flow at least Flow lbm/s; continuous or discrete
    ' sizing), then Analysis > Run; returns the run's log.
    Private Function SizeP1ForAFlowOf(ByVal Flow As Integer, ByVal Discrete As Boolean, Optional ByVal BeforeRun As Action = Nothing) As DialogLog
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        FORMWorkspace.WorkspacePipeIndex = 1
        Dim Pick = Sub(Box As RENVEVIAComboBox, Name As String) Box.SelectedIndex = Box.RENVEVIAList.Select(Function(Item) Item.Name).ToList().IndexOf(Name)
        Dim Log As DialogLog = RunWithDialogs(Sub() OpenSpecWindow(0, 0),
            Function(F)
                Dim PipeWindow = TryCast(F, Pipe_Form)
                If PipeWindow Is Nothing Then Return False
                Pick(PipeWindow.CMB_Material, "Steel")
                Pick(PipeWindow.CMB_Size, "4 inch")
                Pick(PipeWindow.CMB_Type, "Sch 40")
                PipeWindow.BTN_OK.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)

        Log = RunWithDialogs(Sub()
                                 FORMMDI.tb_Window_Sizing.PerformClick()
                                 CType(ShownPage(), SizingObjective_UC).OPT_Size.PerformClick()
                                 CType(ShownPage(), SizingObjective_UC).OPT_Obj_PipeWeight.PerformClick()
                                 ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelSizeCostAssignments)
                                 Dim Assignments As SizingCostAssignments_UC = CType(ShownPage(), SizingCostAssignments_UC)
                                 Assignments.BTN_Select_All.PerformClick()
                                 CType(Assignments.Controls.Find("BTN_AlwaysInclude", True)(0), Button).PerformClick()
                                 ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelCandidateSets)
                             End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Dim Sets As SizingCandidateSets_UC = CType(ShownPage(), SizingCandidateSets_UC)
        Log = RunWithDialogs(Sub() Sets.BTN_NewSet.PerformClick(),
            Function(F)
                If TypeOf F Is General_Textbox_Form Then
                    CType(F, General_Textbox_Form).BTN_OK.PerformClick()
                    Return True
                End If
                Dim Create = TryCast(F, CreateCandidateSet_Form)
                If Create Is Nothing Then Return False
                Pick(Create.CMB_PipeMaterials, "Steel")
                Create.TVW_MaterialSizes.SelectedNode = Create.TVW_MaterialSizes.Nodes.Cast(Of TreeNode).Single(Function(N) N.Text = "Sch 40")
                Create.BTN_Add.PerformClick()
                Create.BTN_OK.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        ' The set is assigned from its button's menu; a click on a menu item raises the menu's
        ' ItemClicked, which Mono's PerformClick does not.
        Log = RunWithDialogs(Sub()
                                 Sets.BTN_Select_All.PerformClick()
                                 GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Sets.mCandSetList,
                                     {New ToolStripItemClickedEventArgs(Sets.mCandSetList.Items.Cast(Of ToolStripItem).Single(Function(I) I.Text = "Candidate Set 1"))})
                                 ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelDesignRequirements)
                             End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(PipeObj(1).PipeSizeRangeName, [Is].EqualTo("Candidate Set 1"))

        Dim Requirements = CType(ShownPage(), SizingDesignRequirements_UC)
        Log = RunWithDialogs(Sub() Requirements.BTN_NewDR.PerformClick(),
            Function(F)
                If Not TypeOf F Is General_Textbox_Form Then Return False
                CType(F, General_Textbox_Form).BTN_OK.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        ' The requirement's row: its parameter, minimum and units picked from their cells' lists
        ' (the parameter's cell clicked twice, whose mouse-down notes the parameter it replaces),
        ' its value typed; then its box in P1's row of the application grid, all rows shown.
        Log = RunWithDialogs(Sub()
                                 Dim Grid = Requirements.GRD_DesignRequirements
                                 For Each Choice In {({"2", "Mass Flow Rate"}), ({"4", "Minimum"}), ({"6", "lbm/sec"})}
                                     If Choice(0) = "2" Then
                                         ClickCell(Grid, 1, 2)
                                         ClickCell(Grid, 1, 2)
                                     Else
                                         Grid.StartEditing(1, CInt(Choice(0)))
                                     End If
                                     Requirements.CMB_DesignReqEditor.SelectedIndex = Requirements.CMB_DesignReqEditor.FindStringExact(Choice(1))
                                     GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Requirements.CMB_DesignReqEditor, {EventArgs.Empty})
                                     Grid.FinishEditing(False)
                                 Next
                                 Grid.StartEditing(1, 5)
                                 Grid.Controls.OfType(Of TextBox)().Single(Function(Box) Box.Visible).Text = CStr(Flow)
                                 Grid.FinishEditing(False)
                                 Requirements.OPT_DisplayDRApplication_All.PerformClick()
                                 Dim Application = Requirements.GRD_DesignReqApplication
                                 ClickCell(Application, Enumerable.Range(1, Application.Rows - 1).Single(Function(Row) CInt(Application.RowData(Row)) = 1), 1)
                                 ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelSizingMethod)
                                 If Discrete Then
                                     CType(ShownPage(), SizingMethod_UC).OPT_Discrete.PerformClick()
                                 Else
                                     CType(ShownPage(), SizingMethod_UC).OPT_Continuous.PerformClick()
                                 End If
                                 ' Back to the first step, where the window opens again for later tests.
                                 ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective)
                             End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(PipeObj(1).NumConstraints, [Is].EqualTo(1))
        With PipeConstraints.ConstraintSet(1)
            Assert.That({.NumConstraintParams, .ConstraintValue(1), .ConstraintUnits(1)}, [Is].EqualTo({1, Flow, "lbm/sec"}))
        End With

        If BeforeRun IsNot Nothing Then BeforeRun()
        LastProgress = Nothing
        Dim ModelPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "Sizing" & Guid.NewGuid().ToString("N") & ".aro")
        Return RunWithDialogs(Sub() Assert.That(RunModelBehindLicenceCheck(), [Is].True), AnswerRun(ModelPath))
    End Function

    ' Continuous sizing meets the requirement at the least weight: for 3 lbm/s
    ' P1's inner diameter 4.234 in (by hand: isothermal Darcy-Weisbach with Colebrook), its flow
    ' 3 lbm/s within the violated-requirement tolerance (0.003, 1 % over it allowed), its weight
    ' above the 10,801 lbm of the 4 in start (1000 ft of 4 inch Sch 40 steel at 490 lbm/ft3),
    ' which passes 2.63 lbm/s.
    <Test>
    Public Sub ContinuousSizingMeetsTheDesignRequirement()
        Dim Log = SizeP1ForAFlowOf(3, False)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(LastProgress, Does.StartWith("Solution Progress - Continuous Sizing Complete: ").And.Contain("Cost of initial design is 10,801 (lbm)"))
        Assert.That(PipeObj(1).IDFeet(diaChangeEnum.diaSolver) * 12, [Is].EqualTo(4.234).Within(0.5).Percent)
        Assert.That(OutputValue(New AFTAPI.AFTAPIService().AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec")), [Is].GreaterThanOrEqualTo(3 * (1 - 0.003 * 1.01)))
        Assert.That(Double.Parse(GetBestObjective(1), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture), [Is].GreaterThan(10801))
        NewModelClearingOutput()
    End Sub

    ' Discrete sizing gives P1 the smallest Sch 40 size of the set that passes
    ' 2 lbm/s: 4 in, 2.629 lbm/s by hand (the set's next size down, 2 in, passes far less).
    <Test>
    Public Sub DiscreteSizingTakesTheSmallestSizeThatMeetsTheRequirement()
        Dim Log = SizeP1ForAFlowOf(2, True)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(LastProgress, Does.StartWith("Solution Progress - Discrete Sizing Complete: ").And.Contain("Performing discrete sizing..."))
        Assert.That(PipeObj(1).SolverSize & " " & PipeObj(1).SolverMaterialType, [Is].EqualTo("4 inch Sch 40"))
        Assert.That(OutputValue(New AFTAPI.AFTAPIService().AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec")), [Is].EqualTo(2.629).Within(0.5).Percent)
        NewModelClearingOutput()
    End Sub

    ' Optimization_Mod.CommonSizeGroups.vb: P1 and P2 moved into a new common size group on the
    ' Size/Cost Assignments page are linked (one the group's basis, the other to it); the sizing
    ' window's Undo takes both out of the group again and leaves neither linked.
    <Test>
    Public Sub UndoingAMoveIntoACommonSizeGroupUnlinksThePipes()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddAssignedPressure(Api, 3, 900, 200, "80")
        AddPipe(Api, 1, 1, 2, "1000")
        AddPipe(Api, 2, 2, 3, "1000")
        Dim Assignments As SizingCostAssignments_UC = Nothing
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.tb_Window_Sizing.PerformClick()
                                     ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective)
                                     CType(ShownPage(), SizingObjective_UC).OPT_Size.PerformClick()
                                     CType(ShownPage(), SizingObjective_UC).OPT_Obj_PipeWeight.PerformClick()
                                     ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelSizeCostAssignments)
                                     Assignments = CType(ShownPage(), SizingCostAssignments_UC)
                                     Assignments.BTN_Select_All.PerformClick()
                                     CType(Assignments.Controls.Find("BTN_AlwaysInclude", True)(0), Button).PerformClick()
                                 End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Log = RunWithDialogs(Sub() Assignments.BTN_NewGroup.PerformClick(),
            Function(F)
                If Not TypeOf F Is General_Textbox_Form Then Return False
                CType(F, General_Textbox_Form).TXT_Name.Text = "CSG70"
                CType(F, General_Textbox_Form).BTN_OK.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        ' Move Selected, then the group's entry in its menu.
        Log = RunWithDialogs(Sub()
                                 Assignments.BTN_Select_All.PerformClick()
                                 GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Assignments.BTN_MoveSelected, {EventArgs.Empty})
                                 GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Assignments.mGroupNameList,
                                     {New ToolStripItemClickedEventArgs(Assignments.mGroupNameList.Items.Cast(Of ToolStripItem).Single(Function(I) I.Text = "CSG70"))})
                                 Assignments.mGroupNameList.Close()
                             End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Dim Group As Integer = ComponentData.WkspGroups.GetGroupNameIndex("CSG70", Group_Cls.grouptypeEnum.grouptypeCommonSize)
        Assert.That(ComponentData.WkspGroups.Group(Group).NumPipes, [Is].EqualTo(2))
        Assert.That({PipeObj(1).LinkData, PipeObj(2).LinkData}, [Is].EqualTo({-1, PipeObj(1).Number}))

        ' The sizing window's Undo, then back to the first step, where the window opens again
        ' for later tests.
        Log = RunWithDialogs(Sub()
                                 FORMSizingPanel.BTN_Undo.PerformClick()
                                 ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective)
                             End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(ComponentData.WkspGroups.Group(Group).NumPipes, [Is].EqualTo(0))
        Assert.That({PipeObj(1).LinkData, PipeObj(2).LinkData}, [Is].EqualTo({0, 0}))
        NewModelClearingOutput()
    End Sub

    ' Optimization_Mod.InitializeDOT.vb: continuous sizing takes its design variable scaling from
    ' its own controls. Goal seek's Desired Design Variable Scaled Values set to 1 in Analysis
    ' Setup, then goal seek ignored: sizing P1, its own setting at 0 as a new model has it (0 or
    ' less: no scaling), runs with the solver's scaling off (IPRM(2) = -1 among the parameters
    ' it used).
    <Test>
    Public Sub ContinuousSizingTakesItsOwnDesignVariableScaling()
        Dim OldGSC As Boolean = GSCEnabled
        Dim OldScale As Double? = Nothing
        Try
            Dim Log = SizeP1ForAFlowOf(3, False,
                Sub()
                    OldScale = GSCData.DOTCtrlData(DOTCtrlEnum.DOTCtrlDVScaleValue).ParamVal
                    GSCEnabled = True
                    Try
                        Dim SetupLog = RunWithDialogs(Sub() FORMMenus.tb_Analysis_GSC_USE.PerformClick())
                        Assert.That(SetupLog.Failure, [Is].Null)
                        SetupLog = InSection(Of AS_GSCNumericalCtrlsUC)("Numerical Controls", Sub(UC) UC.TXT_DVScaledValue.Text = "1")
                        Assert.That(SetupLog.Failure, [Is].Null)
                        SetupLog = RunWithDialogs(Sub() FORMMenus.tb_Analysis_GSC_Ignore.PerformClick())
                        Assert.That(SetupLog.Failure, [Is].Null)
                    Finally
                        GSCEnabled = OldGSC
                    End Try
                    Assert.That(GSCData.DOTCtrlData(DOTCtrlEnum.DOTCtrlDVScaleValue).ParamVal, [Is].EqualTo(1))
                    Assert.That(OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlDVScaleValue).ParamVal, [Is].EqualTo(0))
                End Sub)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(LastProgress, Does.StartWith("Solution Progress - Continuous Sizing Complete: "))
            Assert.That(IPRMSaveContinuous(2), [Is].EqualTo(-1))
            NewModelClearingOutput()
        Finally
            ' Later tests find goal seek's scaling as it was.
            If OldScale.HasValue Then GSCData.DOTCtrlData(DOTCtrlEnum.DOTCtrlDVScaleValue).ParamVal = OldScale.Value
        End Try
    End Sub

    ' SizingDesignRequirements_UC.RenameAndCheckboxes.vb: a general junction design requirement renamed on
    ' the Design Requirements page shows its new name over its own column of the application grid,
    ' column 2 after the junction type column; the type column keeps its title.
    <Test>
    Public Sub RenamingAGeneralJunctionRequirementRenamesItsOwnColumn()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        Dim Recent = FORMSizingPanel.mostRecentDRObjectType
        Try
            Dim Log = RunWithDialogs(Sub()
                                         FORMMDI.tb_Window_Sizing.PerformClick()
                                         ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective)
                                         CType(ShownPage(), SizingObjective_UC).OPT_Size.PerformClick()
                                         ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelDesignRequirements)
                                         Dim Tabs = CType(ShownPage(), SizingDesignRequirements_UC).TBS_DesignRequirementType
                                         Tabs.SelectedTab = Tabs.TabPages("TAB_GeneralJunctions")
                                     End Sub)
            Assert.That(Log.Failure, [Is].Null)
            Dim Requirements = CType(ShownPage(), SizingDesignRequirements_UC)
            ' A new requirement; then its row clicked, which enables Rename, and Rename with
            ' "Renamed" typed.
            Log = RunWithDialogs(Sub() Requirements.BTN_NewDR.PerformClick(), AnswerName())
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Log.Messages, [Is].Empty)
            Log = RunWithDialogs(Sub()
                                     ClickCell(Requirements.GRD_DesignRequirements, 1, 1)
                                     GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Requirements.GRD_DesignRequirements, {EventArgs.Empty})
                                     Requirements.BTN_RenameDR.PerformClick()
                                 End Sub, AnswerName("Renamed"))
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Log.Messages, [Is].Empty)
            Assert.That(JctConstraints.ConstraintSet(1).SetName, [Is].EqualTo("Renamed"))
            With Requirements.GRD_DesignReqApplication
                Assert.That({CStr(.TextMatrix(0, 1)), CStr(.TextMatrix(0, 2))}, [Is].EqualTo({"Junction" & vbCrLf & "Type", "Renamed"}))
            End With
        Finally
            ' Later tests open the page on the pipes as before, from the first step.
            FORMSizingPanel.mostRecentDRObjectType = Recent
            RunWithDialogs(Sub() ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective))
        End Try
        NewModelClearingOutput()
    End Sub

    ' The Candidate Sets page of a new model with P1 sized, holding one candidate set of the
    ' shipped steel's Sch 40 sizes for each name, made with New Set as a user does it.
    Private Function CandidateSetsPageWith(ByVal ParamArray Names() As String) As SizingCandidateSets_UC
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.tb_Window_Sizing.PerformClick()
                                     ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective)
                                     CType(ShownPage(), SizingObjective_UC).OPT_Size.PerformClick()
                                     CType(ShownPage(), SizingObjective_UC).OPT_Obj_PipeWeight.PerformClick()
                                     ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelSizeCostAssignments)
                                     Dim Assignments As SizingCostAssignments_UC = CType(ShownPage(), SizingCostAssignments_UC)
                                     Assignments.BTN_Select_All.PerformClick()
                                     CType(Assignments.Controls.Find("BTN_AlwaysInclude", True)(0), Button).PerformClick()
                                     ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelCandidateSets)
                                 End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Dim Sets As SizingCandidateSets_UC = CType(ShownPage(), SizingCandidateSets_UC)
        For Each Name In Names
            Log = RunWithDialogs(Sub() Sets.BTN_NewSet.PerformClick(),
                Function(F)
                    If AnswerName(Name)(F) Then Return True
                    Dim Create = TryCast(F, CreateCandidateSet_Form)
                    If Create Is Nothing Then Return False
                    Create.CMB_PipeMaterials.SelectedIndex = Create.CMB_PipeMaterials.RENVEVIAList.Select(Function(Item) Item.Name).ToList().IndexOf("Steel")
                    Create.TVW_MaterialSizes.SelectedNode = Create.TVW_MaterialSizes.Nodes.Cast(Of TreeNode).Single(Function(N) N.Text = "Sch 40")
                    Create.BTN_Add.PerformClick()
                    Create.BTN_OK.PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
        Next
        Return Sets
    End Function

    ' Clicks the name of candidate set SetIndex on the Candidate Sets page, selecting it.
    Private Shared Sub SelectCandidateSet(ByVal Sets As SizingCandidateSets_UC, ByVal SetIndex As Integer)
        Dim Grid = Sets.GRD_CandidateSets
        ClickCell(Grid, Enumerable.Range(1, Grid.Rows - 1).First(Function(Row) CInt(Grid.RowData(Row)) = SetIndex), 0)
    End Sub

    ' SizingCandidateSets_UC.vb: a candidate set that no pipe uses, deleted on the
    ' Candidate Sets page, marks the model changed, so the deletion is not lost unsaved.
    <Test>
    Public Sub DeletingAnUnusedCandidateSetMarksTheModelChanged()
        Dim Sets = CandidateSetsPageWith("Unused Set")
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Dim Log = RunWithDialogs(Sub()
                                     SelectCandidateSet(Sets, 1)
                                     Sets.BTN_DeleteSet.PerformClick()
                                 End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(NumberOfProjectPipeSizeRanges, [Is].EqualTo(0))
        Assert.That(ModelSavedFlag, [Is].Not.EqualTo(ModelSaveFlagEnum.modelIsSaved))
        ' Back to the first step, where the window opens again for later tests.
        Log = RunWithDialogs(Sub() ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective))
        Assert.That(Log.Failure, [Is].Null)
        NewModelClearingOutput()
    End Sub

    ' SizingCandidateSets_UC.vb: renaming a candidate set to the name of another is
    ' refused with a message, as New Set refuses it; both sets keep their own names.
    <Test>
    Public Sub RenamingACandidateSetToAnotherSetsNameIsRefused()
        Dim Sets = CandidateSetsPageWith("Set A", "Set B")
        Dim Log = RunWithDialogs(Sub()
                                     SelectCandidateSet(Sets, 1)
                                     Sets.BTN_RenameSet.PerformClick()
                                 End Sub, AnswerName("Set B"))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(String.Join(" | ", Log.Messages), Does.Contain("A Candidate Set with the name Set B already exists."))
        Assert.That({PipeSizeRange(1).Name, PipeSizeRange(2).Name}, [Is].EqualTo({"Set A", "Set B"}))
        ' Back to the first step, where the window opens again for later tests.
        Log = RunWithDialogs(Sub() ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective))
        Assert.That(Log.Failure, [Is].Null)
        NewModelClearingOutput()
    End Sub

    ' CreateCandidateSet_Form.vb: a candidate set edited with Edit Set, one size deleted and no
    ' size left selected, keeps the edit on OK.
    <Test>
    Public Sub EditingACandidateSetWithNoSizeSelectedKeepsTheEdit()
        Dim Sets = CandidateSetsPageWith("Set A")
        Dim Sizes As Integer = PipeSizeRange(1).NumDiscreteSizes
        Assert.That(Sizes, [Is].GreaterThan(1))
        Dim Log = RunWithDialogs(Sub()
                                     SelectCandidateSet(Sets, 1)
                                     Sets.BTN_EditSet.PerformClick()
                                 End Sub,
            Function(F)
                Dim Create = TryCast(F, CreateCandidateSet_Form)
                If Create Is Nothing Then Return False
                Create.LST_PipeDataSet.SetSelected(0, True)
                Create.BTN_Select_Delete.PerformClick()
                Create.BTN_Select_None.PerformClick()
                Assert.That(Create.LST_PipeDataSet.SelectedIndex, [Is].EqualTo(-1))
                Create.BTN_OK.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(PipeSizeRange(1).NumDiscreteSizes, [Is].EqualTo(Sizes - 1))
        ' Back to the first step, where the window opens again for later tests.
        Log = RunWithDialogs(Sub() ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective))
        Assert.That(Log.Failure, [Is].Null)
        NewModelClearingOutput()
    End Sub

    ' ActionSet.vb: J4, a dependent design case copy of pump J2 (as Duplicate Special makes it),
    ' follows J2 into material max cost group MCG A and then into MCG B, each move a change of its
    ' own as the Size/Cost Assignments grid makes it; the sizing window's Undo puts J4 back in
    ' MCG A and gives it MCG A as its max cost group.
    <Test>
    Public Sub UndoingAJunctionsMaxCostGroupMoveRestoresItsGroup()
        Dim Api = ModelWithJunction(JunctionTypeEnum.PUMP, "90")
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PUMP, 4, 400, 400), [Is].Empty)
        Dim Copy As Integer = JctTagRegister.GetObjIndexFromTag(4)
        Dim GroupType = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial
        OptimizationData.DependentDesignJctMgr.AddDDCJct(2, Copy)
        Try
            Assert.That(ComponentData.WkspGroups.AddGroup("MCG A", GroupType) And ComponentData.WkspGroups.AddGroup("MCG B", GroupType))
            Dim A As Integer = ComponentData.WkspGroups.GetGroupNameIndex("MCG A", GroupType)
            Dim B As Integer = ComponentData.WkspGroups.GetGroupNameIndex("MCG B", GroupType)
            For Each Move In {({-1, A}), ({A, B})}
                SetMCGOnSingleJunction(JctTagRegister.GetObjIndexFromTag(2), Move(0), Move(1), GroupType, optobjCostTypeEnum.optobjCostTypeMaterial, False, True)
                UndoRedoManager.FinalizeUndoSet(False)
            Next
            Assert.That(JctObj(Copy).GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial), [Is].EqualTo("MCG B"))

            Dim Log = RunWithDialogs(Sub()
                                         FORMMDI.tb_Window_Sizing.PerformClick()
                                         FORMSizingPanel.BTN_Undo.PerformClick()
                                         ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective)
                                     End Sub)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That({ComponentData.WkspGroups.Group(A).IsJctInGroup(4), ComponentData.WkspGroups.Group(B).IsJctInGroup(4)}, [Is].EqualTo({True, False}))
            Assert.That(JctObj(Copy).GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial), [Is].EqualTo("MCG A"))
        Finally
            ' Later models start with no dependent junctions.
            OptimizationData.DependentDesignJctMgr.BaseJct.Remove(2)
        End Try
        NewModelClearingOutput()
    End Sub

    ' MDI_Form.OptionsAndViewMenus.vb: the Color Common Size Groups entry of a group colors its
    ' pipes, a second click on it clears the coloring, and a third colors them again.
    <Test>
    Public Sub ThirdClickOnACommonSizeGroupColorsItAgain()
        NewAirModel()
        Assert.That(ComponentData.WkspGroups.AddGroup("CSG3", Group_Cls.grouptypeEnum.grouptypeCommonSize))
        Dim Group As Integer = ComponentData.WkspGroups.GetGroupNameIndex("CSG3", Group_Cls.grouptypeEnum.grouptypeCommonSize)
        RefreshPipeColorsMenu()
        Dim Modes As New List(Of Integer)
        For Click As Integer = 1 To 3
            FORMMenus.tb_Optimization_ColorLinks.CommandLinks.Cast(Of DevExpress.XtraBars.BarItemLink)().
                Select(Function(L) CType(L.Item, AFTBarButtonItem)).Single(Function(I) CInt(I.UserData) = Group).PerformClick()
            Modes.Add(WorkspacePipeLinkColorMode)
        Next
        Assert.That(Modes, [Is].EqualTo({Group, 0, Group}))
        NewModelClearingOutput()
    End Sub

    ' The pipe's original size, schedule and cost outputs hold the values from before sizing: they
    ' are made active while automated sizing is used (as the module window updates them once
    ' sizing is turned on) and inactive when it is turned off.
    <Test>
    Public Sub OriginalSizeOutputsAreActiveOnlyWhileSizingIsUsed()
        Dim Originals As Integer() = {PipeOutputParameters.OUT_PIPE_ORIG_SIZE, PipeOutputParameters.OUT_PIPE_ORIG_SCH, PipeOutputParameters.OUT_PIPE_ORIG_COST}
        UpdateOutputParamsForANS()
        Dim WhileUsed As List(Of Integer) = Originals.Select(Function(i) ComponentData.PipeOutputParams(i).DisplayStatus).ToList()
        FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable
        UpdateOutputParamsForANS()
        Dim WhenOff As List(Of Integer) = Originals.Select(Function(i) ComponentData.PipeOutputParams(i).DisplayStatus).ToList()
        Dim Active As Integer = OutputParameter.DisplayStatusEnum.displaystatusDefault
        Dim Inactive As Integer = OutputParameter.DisplayStatusEnum.displaystatusInactive
        Assert.That(WhileUsed, [Is].EqualTo({Active, Active, Active}), "while sizing is used")
        Assert.That(WhenOff, [Is].EqualTo({Inactive, Inactive, Inactive}), "when sizing is off")
    End Sub

    ' SizingCostAssignments_UC.GridClickAndSelection.vb: on the Control Valves tab, Edit Grouping's
    ' rename and delete lists hold the control valves' max cost groups (they held the general groups).
    <Test>
    Public Sub ControlValveGroupingListsTheirMaxCostGroups()
        ModelWithJunction(JunctionTypeEnum.CONTROL_VALVE, "90")
        Assert.That(ComponentData.WkspGroups.AddGroup("General", Group_Cls.grouptypeEnum.grouptypeGeneral) And
                    ComponentData.WkspGroups.AddGroup("CV MCG", Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial))
        Dim Lists As New List(Of String())
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.tb_Window_Sizing.PerformClick()
                                     ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective)
                                     CType(ShownPage(), SizingObjective_UC).OPT_Size.PerformClick()
                                     CType(ShownPage(), SizingObjective_UC).OPT_Obj_Monetary.PerformClick()
                                     ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelSizeCostAssignments)
                                     Dim Assignments = CType(ShownPage(), SizingCostAssignments_UC)
                                     With CType(Assignments.Controls.Find("TBS_SizeCostAssignmentsType", True)(0), TabControl)
                                         .SelectedTab = .TabPages("TAB_ControlValves")
                                     End With
                                     GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Assignments.BTN_EditGrouping, {EventArgs.Empty})
                                     For Each Menu In {Assignments.mRenameGroup, Assignments.mDeleteGroup}
                                         Lists.Add(Menu.DropDownItems.Cast(Of ToolStripItem).Select(Function(I) I.Text).ToArray())
                                     Next
                                     Assignments.mEditGrouping.Close()
                                     ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective)
                                 End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Lists, [Is].EqualTo({({"CV MCG"}), ({"CV MCG"})}))
        NewModelClearingOutput()
    End Sub

End Class
