' Copies saved multi-parameter graph settings into the profile, transient junction, transient pipe
' and XTS selectors, and builds and shows graphs from the form's selections. BuildGraph validates
' the form and turns the selections into a list of graph data items. It plots the first item into
' the main graph control and each further item into a new graph control stacked inside the main
' control's multi-graph panel. DisplaySingleGraphUCAndApplyFormat renders whatever
' GlobalDeclarations.FORMGraph currently refers to, and ApplyGraphPropertiesToTiledGraph applies a
' saved per-child format to a tiled graph. Graph.SetGraphForm is given each new child before it is
' plotted and the main graph once the loop ends, so the FORMGraph calls in between work on the
' graph being added.
Option Compare Text
Imports System.Math
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraCharts
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet.Menu
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraSpreadsheet.Export
Imports DevExpress.XtraSpreadsheet.Import
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraSpreadsheet.Control
Imports DevExpress.XtraSpreadsheet.Localization
Imports DevExpress.XtraTab
Imports CodeBase.CommonControls
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraExport.Helpers
Imports CodeBase.AFTGraphFunctions
Imports DevExpress.Spreadsheet.DefinedNames
Imports DevExpress.XtraBars.Docking2010.Views
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraLayout
Imports PDDTools
Imports RENVEVIAModel_Cls
Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

#Region "Form Variables"
#End Region

#Region "Controls"
#End Region

