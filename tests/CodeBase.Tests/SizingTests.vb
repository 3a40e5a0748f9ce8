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

    ' Issue 32: Window > Sizing shows the Objective page; the objective chosen there (perform sizing,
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

    ' Issue 47: Perform Sizing set up on the sizing window's pages as a user does it (P1 of the shipped
    ' steel; pipe weight; P1 sized, from a candidate set of the steel's Sch 40 sizes; continuous
    ' sizing) reaches the optimiser, whose stand-in answers that it could not run: the run ends
    ' through the program's own error path with its message, and the progress window closes.
    <Test>
    Public Sub PerformSizingRunEndsWithTheProgramsOptimiserMessage()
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
                                 ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelSizingMethod)
                                 CType(ShownPage(), SizingMethod_UC).OPT_Continuous.PerformClick()
                                 ' Back to the first step, where the window opens again for later tests.
                                 ClickStep(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelObjective)
                             End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(PipeObj(1).PipeSizeRangeName, [Is].EqualTo("Candidate Set 1"))

        LastProgress = Nothing
        Dim ModelPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "Sizing" & Guid.NewGuid().ToString("N") & ".aro")
        Log = RunWithDialogs(Sub() Assert.That(RunModelBehindLicenceCheck(), [Is].True), AnswerRun(ModelPath))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        ' 1000 ft of 4 inch Sch 40 steel at 490 lbm/ft3 weighs 10,801 lbm.
        Assert.That(LastProgress, Does.StartWith("Convergence Failed: ").And.Contain("Cost of initial design is 10,801 (lbm)").And.EndWith(
                    " | Performing continuous sizing... | Error running the continuous sizing problem in WK dimension. Contact support for assistance."))
        Assert.That(FORMSolutionProgress Is Nothing OrElse Not FORMSolutionProgress.Visible)
        Assert.That(FORMMDI.Enabled, [Is].True, "the main window answers again")
        NewModelClearingOutput()
    End Sub

End Class
