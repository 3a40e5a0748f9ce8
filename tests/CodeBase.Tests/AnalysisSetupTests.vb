' Tests of the Analysis Setup window and of its section data classes. The window tests open the
' window from the main window's toolbar inside RunWithDialogs, whose handler finds controls by
' name, opens sections through Label's protected OnClick (called by reflection), and ends with OK
' or Cancel; the assertions then check the model's global data. The data tests build section
' objects directly and compare them with IsEquivalentTo or copy them with CopyMeFrom. All tests
' share the model's global state, so each one puts back what it changed in Finally: it resets a
' value or manager, marks the model saved, or starts a new model with File New.
Imports System.Windows.Forms

''' <summary>
''' Windows Forms windows and controls have to run on a single-threaded apartment thread, so the
''' whole fixture runs in STA.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class AnalysisSetupTests

    ' Analysis > Steady Solution Control opens the Analysis Setup window at its Solution Method
    ' section; a click on the Iterations section shows it, and the maximum iterations typed there
    ' are set in the model on OK, or left as they were on Cancel.
    Private Function SetMaxIterations(ByVal NewValue As Integer, ByVal Button As String) As String
        ' Filled inside the handler and returned, so each caller can check which section the
        ' window opened at before the Iterations click.
        Dim Shown As String = ""
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_SolutionControl.PerformClick(),
            Function(F As Form)
                ' Any other form gets False; the Analysis Setup window is handled once and gets
                ' True.
                If Not TypeOf F Is AnalysisSetup_Form Then Return False
                ' Read before the section click, so it holds the title of the section the window
                ' first opened at.
                Shown = F.Controls.Find("LBL_Title", True)(0).Text
                Dim Header As Label = F.Controls.Find("AccordionControl", True)(0).Controls.OfType(Of Label)().First(Function(L) L.Text.Trim() = "Iterations")
                ' Label has no PerformClick, so its protected OnClick is called by reflection to
                ' act as a click on the header whose trimmed text is Iterations.
                GetType(Label).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Header, {EventArgs.Empty})
                ' The chosen section's user control sits in PNL_SectionUCSpace; First throws, and
                ' so fails the run, if the click did not put the Iterations control there.
                Dim UC As AS_IterationsUC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_IterationsUC)().First()
                UC.TXT_MaxIterations.Text = CStr(NewValue)
                ' Button is the name of the OK or Cancel button, and the cast needs that control
                ' to be a Button.
                CType(F.Controls.Find(Button, True)(0), Button).PerformClick()
                Return True
            End Function)
        ' A null Failure in the returned log is the only sign this helper checks that the run went
        ' through.
        Assert.That(Log.Failure, [Is].Null)
        Return Shown
    End Function

    <Test>
    Public Sub SectionValueKeptOnOK()
        StartBehindLicenceCheck()
        Dim Old As Integer = ComponentData.SolutionData.MaxIterations
        Try
            ' Old + 123 differs from any stored value (short of integer overflow), so the second
            ' assert can only pass if OK stored the typed value.
            Assert.That(SetMaxIterations(Old + 123, "BTN_OK"), [Is].EqualTo("Solution Method"))
            Assert.That(ComponentData.SolutionData.MaxIterations, [Is].EqualTo(Old + 123))
        Finally
            ' Runs even when an assert fails, so later tests see the original maximum iterations
            ' and a model marked saved.
            ComponentData.SolutionData.MaxIterations = Old
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        End Try
    End Sub

    <Test>
    Public Sub CancelKeepsOldValue()
        StartBehindLicenceCheck()
        Dim Old As Integer = ComponentData.SolutionData.MaxIterations
        ' Nothing is put back here, because with Cancel the model value has to stay at Old anyway.
        SetMaxIterations(Old + 456, "BTN_Cancel")
        Assert.That(ComponentData.SolutionData.MaxIterations, [Is].EqualTo(Old))
        Assert.That(FORMMDI.Enabled, [Is].True, "the main window is enabled again after Cancel")
    End Sub

    ' The Parametric Settings button opens the window at its Parametric Study section: a new
    ' study's independent and dependent variables show in its tree, and on OK the model holds them.
    <Test>
    Public Sub ParametricVariablesShowInTreeAndReachModelOnOK()
        StartBehindLicenceCheck()
        ' One entry per root node of the variable tree, each entry that root's child count,
        ' gathered inside the handler while the window is open.
        Dim Children As New List(Of Integer)
        Try
            Dim Log = RunWithDialogs(Sub() FORMMDI.TB_ParaOpenSettings.PerformClick(),
                Function(F As Form)
                    ' Any text-entry window raised along the way is accepted as it stands with its
                    ' OK button.
                    If TypeOf F Is General_Textbox_Form Then
                        CType(F, General_Textbox_Form).BTN_OK.PerformClick()
                        Return True
                    End If
                    If Not TypeOf F Is AnalysisSetup_Form Then Return False
                    Dim UC As AS_ParametricStudyUC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_ParametricStudyUC)().First()
                    AnswerNested(Sub() UC.BTN_NewStudy.PerformClick())
                    UC.TSB_NewIndependent.PerformClick()
                    UC.TSB_NewDependent.PerformClick()
                    ' After one new independent and one new dependent variable, the assert below
                    ' expects two roots with one child each: {1, 1}.
                    For Each Root As DevExpress.XtraTreeList.Nodes.TreeListNode In UC.TREE_Variables.Nodes
                        Children.Add(Root.Nodes.Count)
                    Next
                    CType(F.Controls.Find("BTN_OK", True)(0), Button).PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Children, [Is].EqualTo({1, 1}))
            ' The model's selected study must hold exactly the one independent and one dependent
            ' variable added in the window.
            Dim Study = SolutionUtilitiesData.ParametricStudyManager.SelectedStudy
            Assert.That(Study.Independents.Count, [Is].EqualTo(1))
            Assert.That(Study.Dependents.Count, [Is].EqualTo(1))
        Finally
            ' A fresh manager drops the study made here, whether or not the asserts passed.
            SolutionUtilitiesData.ParametricStudyManager = New CodeBase.Parametric.Manager
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        End Try
    End Sub

    ' A click on the section already shown leaves the status refresh running.
    <Test>
    Public Sub StatusRefreshRunsAfterClickOnShownSection()
        StartBehindLicenceCheck()
        Dim Running As Boolean = False
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_SolutionControl.PerformClick(),
            Function(F As Form)
                If Not TypeOf F Is AnalysisSetup_Form Then Return False
                ' The accordion's Tag is taken as the element already shown, so this clicks the
                ' section that is open now rather than a different one.
                ClickSection(F, CType(CType(F, AnalysisSetup_Form).AccordionControl.Tag, DevExpress.XtraBars.Navigation.AccordionControlElement).Text.Trim())
                ' Read before Cancel closes the window, because the timer's state is only of
                ' interest while the window is still open.
                Running = CType(F, AnalysisSetup_Form).TIM_RefreshStatus.Enabled
                CType(F.Controls.Find("BTN_Cancel", True)(0), Button).PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Running, [Is].True)
    End Sub

    ' A change of the filling gas molecular weight alone makes the cavitation section differ.
    <Test>
    Public Sub FillingGasChangeMakesCavitationSectionDiffer()
        StartBehindLicenceCheck()
        Dim Before As New AnalysisSetup.TransientData
        Dim After As New AnalysisSetup.TransientData
        ' Two default setups that differ only by one unit of filling gas molecular weight.
        After.bhk.FillingGasMolecularWeight = Before.bhk.FillingGasMolecularWeight + 1
        Assert.That(After.IsEquivalentTo(Before, AnalysisSetup.Section.Cavitation), [Is].False)
    End Sub

    ' Two setups without project fluids have the same viscosity model section.
    <Test>
    Public Sub SetupsWithoutProjectFluidsHaveSameViscosityModel()
        StartBehindLicenceCheck()
        Dim Before As New AnalysisSetup.FluidPropertiesData
        Dim After As New AnalysisSetup.FluidPropertiesData
        ' Both setups get zero project fluids, so the comparison of the viscosity model section
        ' has no fluid data that could differ.
        Before.LocalFluidData.NumberOfProjectFluids = 0
        After.LocalFluidData.NumberOfProjectFluids = 0
        Assert.That(After.IsEquivalentTo(Before, AnalysisSetup.Section.ViscosityModel), [Is].True)
    End Sub

    ' The Thermal Link section shows only the on/off choice (links are defined elsewhere): OK there
    ' keeps the model's links and its heat rate tolerance.
    <Test>
    Public Sub ThermalLinksKeptOnOK()
        StartBehindLicenceCheck()
        Dim Manager = SolutionUtilitiesData.HeatExchangerLinkManager
        Try
            ' AddLink gives the index used to reach the new link; the junction tags 3 and 4 are
            ' values the asserts look for afterwards.
            Dim Link = Manager.AddLink()
            Manager(Link).LinkID = Manager.GetLinkIDToUse()
            Manager(Link).FathomJctTag = 3
            Manager(Link).ArrowJctTag = 4
            Manager.RelativeHeatRateTolerance = 0.05
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_SolutionControl.PerformClick(),
                Function(F As Form)
                    If Not TypeOf F Is AnalysisSetup_Form Then Return False
                    ' Its header shows once the Solution Utilities group is opened.
                    Dim Click = Sub(Text As String) GetType(Label).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.Controls.Find("AccordionControl", True)(0).Controls.OfType(Of Label)().First(Function(L) L.Text.Trim().EndsWith(Text)), {EventArgs.Empty})
                    Click("Solution Utilities")
                    Click("Thermal Link")
                    ' Exactly one Thermal Link control has to be shown before OK is pressed.
                    Assert.That(F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_ThermalLinkUC)().Count(), [Is].EqualTo(1))
                    CType(F.Controls.Find("BTN_OK", True)(0), Button).PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Dim Kept = SolutionUtilitiesData.HeatExchangerLinkManager
            ' The manager read after OK must still hold the single link made above, with its tags
            ' and tolerance.
            Assert.That(Kept.NumberofLinks, [Is].EqualTo(1))
            Assert.That(Kept(1).FathomJctTag, [Is].EqualTo(3))
            Assert.That(Kept(1).ArrowJctTag, [Is].EqualTo(4))
            Assert.That(Kept.RelativeHeatRateTolerance, [Is].EqualTo(0.05F))
        Finally
            ' A new manager drops the link made here for the tests that follow.
            SolutionUtilitiesData.HeatExchangerLinkManager = New HeatExchangerLinkManager_Cls()
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        End Try
    End Sub

    ' Fluid.vb: the copy of the fluid section keeps a Bayer liquor project fluid (fluid
    ' type 5) as it is, with its type and name.
    <Test>
    Public Sub FluidSectionCopyKeepsBayerLiquorFluid()
        StartBehindLicenceCheck()
        Dim Source As New ComponentData.SystemProperties
        Source.NumberOfProjectFluids = 1
        ' The array gets indices 0 and 1; the fluid is stored at index 1, to match
        ' NumberOfProjectFluids = 1.
        ReDim Source.ProjectFluid(1)
        Source.ProjectFluid(1) = New Fluid With {.FluidName = "Bayer Liquor", .FluidType = 5}
        Dim Copy As New ComponentData.SystemProperties
        ' The copy is limited to the Fluid section, and the asserts check that the fluid's type 5
        ' and name survive it.
        Copy.CopyMeFrom(Source, AnalysisSetup.Section.Fluid)
        Assert.That(Copy.ProjectFluid(1).FluidType, [Is].EqualTo(5))
        Assert.That(Copy.ProjectFluid(1).FluidName, [Is].EqualTo("Bayer Liquor"))
    End Sub

    ' Same as Parent for a child scenario's Iterations section (shown, then its menu item) resets
    ' relaxation and iterations only: the child's own solution method is kept on OK.
    <Test>
    Public Sub IterationsSameAsParentKeepsTheChildsSolutionMethod()
        PipeEditTests.BuildOnePipeModel()
        Try
            Dim Api As New AFTAPI.AFTAPIService
            Dim BasePath As String = ScenarioMgr.Scenario(1).FullPath
            ' The API calls return text that starts with Error when they fail, so each step is
            ' asserted before the model is relied on.
            Assert.That(Api.AFTAPICreateScenario(BasePath, "Child"), Does.Not.StartWith("Error"))
            Assert.That(Api.AFTAPISetScenario(BasePath & ScenarioMgr.ScenarioPathSeparator & "Child"), Does.Not.StartWith("Error"))
            ' Picks a method other than the current one: 5 becomes 4 and any other value becomes
            ' 5, so a reset to the parent's method would show up.
            Dim Method As Integer = If(ComponentData.SolutionData.SolutionMethod = 5, 4, 5)
            ComponentData.SolutionData.SolutionMethod = Method
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_SolutionControl.PerformClick(),
                Function(F As Form)
                    If Not TypeOf F Is AnalysisSetup_Form Then Return False
                    Dim Header As Label = F.Controls.Find("AccordionControl", True)(0).Controls.OfType(Of Label)().First(Function(L) L.Text.Trim() = "Iterations")
                    GetType(Label).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Header, {EventArgs.Empty})
                    ' The Same as Parent menu's top items are groups, so their drop-down items are
                    ' flattened and the one named Iterations is picked.
                    Dim Item As ToolStripItem = CType(F, AnalysisSetup_Form).mSameAsParent.Items.OfType(Of ToolStripMenuItem)().
                        SelectMany(Function(G) G.DropDownItems.OfType(Of ToolStripItem)()).First(Function(I) I.Text = "Iterations")
                    ' The protected OnDropDownItemClicked of the item's owner is called by
                    ' reflection, as if the user chose that menu entry.
                    GetType(ToolStripDropDownItem).GetMethod("OnDropDownItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Item.OwnerItem, {New ToolStripItemClickedEventArgs(Item)})
                    CType(F.Controls.Find("BTN_OK", True)(0), Button).PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(ComponentData.SolutionData.SolutionMethod, [Is].EqualTo(Method))
        Finally
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
            ' The saved flag is set first, then File New replaces the model and its child
            ' scenario.
            RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
        End Try
    End Sub

    ' Advanced Parameters: User Default shows the relative tolerance stored in the settings file,
    ' and Set as Default stores the one the grid shows.
    <Test>
    Public Sub AdvancedParametersUserDefaultsFollowTheGrid()
        StartBehindLicenceCheck()
        ' The settings file is read as raw bytes so that Finally can put it back exactly, undoing
        ' both writes made by this test.
        Dim Ini As Byte() = IO.File.ReadAllBytes(INI_FileName)
        Dim Shown As String = ""
        Try
            Dim Old As ComponentData.SolutionInfo = ComponentData.SolutionData
            ' 0.007 goes to the settings file through the write; SolutionData is then set back to
            ' Old before the window opens.
            ComponentData.SolutionData.ResistanceTol = 0.007F
            Write_INI_AdvancedSolutionParameters()
            ComponentData.SolutionData = Old
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_AnalysisSetup.PerformClick(),
                Function(F As Form)
                    If Not TypeOf F Is AnalysisSetup_Form Then Return False
                    GetType(Label).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.Controls.Find("AccordionControl", True)(0).Controls.OfType(Of Label)().First(Function(L) L.Text.EndsWith("Miscellaneous")), {EventArgs.Empty})
                    AnswerNested(Sub() ClickSection(F, "Advanced Parameters"))
                    Dim UC As AS_AdvancedControlsUC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_AdvancedControlsUC)().First()
                    ' The row is found before User Default, so the same row is read after that
                    ' click and overwritten before Set as Default.
                    Dim Row As Integer = CommonControls.GridRowForObjIndex(UC.GRD_AdvancedParams, 2, 1)
                    AnswerNested(Sub() UC.BTN_AdvUserDefault.PerformClick())
                    Shown = UC.GRD_AdvancedParams.TextMatrix(Row, CommonConstants.GRD_PARAM_VALUE_COL)
                    UC.GRD_AdvancedParams.TextMatrix(Row, CommonConstants.GRD_PARAM_VALUE_COL) = "0.005"
                    AnswerNested(Sub() UC.BTN_AdvSetAsDefault.PerformClick())
                    CType(F.Controls.Find("BTN_Cancel", True)(0), Button).PerformClick()
                    Return True
                End Function, DialogResult.Yes)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Shown, [Is].EqualTo("0.007"), "the tolerance shown by User Default")
            Dim Stored As New ComponentData.SolutionInfo
            ' Reading into a new SolutionInfo checks what the settings file holds, apart from the
            ' model's own data.
            Read_INI_AdvancedSolutionParameters(Stored)
            Assert.That(Stored.ResistanceTol, [Is].EqualTo(0.005F), "the tolerance stored by Set as Default")
        Finally
            IO.File.WriteAllBytes(INI_FileName, Ini)
        End Try
    End Sub

    ' Environmental Properties in a child scenario: Same as Parent, System Data, shows the parent's
    ' gravity in the panel, and OK keeps it.
    <Test>
    Public Sub EnvironmentalSameAsParentShowsAndKeepsParentValues()
        PipeEditTests.BuildOnePipeModel()
        Try
            Dim Api As New AFTAPI.AFTAPIService
            Dim BasePath As String = ScenarioMgr.Scenario(1).FullPath
            Assert.That(Api.AFTAPICreateScenario(BasePath, "Child"), Does.Not.StartWith("Error"))
            Assert.That(Api.AFTAPISetScenario(BasePath & ScenarioMgr.ScenarioPathSeparator & "Child"), Does.Not.StartWith("Error"))
            ' Right after switching to the child scenario this is taken as the parent's gravity;
            ' the child's value is then moved one unit away from it.
            Dim ParentGravity As Single = ComponentData.SystemData.Gravity
            ComponentData.SystemData.Gravity = ParentGravity + 1
            Dim Shown As String = ""
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_AnalysisSetup.PerformClick(),
                Function(F As Form)
                    If Not TypeOf F Is AnalysisSetup_Form Then Return False
                    AnswerNested(Sub() GetType(Label).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.Controls.Find("AccordionControl", True)(0).Controls.OfType(Of Label)().First(Function(L) L.Text.EndsWith("Environmental Properties")), {EventArgs.Empty}))
                    AnswerNested(Sub() ClickSection(F, "Environmental Properties"))
                    Dim UC As AS_EnvironmentalProperties_GasUC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_EnvironmentalProperties_GasUC)().First()
                    ' The context menu's protected OnItemClicked is called with the System Data
                    ' item, as if that entry were chosen.
                    GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(UC.cmData, {New ToolStripItemClickedEventArgs(UC.mSystemData)})
                    Shown = UC.TXT_Gravity.Text
                    CType(F.Controls.Find("BTN_OK", True)(0), Button).PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            ' The panel must show the parent's gravity in the same text form as CStr, and OK must
            ' put that value back into the child.
            Assert.That(Shown, [Is].EqualTo(CStr(ParentGravity)))
            Assert.That(ComponentData.SystemData.Gravity, [Is].EqualTo(ParentGravity))
        Finally
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
            RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
        End Try
    End Sub

    ' Cost settings: a change of the system life alone, or of the energy cost alone, makes the
    ' section differ.
    <Test>
    Public Sub CostSettingsChangeMakesCostSectionDiffer()
        StartBehindLicenceCheck()
        Dim Before As New AnalysisSetup.CostData
        Dim After As New AnalysisSetup.CostData
        ' Two default cost setups match first, so the later False results come only from the
        ' single changes made below.
        Assert.That(After.IsEquivalentTo(Before), [Is].True)
        After.CostInfo.SystemLife = Before.CostInfo.SystemLife + 1
        Assert.That(After.IsEquivalentTo(Before), [Is].False)
        ' After is copied back from Before, so the second check sees the change in energy cost
        ' alone.
        After.CopyMeFrom(Before)
        After.CostInfo.EnergyCostValue = Before.CostInfo.EnergyCostValue + 0.1F
        Assert.That(After.IsEquivalentTo(Before), [Is].False)
    End Sub

    ' Analysis Setup, Fluid, with two Chempak fluids in the project tree: choosing REFPROP and
    ' answering No to the warning that the mixture will be lost keeps Chempak and both fluids.
    <Test>
    Public Sub GasFluidPanelKeepsMixtureWhenRefPropSwitchIsDeclined()
        StartBehindLicenceCheck()
        ' Marked saved before File New, so the new empty model is made from a known state before
        ' the fluids are set.
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
        With ComponentData.SystemData
            .DatabaseSource = ComponentData.FluidDatabase.ChempakDB
            ReDim .ProjectFluid(2)
            .ProjectFluid(1) = New Fluid With {.FluidName = "Methane", .CPFluid_IR = 1}
            .ProjectFluid(2) = New Fluid With {.FluidName = "Ethane", .CPFluid_IR = 2}
            ' The count is set after the array is filled, so it matches the two fluids at indices
            ' 1 and 2.
            .NumberOfProjectFluids = 2
        End With
        ' -1 stays in Before and After if the handler never reached the fluid panel, and the
        ' asserts then fail.
        Dim Before As Integer = -1, After As Integer = -1, Chempak As Boolean
        Try
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_AnalysisSetup.PerformClick(),
                Function(F As Form)
                    If Not TypeOf F Is AnalysisSetup_Form Then Return False
                    AnswerNested(Sub() GetType(Label).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.Controls.Find("AccordionControl", True)(0).Controls.OfType(Of Label)().First(Function(L) L.Text.EndsWith("Fluid Properties")), {EventArgs.Empty}))
                    AnswerNested(Sub() ClickSection(F, "Fluid"))
                    Dim UC As AS_Fluid_GasUC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_Fluid_GasUC)().First()
                    Before = UC.TVW_ProjectFluids.Nodes.Count
                    ' The REFPROP switch raises the mixture warning; RunWithDialogs is given
                    ' DialogResult.No for it, so the switch is turned down.
                    AnswerNested(Sub() UC.OPT_Database_RefProp.PerformClick())
                    After = UC.TVW_ProjectFluids.Nodes.Count
                    Chempak = UC.OPT_Database_Chempak.Checked
                    CType(F.Controls.Find("BTN_Cancel", True)(0), Button).PerformClick()
                    Return True
                End Function, DialogResult.No)
            Assert.That(Log.Failure, [Is].Null)
            ' The warning about losing the mixture has to be among the logged messages, showing
            ' the No answer went to that warning.
            Assert.That(Log.Messages, Has.Some.Contains("mixture information will be lost"))
            Assert.That(Before, [Is].EqualTo(2))
            ' The No answer must leave both fluids in the tree and Chempak still chosen.
            Assert.That(After, [Is].EqualTo(2), "fluids in the project tree")
            Assert.That(Chempak, [Is].True)
        Finally
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
            RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
        End Try
    End Sub

End Class