#Region "Graph Auto Forecast Tab"

    ''' <summary>
    ''' Sets the RENVEVIA Combo boxes on the PFA Profile tab with the data from the specified Parameter
    ''' </summary>
    ''' <param name="param">A GraphMultiParms object containing all the information to set the data on the PFA Profile tab</param>
    ''' <remarks>This Subroutine triggers multiple events</remarks>
    Public Sub SetComboBoxesProfile(param As GraphMultiParms)
        ' Each axis is set in the same order: select the parameter, run the change handler by
        ' hand, then choose units by display name, so whatever the handler does for the new
        ' parameter is done before the units are picked.
        cmb_ProfileParameters.RENVEVIAListSetSelectedItem(param.Y1, True)
        Me.cmb_ProfileParameters_SelectedIndexChanged(Me.cmb_ProfileParameters, Nothing)
        cmb_ProfileYUnits.RENVEVIAListSetSelectedItembyCustomName(param.Y1UnitsDisplay, True)

        cmb_ProfileParametersY2.RENVEVIAListSetSelectedItem(param.Y2, True)
        Me.cmb_ProfileParameters_SelectedIndexChanged(Me.cmb_ProfileParametersY2, Nothing)
        cmb_ProfileY2Units.RENVEVIAListSetSelectedItembyCustomName(param.Y2UnitsDisplay, True)

        ' A Y2 of -1 means there is no second series. The max/min combo index is 1 for both flags,
        ' 2 for maximum only, 3 for minimum only and 0 for neither; for example Y1Maximum True and
        ' Y1Minimum False gives index 2.
        If param.Y2 = -1 Then 'only for no Y2 series set
            If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                If param.Y1Maximum And param.Y1Minimum Then
                    cmb_ProfileMaxMin.SelectedIndex = 1
                ElseIf param.Y1Maximum Then
                    cmb_ProfileMaxMin.SelectedIndex = 2
                ElseIf param.Y1Minimum Then
                    cmb_ProfileMaxMin.SelectedIndex = 3
                Else
                    cmb_ProfileMaxMin.SelectedIndex = 0
                End If

                chk_ProfileSteadyState.Checked = param.Y1SteadyState
                chk_ProfileDesignAlerts.Checked = param.Y1DesignAlerts
            Else
                ' Outside the two transient analysis types the max/min choice is forced to 0 and
                ' steady state is forced on; only design alerts follow the saved parameters.
                cmb_ProfileMaxMin.SelectedIndex = 0
                chk_ProfileSteadyState.Checked = True
                chk_ProfileDesignAlerts.Checked = param.Y1DesignAlerts
            End If


        Else
            If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                ' With two series the flags are combined across axes with Or, so Y1Maximum True
                ' and Y2Minimum True selects index 1, the same as one series having both flags.
                If (param.Y1Maximum Or param.Y2Maximum) And (param.Y1Minimum Or param.Y2Minimum) Then
                    cmb_ProfileMaxMin.SelectedIndex = 1
                ElseIf (param.Y1Maximum Or param.Y2Maximum) Then
                    cmb_ProfileMaxMin.SelectedIndex = 2
                ElseIf (param.Y1Minimum Or param.Y2Minimum) Then
                    cmb_ProfileMaxMin.SelectedIndex = 3
                Else
                    cmb_ProfileMaxMin.SelectedIndex = 0
                End If

                ' Steady state and design alerts are checked if either axis asked for them.
                chk_ProfileSteadyState.Checked = param.Y1SteadyState Or param.Y2SteadyState
                chk_ProfileDesignAlerts.Checked = param.Y1DesignAlerts Or param.Y2DesignAlerts
            Else
                cmb_ProfileMaxMin.SelectedIndex = 0
                chk_ProfileSteadyState.Checked = True
                chk_ProfileDesignAlerts.Checked = param.Y1DesignAlerts Or param.Y2DesignAlerts
            End If

        End If

        'this is to retain the value of the time even when switching between up ups profile graphs from the node form
        If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
            ' In transient analyses, parameter 15 on either axis forces steady state on,
            ' overriding whatever the branches above set.
            If param.Y1 = 15 Or param.Y2 = 15 Then
                chk_ProfileSteadyState.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses the same select, handler, units order as the profile tab, for the transient junction
    ''' controls.
    ''' </summary>
    Public Sub SetComboBoxesTransientJct(param As GraphMultiParms)
        cmb_TransientJunctionsParameter.RENVEVIAListSetSelectedItem(param.Y1, True)
        Me.cmb_TransientJunctionsParameter_SelectedIndexChanged(Me.cmb_TransientJunctionsParameter, Nothing)
        cmb_TransientJunctionsYUnits.RENVEVIAListSetSelectedItembyCustomName(param.Y1UnitsDisplay, True)

        cmb_TransientJunctionsParameterY2.RENVEVIAListSetSelectedItem(param.Y2, True)
        Me.cmb_TransientJunctionsParameter_SelectedIndexChanged(Me.cmb_TransientJunctionsParameterY2, Nothing)
        cmb_TransientJunctionsY2Units.RENVEVIAListSetSelectedItembyCustomName(param.Y2UnitsDisplay, True)

        ' The checkbox shows design alerts as on when either axis has them.
        chk_TransientJunctionsDesignAlerts.Checked = param.Y1DesignAlerts Or param.Y2DesignAlerts
        CHK_TransientPipeDesignAlerts.Tag = {param.Y1DesignAlerts, param.Y2DesignAlerts}
    End Sub

    ''' <summary>
    ''' Uses the same select, handler, units order for the transient pipe controls.
    ''' </summary>
    Public Sub SetComboBoxesTransientPipe(param As GraphMultiParms)
        cmb_TransientPipeParameters.RENVEVIAListSetSelectedItem(param.Y1, True)
        Me.cmb_TransientPipeParameters_SelectedIndexChanged(Me.cmb_TransientPipeParameters, Nothing)
        cmb_TransientPipeYUnits.RENVEVIAListSetSelectedItembyCustomName(param.Y1UnitsDisplay, True)

        cmb_TransientPipeParametersY2.RENVEVIAListSetSelectedItem(param.Y2, True)
        Me.cmb_TransientPipeParameters_SelectedIndexChanged(Me.cmb_TransientPipeParametersY2, Nothing)
        cmb_TransientPipeYUnitsY2.RENVEVIAListSetSelectedItembyCustomName(param.Y2UnitsDisplay, True)

        ' The checkbox shows the Or of both axes, while its Tag keeps the two per-axis flags as a
        ' two-element array {Y1, Y2}, so each axis's own choice is still available.
        CHK_TransientPipeDesignAlerts.Checked = param.Y1DesignAlerts Or param.Y2DesignAlerts
        CHK_TransientPipeDesignAlerts.Tag = {param.Y1DesignAlerts, param.Y2DesignAlerts}
    End Sub

    ''' <summary>
    ''' Uses the same select, handler, units order for the XTS controls.
    ''' </summary>
    Public Sub SetComboBoxesTransientXTS(param As GraphMultiParms)
        cmb_XTSParameterY.RENVEVIAListSetSelectedItem(param.Y1, True)
        Me.cmb_XTSParameterY_SelectedIndexChanged(Me.cmb_XTSParameterY, Nothing)
        cmb_XTSYUnits.RENVEVIAListSetSelectedItembyCustomName(param.Y1UnitsDisplay, True)

        cmb_XTSParameterY2.RENVEVIAListSetSelectedItem(param.Y2, True)
        Me.cmb_XTSParameterY_SelectedIndexChanged(Me.cmb_XTSParameterY2, Nothing)
        cmb_XTSY2Units.RENVEVIAListSetSelectedItembyCustomName(param.Y2UnitsDisplay, True)

        ' Unlike the junction and pipe tabs, the XTS checkbox shows only Y1's flag; Y2's flag is
        ' kept only in the Tag array.
        chk_XTSDesignAlerts.Checked = param.Y1DesignAlerts
        chk_XTSDesignAlerts.Tag = {param.Y1DesignAlerts, param.Y2DesignAlerts}
    End Sub

    ''' <summary>
    ''' Builds a graph 
    ''' </summary>
    ''' <param name="GraphsetName">the name of the Graphset being shown.</param>
    ''' <returns>True if the Graph was successfuly built. False otherwise.</returns>
    Friend Function BuildGraph(Optional GraphsetName As String = "") As Boolean
        ' Collects each graph data item's format index in plot order; the list is copied into
        ' GraphFormatIndexes once every item is plotted.
        Dim FormatIndexList As New List(Of Integer)
        ' The PFA tab skips validation and tiling and renders a single graph directly.
        If Me.tab_Specs.SelectedTabPage Is tab_PFA Then
            Return DisplaySingleGraphUCAndApplyFormat(GraphsetName, -1)
        End If

        If ValidateMe() Then

