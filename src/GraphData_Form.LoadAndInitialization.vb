' Sets up and refreshes the graph data form: Init puts it into a no-data state, and ReInit
' rebuilds every graph-type control from the current output. ReInit is gated by GraphDataLoaded
' and the workspace-groups Changed flag, so repeated calls skip the rebuild until output or groups
' change. The pump-versus-system handlers decide which curve overlay check boxes are enabled from
' the count of checked pumps and from curve availability. The parameter handlers raise the Dirty
' flags and reload unit combos so the next graph build picks up new titles, legends and units.
' Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text
#Region "Imports"
Imports System.IO
Imports AFT
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports System.math
Imports CustomComboBox
Imports CodeBase.CommonControls
Imports C1.C1Report
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports DevExpress.XtraCharts

#End Region

Partial Friend Class GraphData_Form
    Inherits Form
#Region "Load and Initialization"
    ''' <summary>
    ''' Shows the directions label over the whole form, hides the spec tabs and bottom panel, and
    ''' clears GraphDataLoaded, so the next ReInit does a full load rather than taking its early
    ''' exit.
    ''' </summary>
    Public Sub Init()

        Me.ReLoad()

        tab_Specs.Visible = False

        pnlBottom.Visible = False
        lbl_Directions.Visible = True
        lbl_Directions.Dock = DockStyle.Fill

        lbl_XTSParameterFilter.Visible = False
        cmb_XTSParameterFilter.Visible = False

        btn_Apply.Image = My.Resources.aft16_Check_Blue
        mnuGenerate.Image = My.Resources.aft16_Check_Blue

        'Add All Page Visible Event Handlers
        RemoveHandler tab_PvS.VisibleChanged, AddressOf PageVisibleChanged
        RemoveHandler tab_SystemCurve.VisibleChanged, AddressOf PageVisibleChanged
        RemoveHandler tab_TransientPipe.VisibleChanged, AddressOf PageVisibleChanged
        RemoveHandler tab_TransientJct.VisibleChanged, AddressOf PageVisibleChanged
        RemoveHandler tab_Profile.VisibleChanged, AddressOf PageVisibleChanged
        RemoveHandler tab_Gradeline.VisibleChanged, AddressOf PageVisibleChanged
        RemoveHandler tab_Solutions.VisibleChanged, AddressOf PageVisibleChanged
        RemoveHandler tab_XTS.VisibleChanged, AddressOf PageVisibleChanged
        RemoveHandler tab_Forces.VisibleChanged, AddressOf PageVisibleChanged
        RemoveHandler tab_PFA.VisibleChanged, AddressOf PageVisibleChanged
        ' The RemoveHandler calls above let Init run more than once without stacking duplicate
        ' subscriptions, because removing a handler that is not attached does nothing.
        ' tab_SlurrySystem gets an icon below but no visibility handler.
        AddHandler tab_PvS.VisibleChanged, AddressOf PageVisibleChanged
        AddHandler tab_SystemCurve.VisibleChanged, AddressOf PageVisibleChanged
        AddHandler tab_TransientPipe.VisibleChanged, AddressOf PageVisibleChanged
        AddHandler tab_TransientJct.VisibleChanged, AddressOf PageVisibleChanged
        AddHandler tab_Profile.VisibleChanged, AddressOf PageVisibleChanged
        AddHandler tab_Gradeline.VisibleChanged, AddressOf PageVisibleChanged
        AddHandler tab_Solutions.VisibleChanged, AddressOf PageVisibleChanged
        AddHandler tab_XTS.VisibleChanged, AddressOf PageVisibleChanged
        AddHandler tab_Forces.VisibleChanged, AddressOf PageVisibleChanged
        AddHandler tab_PFA.VisibleChanged, AddressOf PageVisibleChanged

        ' Icon indices are shifted by Graph.GraphIconsloaded; if it were 11, PvS would take image
        ' 11 and PFA image 21. TransientPipe uses index 2 and TransientJct index 3, so the lines
        ' are not in index order.
        tab_PvS.Image = Graph.GraphIcons.Images(0 + Graph.GraphIconsloaded)
        tab_SystemCurve.Image = Graph.GraphIcons.Images(1 + Graph.GraphIconsloaded)
        tab_TransientJct.Image = Graph.GraphIcons.Images(3 + Graph.GraphIconsloaded)
        tab_TransientPipe.Image = Graph.GraphIcons.Images(2 + Graph.GraphIconsloaded)
        tab_Profile.Image = Graph.GraphIcons.Images(4 + Graph.GraphIconsloaded)
        tab_Gradeline.Image = Graph.GraphIcons.Images(5 + Graph.GraphIconsloaded)
        tab_Solutions.Image = Graph.GraphIcons.Images(6 + Graph.GraphIconsloaded)
        tab_XTS.Image = Graph.GraphIcons.Images(7 + Graph.GraphIconsloaded)
        tab_SlurrySystem.Image = Graph.GraphIcons.Images(8 + Graph.GraphIconsloaded)
        tab_Forces.Image = Graph.GraphIcons.Images(9 + Graph.GraphIconsloaded)
        tab_PFA.Image = Graph.GraphIcons.Images(10 + Graph.GraphIconsloaded)

        CommonControls.SetFonts(Me)
        CommonControls.SetFormStyles(Me, 0)

        ' The four grids get the same custom style, a single border and a white background behind
        ' the cells.
        GRD_GradelinePipes.VisualStyle = VisualStyle.Custom
        GRD_ProfilePipes.VisualStyle = VisualStyle.Custom
        grd_SolutionsComponents.VisualStyle = VisualStyle.Custom
        GRD_ForcesGraphData.VisualStyle = VisualStyle.Custom
        GRD_GradelinePipes.BorderStyle = 1
        GRD_ProfilePipes.BorderStyle = 1
        grd_SolutionsComponents.BorderStyle = 1
        GRD_ForcesGraphData.BorderStyle = 1
        GRD_GradelinePipes.BackColorBkg = Color.White
        GRD_ProfilePipes.BackColorBkg = Color.White
        grd_SolutionsComponents.BackColorBkg = Color.White
        GRD_ForcesGraphData.BackColorBkg = Color.White
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        ' -1 matches no graph type index; ReInit resets it the same way.
        GraphTypeLastTime = -1

        ' A new Graph_Cls replaces any earlier DataGraphSet, so settings from a previous load are
        ' not carried over.
        DataGraphSet = New Graph_Cls

        FORMGraph.GraphGrTransObj = New GraphTransient()

        GraphDataLoaded = False
    End Sub
    ''' <summary>
    ''' Rebuilds the form from the current output. It exits right after the scenario panels are
    ''' reset when output exists, data is loaded and the workspace groups are unchanged. That check
    ''' runs before UnloadGraphData is applied, so passing True does not get past it in that case.
    ''' </summary>
    Public Sub ReInit(Optional ByVal UnloadGraphData As Boolean = False)
        Dim i As Integer
        pnl_ProfileScenario.Visible = True
        pnl_ProfileScenarios.Visible = True
        pnl_TransientJunctionsScenarios.Visible = False
        pnl_TransientJctScenario.Visible = False
        pnl_TransientPipeScenario.Visible = False
        pnl_TransientPipeScenarios.Visible = False
        pnl_ForcesScenario.Visible = False
        pnl_ForcesScenarios.Visible = False
        pnl_XTSScenarios.Visible = True
        pnl_XTSScenario.Visible = True
        If ComponentData.OutputData.IsThereOutput Then
            If GraphDataLoaded Then
                If ComponentData.WkspGroups.Changed Then
                Else
                    Exit Sub
                End If
            End If
        End If
        ' An embedded (non-top-level) form is hidden while it is rebuilt, and the Finally block
        ' shows it again on every path out of the Try, including the early exit and exceptions.
        If Me.TopLevel Then
        Else
            Me.Visible = False
        End If
        Try
            ' With output and nothing loaded, the spec tabs are shown and loading continues. With
            ' no output and nothing loaded, the form goes back to the directions state and exits.
            ' When data is already loaded, neither branch changes visibility and loading proceeds.
            If UnloadGraphData Then GraphDataLoaded = False

            'Enable tabs
            If ComponentData.OutputData.IsThereOutput And Not GraphDataLoaded Then
                tab_Specs.Visible = True
                pnlBottom.Visible = True
                lbl_Directions.Visible = False
            Else
                If Not GraphDataLoaded Then
                    tab_Specs.Visible = False
                    pnlBottom.Visible = False
                    lbl_Directions.Visible = True
                    lbl_Directions.Dock = DockStyle.Fill
                    GraphDataLoaded = False
                    Exit Sub
                End If
            End If
            GRD_ForcesGraphData.Rows = 100
            btn_Apply.Image = My.Resources.aft16_Check_Blue


            ' Every page is made visible first; later steps hide page 7 outside XTS analysis and
            ' page 5 on every full pass.
            For Each TabPage As DevExpress.XtraTab.XtraTabPage In tab_Specs.TabPages
                TabPage.PageVisible = True
            Next

            ' The tree views' load handlers are called directly with no sender or arguments to
            ' refill their parameter lists.
            Call tvw_ProfileParameters.GraphDatMultiGraph_Load(Nothing, Nothing)
            Call tvw_TransientJunctionParameters.GraphDatMultiGraph_Load(Nothing, Nothing)
            Call tvw_TransientPipeParameters.GraphDatMultiGraph_Load(Nothing, Nothing)
            Call tvw_XTSParameters.GraphDatMultiGraph_Load(Nothing, Nothing)


            Call lst_TransientPipeSections.BindStart()
            Call lst_TransientPipeSections.BindEnd()

            Call lst_TransientJunctions.BindStart()
            Call lst_TransientJunctions.BindEnd()

            ' TransientDataExists becomes True when the output form has a page with this name,
            ' compared case-insensitively. Nothing here sets it back to False, so a True from an
            ' earlier call stays.
            For Each TabPage As RENVEVIATabPage In FORMOutput.TAB_PipeOutput.TabPages
                If TabPage.Name = "Transient_MaxMin_Table" Then
                    TransientDataExists = True
                    Exit For
                End If
            Next

            i = 0
            Me.ForeColor = System.Drawing.SystemColors.WindowText
            GraphTypeLastTime = -1
            ' Every Dirty flag is raised so that the next graph build regenerates titles, legend,
            ' colours and Y axis rather than reusing old ones.
            DirtyGraphTitle = True
            DirtyLeftTitle = True
            DirtyBottomTitle = True
            DirtyLegend = True
            DirtyColors = True
            DirtyYAxis = True
            GraphSetColors = False
            PropertySavedFlag = False
            ' LoadFlag stays True through the whole setup. It is cleared at the end of the Try and
            ' also in the Catch, so it is never left set after this method.
            LoadFlag = True
            ArrangeForm()
            AllStationsInOutput = True
            Call InitializeGraphTypes()

            ' Each unit combo is filled before its selected name is copied into the matching units
            ' label; reversing the order would show a stale or empty unit.
            Units_Mod.Load_MassFlowRate_Units(cmb_SystemXUnits)
            LBL_SystemFlowUnits.Text = cmb_SystemXUnits.RENVEVIAListSelectedNameText

            Units_Mod.Load_PressureDifferential_Units(cmb_SystemYUnits)
            Units_Mod.Load_MassFlowRate_Units(cmb_PvSXUnits)
            lbl_PvSFlowStartUnits.Text = cmb_PvSXUnits.RENVEVIAListSelectedNameText
            Units_Mod.Load_PressureDifferential_Units(cmb_PvSYUnits)

            ' When the first page is visible, graph type 0 is shown and the first single pump is
            ' preselected if the list has any; otherwise type 4 is shown.
            If tab_Specs.TabPages.Item(0).PageVisible Then
                ShowGraphTypes(0)
                If lst_PvSSinglePumps.Items.Count > 0 Then lst_PvSSinglePumps.SelectedIndex = 0
            Else
                ShowGraphTypes(4)
            End If

            ' Both path-type combos start at index 0. Only XTS analysis keeps tab page 7 and loads
            ' the transient types.
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                cmb_ProfilePathType.SelectedIndex = 0
                cmb_GradelinePathType.SelectedIndex = 0

                LoadTransientTypes()
            Else
                tab_Specs.TabPages(7).PageVisible = False
                cmb_ProfilePathType.SelectedIndex = 0
                cmb_GradelinePathType.SelectedIndex = 0
            End If


            ShowOrHidePVSControls()

            ' Setting Changed here lets the grid setup check further down pass, unless
            ' Load_ListBoxes or the grid sizing clears it in between.
            ComponentData.WkspGroups.Changed = True

            SizeGridGeneric(GRD_ForcesGraphData, 10, 0, False, False)
            SizeGridGeneric(GRD_GradelinePipes, 10, 0, False, False)
            SizeGridGeneric(GRD_ProfilePipes, 10, 0, False, False)

            'Load Lists
            Load_ListBoxes()

            ' Clears any DirtySet raised while the combos and lists were filled above, so a fresh
            ' load is not treated as a user edit.
            DirtySet = False

            ' Setup profile grid
            If ComponentData.WkspGroups.Changed Then
                SetupProfileGrid()
                SetupGradelineGrid(False)
            End If

            'Save path screen used for animation
            LastUsageWasAnimation = AnimationSelected()

            ' Clearing LoadFlag here is what lets the handlers treat later control changes as user
            ' edits.
            LoadFlag = False

            Me.ResumeLayout()

            lbl_TransientPipeParameterY1.RENVEVIACollapse = True
            lbl_TransientJunctionsParameterY1.RENVEVIACollapse = True
            lbl_ProfileParameter.RENVEVIACollapse = True
            lbl_XTSParameters.RENVEVIACollapse = True
            ' The scenario selection map is rebuilt with one empty list per scenario form usage.
            ' Clearing it first lets the keyed Add calls run again on each reload, and the
            ' "Current Only" labels below match these empty selections.
            ScenarioIDXsSelected.Clear()
            ScenarioIDXsSelected.Add(formusageEnum.formusageGraphProfile, New List(Of Integer))
            ScenarioIDXsSelected.Add(formusageEnum.formusageTransientWHForceData, New List(Of Integer))
            ScenarioIDXsSelected.Add(formusageEnum.formusageTransientWHJctData, New List(Of Integer))
            ScenarioIDXsSelected.Add(formusageEnum.formusageTransientWHPipeData, New List(Of Integer))
            ScenarioIDXsSelected.Add(formusageEnum.formusageTransientXTSData, New List(Of Integer))
            lbl_ProfileScenario.Text = "Current Only"
            lbl_TransientJunctionsScenario.Text = "Current Only"
            lbl_TransientPipeScenarios.Text = "Current Only"
            lbl_ForcesScenario.Text = "Current Only"
            lbl_XTSScenario.Text = "Current Only"
            ' GraphDataLoaded is set only when the whole Try succeeds, and it arms the early exit
            ' at the top of the next ReInit.
            GraphDataLoaded = True

            ResizeMe()
        Catch ex As Exception
            ' On failure LoadFlag is cleared so the handlers are not left in loading mode, and the
            ' message is shown over this form. GraphDataLoaded is not set by this pass.
            LoadFlag = False
            ShowMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        Finally
            If Me.TopLevel Then
            Else
                Me.Visible = True
            End If
        End Try
        ' This block runs only when the Try neither exited early nor raised an exception.
        lbl_ProfileAnimate.Visible = False
        lbl_ProfileXUnits.Visible = True
        lbl_ProfileParameterY2.Visible = False
        lbl_ProfileParameter.Visible = False

        pnl_ProfileParameterY1.Visible = False
        pnl_ProfileParameterY2.Visible = False

        cmb_ProfileXUnits.Visible = True
        lbl_ProfileDesignAlert.Visible = False
        chk_ProfileDesignAlerts.Visible = False
        lbl_ProfileSteadyState.Visible = False
        chk_ProfileSteadyState.Visible = False

        tvw_ProfileParameters.Visible = True

        Opt_ProfileAnimateSolver.Visible = False
        OPT_GradelineAnimateSolver.Visible = False
        'Gradeline
        chk_GradelineDesignAlerts.Visible = False

        ' Transient XTS analysis shows the profile animation panel and both time-unit combos. The
        ' max/min combo is hidden in both branches.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then

            lbl_ProfileAnimate.Visible = True
            pnl_ProfileAnimate.Visible = True

            lbl_ProfileMaxMin.Visible = False
            cmb_ProfileMaxMin.Visible = False

            lbl_ProfileAnimationTimeUnits.Visible = True
            cmb_ProfileAnimationTimeUnits.Visible = True
            lbl_GradelineAnimationTimeUnits.Visible = True
            cmb_GradelineAnimationTimeUnits.Visible = True
        Else

            lbl_ProfileAnimate.Visible = False
            pnl_ProfileAnimate.Visible = False

            lbl_ProfileMaxMin.Visible = False
            cmb_ProfileMaxMin.Visible = False

            lbl_ProfileAnimationTimeUnits.Visible = False
            cmb_ProfileAnimationTimeUnits.Visible = False
            lbl_GradelineAnimationTimeUnits.Visible = False
            cmb_GradelineAnimationTimeUnits.Visible = False
        End If
        tl_Profile.RENVEVIAHeightAdjust = 1

        ' Page 5 is hidden after all the setup above, on every full pass.
        tab_Specs.TabPages(5).PageVisible = False
        ' When a graph already exists, its saved properties are loaded back into the controls, and
        ' ValidateMe then checks the resulting control state.
        If ComponentData.OutputData.IsThereOutput And FORMGraph.GraphExists Then GraphParamsLoad(FORMGraph.GraphGraphset.GetProperties)
        ValidateMe()
    End Sub
    ''' <summary>
    ''' While True, the solutions parameter handler skips its consistency check and unit reload but
    ''' still marks the set dirty.
    ''' </summary>
    Friend Property LoadingTab As Boolean

    ''' <summary>
    ''' Fills the combo with 14 point counts: 10 to 90 in steps of 10, then 100, 125, 150, 175 and
    ''' 200. It then selects the entry whose text is "10".
    ''' </summary>
    Private Sub LoadDataPointCombo(ByRef Combo1 As RENVEVIAComboBox)

        Dim i As Integer
        With Combo1
            .BindStart()
            .RENVEVIAList.Clear()
            For i = 10 To 90 Step 10
                .RENVEVIAListAdd(ToSTR(i), i)
            Next
            For i = 100 To 200 Step 25
                .RENVEVIAListAdd(ToSTR(i), i)

            Next
            .SelectedIndex = Find_ComboBox_ListIndex(Combo1, "10", False, False)
            .BindEnd()
        End With
    End Sub

    Private Sub chklst_PvSMultiplePumps_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles chklst_PvSMultiplePumps.ItemCheck
    End Sub

    ''' <summary>
    ''' A mouse-up on the pump checklist runs the overlay enabling logic. In this file, the
    ''' SelectedIndexChanged routine has no Handles clause and is reached only through this call.
    ''' </summary>
    Private Sub chklst_PvSMultiplePumps_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chklst_PvSMultiplePumps.MouseUp
        Call chklst_PvSMultiplePumps_SelectedIndexChanged(Nothing, Nothing)

    End Sub

    Private Sub chklst_PvSMultiplePumps_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' When suppressPvSMultiplePumpsCheck is set, the method returns before touching the flow
        ' range, the overlays or DirtySet.
        If suppressPvSMultiplePumpsCheck Then Exit Sub
        ' A result of 0 clears the flow-range options and then checks Automatic; -1 just checks
        ' Automatic; any other result leaves the range options as they are.
        Select Case GetOptionGD(pnl_PvSFlowRange)
            Case 0
                ClearOptions(pnl_PvSFlowRange)
                opt_PvSFlowRangeAutomatic.Checked = True
            Case -1
                opt_PvSFlowRangeAutomatic.Checked = True

            Case Else
        End Select
        ' Only curve types 1 and 2 change the overlays; other indices leave the check boxes as
        ' they are but still mark the set dirty.
        Select Case cmb_PvSCurveType.SelectedIndex

            Case 1 'Single Pump
                ' With no pump curve, the generation method resets to 0 and all three overlays are
                ' disabled; the individual-curves helper also unchecks its box.
                If Not PumpCurveExists() Then
                    cmb_PvSGenerationMethod.SelectedIndex = 0
                    Call chk_PvSShowIndividualPumpCurvesEnabled(False)
                    Call chk_PvSShowCompositePumpCurvesEnabled(False)
                    Call chk_PvSShowCompositeEfficiencyCurveEnabled(False)
                Else
                    If CheckPumpCurvesIdentical() Then
                        Call chk_PvSShowIndividualPumpCurvesEnabled(True)
                    Else
                        Call chk_PvSShowIndividualPumpCurvesEnabled(False)
                        chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Unchecked
                    End If

                    ' More than one checked pump plus an existing curve enables the
                    ' individual-curves box and also checks it, because the helper sets Checked to
                    ' the same value. For example, two checked pumps with a curve leave it enabled
                    ' and checked.
                    If chklst_PvSMultiplePumps.CheckedItems.Count > 1 And PumpCurveExists() Then
                        Call chk_PvSShowIndividualPumpCurvesEnabled(True)
                    Else
                        Call chk_PvSShowIndividualPumpCurvesEnabled(False)
                        chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Unchecked
                    End If

                    'Turn on Show Composite Pump Curve if correct # of pumps checked and show individual pump curves is on.  And pumps match.
                    If chklst_PvSMultiplePumps.CheckedItems.Count > 2 And chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked Then
                        ' Reached only with three or more checked pumps and the individual curves
                        ' shown. If the curves are not identical, the composite box's enabled
                        ' state is left unchanged.
                        If CheckPumpCurvesIdentical() Then
                            Call chk_PvSShowCompositePumpCurvesEnabled(True)
                        End If
                    Else
                        Call chk_PvSShowCompositePumpCurvesEnabled(False)
                        chk_PvSShowCompositePumpCurves.CheckState = CheckState.Unchecked
                    End If

                    'Turn on Show Composite Pump Efficiency Curve if pump efficiency curve exists.
                    Call chk_PvSShowCompositeEfficiencyCurveEnabled(EfficiencyCurveExists())
                    ' A disabled efficiency box is also unchecked, so a hidden option cannot stay
                    ' selected.
                    If chk_PvSShowCompositeEfficiencyCurve.Enabled = False Then
                        chk_PvSShowCompositeEfficiencyCurve.CheckState = CheckState.Unchecked
                    End If

                End If
            ' Applies the same count rules as the single-pump case, without the no-curve reset or
            ' the earlier identical-curves check.
            Case 2

                'Turn on Show Individual Pump Curves if more than 1 xxx checked and curves exist for any.
                If chklst_PvSMultiplePumps.CheckedItems.Count > 1 And PumpCurveExists() Then
                    Call chk_PvSShowIndividualPumpCurvesEnabled(True)
                Else
                    Call chk_PvSShowIndividualPumpCurvesEnabled(False)
                    chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Unchecked
                End If

                'Turn on Show Composite Pump Curve if correct # of pumps checked and show individual pump curves is on.
                If (chklst_PvSMultiplePumps.CheckedItems.Count > 2 And chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked) Then
                    If CheckPumpCurvesIdentical() Then
                        Call chk_PvSShowCompositePumpCurvesEnabled(True)
                    End If
                Else
                    Call chk_PvSShowCompositePumpCurvesEnabled(False)
                    chk_PvSShowCompositePumpCurves.CheckState = CheckState.Unchecked
                End If

                'Turn on Show Composite Pump Efficiency Curve if pump efficiency curve exists.
                Call chk_PvSShowCompositeEfficiencyCurveEnabled(EfficiencyCurveExists())
                If chk_PvSShowCompositeEfficiencyCurve.Enabled = False Then
                    chk_PvSShowCompositeEfficiencyCurve.CheckState = CheckState.Unchecked
                End If
                Call chk_PvSShowCompositeEfficiencyCurveEnabled(EfficiencyCurveExists())
                chk_PvSShowCompositeEfficiencyCurve.Enabled = EfficiencyCurveExists()

                If chk_PvSShowCompositeEfficiencyCurve.Enabled = False Then
                    chk_PvSShowCompositeEfficiencyCurve.CheckState = CheckState.Unchecked
                End If
        End Select
        ' The flow-range handler is called directly so the range controls follow the Automatic
        ' option set above, and then the form is validated.
        DirtySet = True
        opt_PvSFlowRangeAutomatic_CheckedChanged(opt_PvSFlowRangeAutomatic, New EventArgs())
        ValidateMe()
    End Sub

    ''' <summary>
    ''' Enabling also checks the box and disabling unchecks it. The two helpers below change only
    ''' Enabled, so their callers uncheck the boxes themselves.
    ''' </summary>
    Public Sub chk_PvSShowIndividualPumpCurvesEnabled(ByVal enable As Boolean)

        chk_PvSShowIndividualPumpCurves.Enabled = enable
        chk_PvSShowIndividualPumpCurves.Checked = enable

    End Sub

    Public Sub chk_PvSShowCompositePumpCurvesEnabled(ByVal enable As Boolean)

        chk_PvSShowCompositePumpCurves.Enabled = enable

    End Sub
    Public Sub chk_PvSShowCompositeEfficiencyCurveEnabled(ByVal enable As Boolean)

        chk_PvSShowCompositeEfficiencyCurve.Enabled = enable

    End Sub
    ''' <summary>
    ''' A gradeline parameter change only raises the Dirty flags; its units are not reloaded here.
    ''' </summary>
    Private Sub LST_ParametersGradeline_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chklst_GradelineParameters.SelectedIndexChanged
        DirtyLeftTitle = True
        DirtyLegend = True
        DirtyGraphTitle = True
        DirtyYAxis = True
        DirtySet = True
    End Sub

    ''' <summary>
    ''' Serves both the Y1 and the Y2 parameter combos; the sender picks which unit combo is
    ''' refilled.
    ''' </summary>
    Private Sub cmb_ProfileParameters_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmb_ProfileParametersY2.SelectedIndexChanged, cmb_ProfileParameters.SelectedIndexChanged
        DirtyLeftTitle = True
        DirtyLegend = True
        DirtyGraphTitle = True
        DirtyYAxis = True
        Dim OutputIndex As Integer
        Dim UnitName As String

        Dim UnitSelected As String
        Dim Parambox As RENVEVIAComboBox, unitbox As UnitComboBox
        If eventSender Is cmb_ProfileParameters Then
            Parambox = cmb_ProfileParameters
            unitbox = cmb_ProfileYUnits
        Else
            Parambox = cmb_ProfileParametersY2
            unitbox = cmb_ProfileY2Units
        End If
        ' An empty parameter list also empties its unit combo, so no unit is left without a
        ' parameter.
        If Parambox.Items.Count = 0 Then
            unitbox.RENVEVIAList.Clear()
            Exit Sub
        End If
        Dim LoadingOption As Boolean = False
        If LoadingTab = True Then
        Else

        End If
        ' The current unit text is kept so it can be reselected after the combo is refilled. If
        ' that unit's status in its family is 2, the family's preferred unit is used instead.
        UnitSelected = unitbox.Text
        Dim unitFamilyIndex As Integer = GetUnitFamilyIndexFromUnitName(UnitSelected)
        Dim unitIndex As Integer
        Dim UseSystemUnits As Boolean
        If unitFamilyIndex > -1 Then
            unitIndex = GetUnitIndex(unitFamilyIndex, UnitSelected)
            UseSystemUnits = GetUnitStatus(unitFamilyIndex, unitIndex) = 2
        Else
            UseSystemUnits = False
        End If
        If UseSystemUnits Then
            'Return System Units Preferred
            UnitSelected = ComponentData.ParameterData.PreferredUnits(unitFamilyIndex)
        Else

        End If
        With Parambox
            If .SelectedIndex < 0 Then Exit Sub
            Select Case CInt(.SelectedItem.Value)
                Case -1 '''NONE
                    unitbox.SelectedIndex = -1
                    unitbox.RENVEVIAList.Clear()
                Case Else
                    ' The unit family comes from the pipe output type mapped to the chosen profile
                    ' parameter. A negative family clears the unit combo and passes "None" as the
                    ' unit name.
                    OutputIndex = ComponentData.PipeOutputParams(Graphics.PipeProfileParameters(CInt(.SelectedItem.Value)).InletPipeOutputType).UnitType
                    If OutputIndex >= 0 Then
                        UnitName = ComponentData.ParameterData.PreferredUnits(OutputIndex)
                    Else
                        unitbox.SelectedIndex = -1
                        unitbox.RENVEVIAList.Clear()
                        UnitName = "None"
                    End If
                    ' Transient waterhammer analysis loads units by profile parameter index; other
                    ' analyses load them by the mapped pipe output type.
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                        Call LoadPipeTransientGraphComboBox(unitbox, CInt(.SelectedItem.Value), UnitName)
                    Else
                        Call LoadPipeComboBox(unitbox, Graphics.PipeProfileParameters(CInt(.SelectedItem.Value)).InletPipeOutputType, UnitName)
                    End If
                    ' Tries to restore the unit that was selected before the combo was reloaded.
                    Dim UnitChanged As Boolean = Change_ComboBox_ListIndex(unitbox, UnitSelected, False, False, False)
                    With tl_Profile
                    End With
                    DirtySet = True

                    ValidateMe()
            End Select
        End With

    End Sub
    ''' <summary>
    ''' With nothing checked, the method returns after raising the title and legend flags, without
    ''' setting DirtySet or validating.
    ''' </summary>
    Private Sub LST_ParametersSelectedSolutions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chklst_SolutionsParameters.SelectedIndexChanged

        DirtyLeftTitle = True
        DirtyLegend = True
        DirtyGraphTitle = True

        If chklst_SolutionsParameters.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim UnitsSelected As String
        Dim LoadingOption As Boolean = False

        ' While a tab is loading, the consistency check and the unit reload are skipped, but the
        ' set is still marked dirty and validated.
        If LoadingTab Then
        Else
            Call ChkParamConsistency(LoadingOption, chklst_SolutionsParameters)
            UnitsSelected = cmb_SolutionsYUnits.Text
            Dim OutputIndex As Integer

            Dim UnitIndex As Integer
            Dim UnitName As String
            With chklst_SolutionsParameters
                If .SelectedIndex < 0 Then Exit Sub
                ' The selected item's Value is an output parameter index. Filter 0 reads it as a
                ' pipe parameter and filter 1 as a junction parameter, and the display units come
                ' from that parameter's display order entry.
                OutputIndex = CInt(chklst_SolutionsParameters.Items.Item(.SelectedIndex).Value)
                Select Case cmb_SolutionsComponentsFilter.SelectedIndex
                    Case 0
                        UnitIndex = ComponentData.PipeOutputParams(OutputIndex).UnitType
                        Dim objecttype As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypePipe
                        Dim OutputOrder As Integer = GetOutputParameterOrder(objecttype, OutputIndex)
                        UnitName = ComponentData.OutputData.DisplayOrderPipe(OutputOrder).OutputDisplayUnits
                        Call LoadPipeComboBox(cmb_SolutionsYUnits, OutputIndex, UnitName)
                    Case 1
                        UnitIndex = ComponentData.JctOutputParams(OutputIndex).UnitType
                        Dim objecttype As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypeJct
                        Dim OutputOrder As Integer = GetOutputParameterOrder(objecttype, OutputIndex)
                        UnitName = ComponentData.OutputData.DisplayOrderJct(OutputOrder).OutputDisplayUnits
                        Call LoadJctComboBox(cmb_SolutionsYUnits, OutputIndex, UnitName)
                End Select
            End With

            ' The units label is named after the first checked parameter, which may differ from
            ' the selected item used to load the units above.
            Select Case cmb_SolutionsComponentsFilter.SelectedIndex
                Case 0
                    lbl_SolutionsYUnits.Text = ComponentData.PipeOutputParams(CInt(chklst_SolutionsParameters.CheckedItems(0).Value)).OutputCtrlName & " Units:"
                Case 1
                    lbl_SolutionsYUnits.Text = ComponentData.JctOutputParams(CInt(chklst_SolutionsParameters.CheckedItems(0).Value)).OutputCtrlName & " Units:"
            End Select
        End If

        DirtySet = True


        ValidateMe()


    End Sub
#End Region

End Class
