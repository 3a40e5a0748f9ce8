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

End Class