#Region "Build Graph"
            ' The tiler's child dictionary and the main graph are cleared first, so children from
            ' an earlier build are not kept.
            GlobalDeclarations.FORMGraph.docGraphTiler.GraphsAndChildren.Clear()
            GlobalDeclarations.FORMGraph.clear(False)
            Dim renveviaGraphDataList As List(Of AFTGraphData) = BuildAFTGraphData()

            Dim bFirstTime As Boolean = True
            Dim MyGraph As Graph_UC = GlobalDeclarations.FORMGraph
            Dim Mode As paramValEnum = FORMGraph.AnimationType
            Dim BigGraph As GraphTiler_UC = Nothing
            Dim Maindoc As DevExpress.XtraBars.Docking2010.Views.BaseDocument = Nothing
            Dim anyDataSkipped As Boolean = False
            ' maxSkipped starts at 1 and only grows, holding the largest skip count reported by
            ' any item.
            Dim maxSkipped As Integer = 1

            For Each aftgraphdata As AFTGraphData In renveviaGraphDataList
                FormatIndexList.Add(aftgraphdata.FormatIndex)
                If bFirstTime Then

#Region "First Time"
                    bFirstTime = False
                    ' Animated data becomes FORMGraph.AnimationGraph and is plotted through its
                    ' own Plot overload; other data uses the standard Plot.
                    If TypeOf aftgraphdata Is RENVEVIAAnimatedGraphData Then
                        FORMGraph.AnimationGraph = DirectCast(aftgraphdata, RENVEVIAAnimatedGraphData)
                        DirectCast(aftgraphdata, RENVEVIAAnimatedGraphData).Plot(FORMGraph, 0, False)
                        'if the aggregator is SOLVER, then set the smallest increment that is allowed to make a jump, otherwise UI gets clunky
                        If DirectCast(aftgraphdata.GraphInstruction, AFTGraphInstruction_Standard).AnimateMode = AFTGraphInstruction_Standard.AnimationMode.Solver Then
                            Try
                                If FORMGraph.docGraphTiler.ControllerGraph IsNot Nothing Then
                                    ' Caps the animation speed slider at the trackbar's Middle
                                    ' value. Any exception while reading the controller is
                                    ' ignored, which leaves the speed unchanged.
                                    If FORMGraph.docGraphTiler.ControllerGraph.sld_AnimateSpeed.Value > FORMGraph.docGraphTiler.RepositoryItemZoomTrackBar2.Middle Then
                                        FORMGraph.docGraphTiler.ControllerGraph.sld_AnimateSpeed.Value = FORMGraph.docGraphTiler.RepositoryItemZoomTrackBar2.Middle
                                    End If
                                End If
                            Catch ex As Exception

                            End Try

                        End If
                    Else
                        ' The last argument is True only when there is more than one item, that
                        ' is, when graphs will be tiled.
                        aftgraphdata.Plot(FORMGraph, False, renveviaGraphDataList.Count > 1)
                    End If

                    ' The two boolean flags pick the axis: (True, False) gives X, (False, False)
                    ' gives Y and (False, True) gives Y2. Each range is stored as a (minimum,
                    ' maximum) tuple of Single.
                    FORMGraph.XRange = Tuple.Create(Of Single, Single)(aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MinFlag, True, False), aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MaxFlag, True, False))
                    FORMGraph.YRange = Tuple.Create(Of Single, Single)(aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MinFlag, False, False), aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MaxFlag, False, False))
                    FORMGraph.Y2Range = Tuple.Create(Of Single, Single)(aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MinFlag, False, True), aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MaxFlag, False, True))

                    ' The first graph is rendered with the graph set name and child -1, so the
                    ' saved format lookup applies to the main graph.
                    DisplaySingleGraphUCAndApplyFormat(GraphsetName, -1)

                    'This is done here so that the BigGraph and MainDoc are set in the next loop.
                    Mode = FORMGraph.AnimationType
                    ' The main graph is stored under key 0. Later children are keyed by the
                    ' dictionary count before they are added, giving keys 0, 1, 2… in plot order.
                    FORMGraph.docGraphTiler.GraphsAndChildren.Add(0, FORMGraph)

                    If aftgraphdata.AnySkipped Then
                        anyDataSkipped = True
                        ' Keeps the largest skip count; for example, items that skip every 2nd and
                        ' every 5th point make the final note say every 5 points.
                        If maxSkipped < aftgraphdata.MaxNumSkipped Then maxSkipped = aftgraphdata.MaxNumSkipped
                    End If
#End Region

                Else

#Region "Not First Time"

                    ' Each later item gets a new graph control that shares the main graph's tiler,
                    ' tab document, animation mode and scenario indexes. It is docked at the top
                    ' with height 100 inside the main graph's multi-graph panel.
                    Dim C1C1Graph As New Graph_UC
                    ' BigGraph and Maindoc are taken from the main graph once, when the first
                    ' child is created, and reused for the later children.
                    If BigGraph Is Nothing Then
                        BigGraph = GlobalDeclarations.FORMGraph.docGraphTiler
                        Maindoc = GlobalDeclarations.FORMGraph.docTabMain
                    End If
                    C1C1Graph.docGraphTiler = BigGraph
                    C1C1Graph.AnimationType = Mode
                    C1C1Graph.docTabMain = Maindoc
                    C1C1Graph.Dock = DockStyle.Top
                    C1C1Graph.BringToFront()
                    C1C1Graph.Height = 100
                    C1C1Graph.ScenarioIDXsExisting.AddRange(GlobalDeclarations.FORMGraph.ScenarioIDXsExisting)
                    MyGraph.pnlMultiGraph.Controls.Add(C1C1Graph)


                    GlobalDeclarations.FORMGraph.docGraphTiler.GraphsAndChildren.Add(GlobalDeclarations.FORMGraph.docGraphTiler.GraphsAndChildren.Count, C1C1Graph)
                    Graph.SetGraphForm(C1C1Graph)
                    If TypeOf aftgraphdata Is RENVEVIAAnimatedGraphData Then
                        FORMGraph.AnimationGraph = DirectCast(aftgraphdata, RENVEVIAAnimatedGraphData)
                        DirectCast(aftgraphdata, RENVEVIAAnimatedGraphData).Plot(FORMGraph, 0, False)
                    Else
                        aftgraphdata.Plot(FORMGraph, False, renveviaGraphDataList.Count > 1)
                    End If

                    FORMGraph.XRange = Tuple.Create(Of Single, Single)(aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MinFlag, True, False), aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MaxFlag, True, False))
                    FORMGraph.YRange = Tuple.Create(Of Single, Single)(aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MinFlag, False, False), aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MaxFlag, False, False))
                    FORMGraph.Y2Range = Tuple.Create(Of Single, Single)(aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MinFlag, False, True), aftgraphdata.MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MaxFlag, False, True))

                    ' The child number passed is the panel's control count after adding, and the
                    ' name is empty. DisplaySingleGraphUCAndApplyFormat therefore skips its
                    ' saved-format step, which needs a name and child -1, and the next call
                    ' applies the tiled format instead.
                    DisplaySingleGraphUCAndApplyFormat("", MyGraph.pnlMultiGraph.Controls.Count)
                    ApplyGraphPropertiesToTiledGraph(GraphsetName, MyGraph)

                    If aftgraphdata.AnySkipped Then
                        anyDataSkipped = True
                        If maxSkipped < aftgraphdata.MaxNumSkipped Then maxSkipped = aftgraphdata.MaxNumSkipped
                    End If

#End Region

                End If
            Next

#End Region

            ' When a named graph set produced no data, only the first collected error message is
            ' shown.
            If renveviaGraphDataList.Count = 0 And GraphsetName <> "" Then
                If GlobalDeclarations.FORMGraph.ErrorMessages.Count > 0 Then
                    ShowMessage(GlobalDeclarations.FORMGraph.ErrorMessages(0), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            ' Points FORMGraph back at the main graph after the tiled children were plotted.
            Graph.SetGraphForm(MyGraph)

            For Each i As Integer In FormatIndexList
                GlobalDeclarations.FORMGraph.GraphFormatIndexes.Add(i)
            Next

            If anyDataSkipped Then
                ' One note covers all items and uses the largest skip count found together with
                ' the GraphMaxTotalPoints limit.
                ShowMessage("Note: plotted once every " & maxSkipped & " points to satisfy Maximum Graph Points of " & GraphMaxTotalPoints & "." & vbCrLf & "The Maximum Allowed Graph Points can be changed in User Options.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Return True
        Else
            ' When validation fails, -1 is recorded as the format index and a single graph is
            ' rendered from the current settings.
            FORMGraph.GraphFormatIndexes.Add(-1)
            Return DisplaySingleGraphUCAndApplyFormat(GraphsetName, -1)

        End If
    End Function

    ''' <summary>
    ''' Returns True only when there is no parameter load error, the legend applies and ShowData
    ''' returns an empty string. Every other path returns False, including a ShowData error and a
    ''' caught exception.
    ''' </summary>
    Public Function DisplaySingleGraphUCAndApplyFormat(GraphsetName As String, Optional Child As Integer = -1) As Boolean
        Dim SavedGraph As Graph_Cls = Nothing
        Try

            lbl_Error.Visible = False

            ' Three gates run in order: no stored load error, the legend applied successfully,
            ' then ShowData; each failure has its own error handling.
            If GraphParamsLoadError = "" Then
                If ApplyLegendToCurrentGraph() Then
                    ' Layout is suspended while the data is shown; each branch resumes it, and the
                    ' Finally block resumes it again so the exception path also resumes it.
                    GlobalDeclarations.FORMGraph.GRA_Data.SuspendLayout()

                    GlobalDeclarations.FORMGraph.GraphGraphset.Name = GraphsetName
                    ' The graph set's name and parameters are stored before ShowData runs, and
                    ' again on the failure paths, so the graph set reflects the current request
                    ' either way.
                    GlobalDeclarations.FORMGraph.GraphGraphset.SetProperties(GraphParamsSave())
                    Dim error_ As String = GlobalDeclarations.FORMGraph.ShowData(True)

                    If error_ = "" Then

                        GlobalDeclarations.FORMGraph.GraphExists = True
                        GlobalDeclarations.FORMGraph.pnlMultiGraph.Visible = True

                        If GraphsetName <> "" And Child = -1 Then 'this is to make sure we apply the format only for 1 series and not for recursive calls
                            ' Looks up the saved graph by its text in the current graph list. A
                            ' Tag that is not a Graph_Cls leaves SavedGraph as Nothing, and the
                            ' format step is skipped.
                            Dim graphTreeNode As TreeNode = FindTreeNodeByText(FORMMDI.GraphList.lst_Current, GraphsetName)
                            If graphTreeNode Is Nothing Then
                            Else
                                Try
                                    SavedGraph = DirectCast(graphTreeNode.Tag, Graph_Cls)
                                Catch ex As Exception

                                End Try

                            End If
                            If SavedGraph Is Nothing Then
                            Else
                                ' Tiled children are docked at the top and skip this step. For the
                                ' main graph, the saved properties are copied in, applied to the
                                ' graph, read back from the graph, and kept as OriginalFormat.
                                If GlobalDeclarations.FORMGraph.Dock = DockStyle.Top Then
                                Else
                                    GlobalDeclarations.FORMGraph.GraphGraphset.Format.SetProperties(SavedGraph.Format.GetProperties)
                                    GlobalDeclarations.FORMGraph.GraphGraphset.Format.ApplyProperties(GlobalDeclarations.FORMGraph, True)
                                    GlobalDeclarations.FORMGraph.GraphGraphset.Format.SetProperties(GlobalDeclarations.FORMGraph)
                                    GlobalDeclarations.FORMGraph.GraphGraphset.OriginalFormat = GlobalDeclarations.FORMGraph.GraphGraphset.Format.GetProperties
                                End If
                            End If

                        End If

                        GlobalDeclarations.FORMGraph.GRA_Data.ResumeLayout()
                        GlobalDeclarations.FORMGraph.ResizeMe()
                        ' Builds an ordinal suffix: 2 gives "nd", 3 gives "rd" and everything else
                        ' gives "th"; for example, skipdata 4 reads "every 4th point".
                        If SkippedData Then
                            Dim suff As String = "th"
                            If skipdata = 2 Then
                                suff = "nd"
                            ElseIf skipdata = 3 Then
                                suff = "rd"
                            End If
                            GlobalDeclarations.FORMGraph.ErrorMessages.Add("This graph is plotting every " & skipdata & suff & " point because of data limitations.")
                            GlobalDeclarations.FORMGraph.lblError.Text = GlobalDeclarations.FORMGraph.ErrorMessages(0)
                        End If
                        GlobalDeclarations.FORMGraph.ResetJunctionSeries()
                        Return True
                    Else
                        ' ShowData returned an error: the text goes to lblError and the graph is
                        ' cleared. Control then runs past the end of the If, so the function
                        ' returns False.
                        GlobalDeclarations.FORMGraph.GraphGraphset.Name = GraphsetName
                        GlobalDeclarations.FORMGraph.GraphGraphset.SetProperties(GraphParamsSave())
                        GlobalDeclarations.FORMGraph.lblError.Text = error_
                        GlobalDeclarations.FORMGraph.GRA_Data.ResumeLayout()
                        GlobalDeclarations.FORMGraph.clear(True)
                        GlobalDeclarations.FORMGraph.ResizeMe()
                    End If

                Else
                    ' If a graph is already shown, it is left in place and no new message is
                    ' added.
                    If GlobalDeclarations.FORMGraph.GraphExists Then
                        'Do Not Clear Error Message
                    Else

                        GlobalDeclarations.FORMGraph.GraphGraphset.Name = GraphsetName
                        GlobalDeclarations.FORMGraph.GraphGraphset.SetProperties(GraphParamsSave())

                        GlobalDeclarations.FORMGraph.ErrorMessages.Add("The action was cancelled or there was an error loading the parameters for this graph. Please check your parameters and re-generate.")
                        GlobalDeclarations.FORMGraph.clear(True)
                        GlobalDeclarations.FORMGraph.ResizeMe()
                    End If

                    Return False
                End If
            Else

                If GlobalDeclarations.FORMGraph.GraphExists Then
                    'Do Not Clear Error Message
                Else

                    GlobalDeclarations.FORMGraph.GraphGraphset.Name = GraphsetName
                    GlobalDeclarations.FORMGraph.GraphGraphset.SetProperties(GraphParamsSave())

                    GlobalDeclarations.FORMGraph.ErrorMessages.Add(GraphParamsLoadError)
                    GlobalDeclarations.FORMGraph.clear(True)
                    GlobalDeclarations.FORMGraph.ResizeMe()
                End If
                Return False
            End If

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        Finally

            ' Shows the first collected error on lbl_Error, except with more than one scenario,
            ' where the label is emptied but still made visible. In a modal form the label is
            ' moved onto the selected tab page before being brought to the front.
            If GlobalDeclarations.FORMGraph.ErrorMessages.Count > 0 Then
                lbl_Error.Text = ""
                If DataGraphSet.Scenarios.Count > 1 Then
                    lbl_Error.Text = ""
                Else
                    lbl_Error.Text = GlobalDeclarations.FORMGraph.ErrorMessages(0)
                End If
                lbl_Error.Visible = True
                If Modal Then
                    tab_Specs.SelectedTabPage.Controls.Add(lbl_Error)
                End If
                lbl_Error.BringToFront()
            End If

            GlobalDeclarations.FORMGraph.GRA_Data.ResumeLayout()

            GlobalDeclarations.FORMGraph.pnlMultiGraph.Visible = True
            ResizeMe()
        End Try

    End Function

#Region "Tiling Functions"
    ''' <summary>
    ''' Applies the saved format of one tiled child, chosen by panel control count minus 2; with the
    ''' main graph and one child in the panel, the count is 2, so FormatChildList(0) is used.
    ''' </summary>
    Private Sub ApplyGraphPropertiesToTiledGraph(GraphSetName As String, MainGraph As Graph_UC)
        Dim SavedGraph As Graph_Cls = Nothing

        If GraphSetName <> "" Then


            Dim graphTreeNode As TreeNode = FindTreeNodeByText(FORMMDI.GraphList.lst_Current, GraphSetName)
            If graphTreeNode IsNot Nothing Then

                Try
                    SavedGraph = DirectCast(graphTreeNode.Tag, Graph_Cls)
                Catch ex As Exception

                End Try

            End If

            If SavedGraph IsNot Nothing Then
                'check if index is one less than the current number of controls in the tiled Graph, because the first control is the main graph and there shouldn't yet be an entry
                If SavedGraph.Format.FormatChildList.Count > 0 And SavedGraph.Format.FormatChildList.Count > (MainGraph.pnlMultiGraph.Controls.Count - 2) Then
                    GlobalDeclarations.FORMGraph.GraphGraphset.Format.SetProperties( _
                        SavedGraph.Format.FormatChildList(MainGraph.pnlMultiGraph.Controls.Count - 2).GetProperties)
                    ' Applies the chosen format to FORMGraph and keeps it as OriginalFormat. At
                    ' this point FORMGraph refers to the child that was just plotted.
                    GlobalDeclarations.FORMGraph.GraphGraphset.Format.ApplyProperties(GlobalDeclarations.FORMGraph, True)
                    GlobalDeclarations.FORMGraph.GraphGraphset.OriginalFormat = GlobalDeclarations.FORMGraph.GraphGraphset.Format.GetProperties
                End If
            End If
        End If
    End Sub


#End Region

#End Region

End Class
