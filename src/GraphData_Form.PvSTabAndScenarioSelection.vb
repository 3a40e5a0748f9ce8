' Keeps the pump-vs-system pump pickers in step with each other and checks pump grouping before a
' pump-vs-system curve is built. It also decides which transient junction parameters apply to a
' junction, and manages per-graph scenario selection together with its labels, tooltips and
' design-alert flags. Finally it routes graph building to the builder that matches FormUsageType.
' Shared form state ties these parts together: FormUsageType picks the active graph,
' ScenarioIDXsSelected holds one scenario list per usage, and CheckMisaVoSetupOK assigns
' PumpCalcList, CompositeItem and PumpStationInfo, which the AreAny… helpers then read. Option
' Compare Text makes every string comparison here case-insensitive, including the "Interstage
' Bleed" and "Current Only" tests.
Option Compare Text
#Region "Imports"
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Northwoods.Go
Imports Northwoods.Go.Layout
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.ServiceModel
Imports WeifenLuo.WinFormsUI
Imports C1.C1Excel
Imports System.Net.Mime.MediaTypeNames
Imports ParametricDataDotNetStandard
Imports AFT
Imports ArrowCommon
Imports System.Xml.Linq
Imports EGIS.ShapeFileLib
Imports System.Text
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.StandaloneBarDockControl
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports PdfSharp.Drawing
Imports DevExpress.ChartRangeControlClient.Core
Imports System.Linq
Imports DevExpress.XtraTreeList.Data
#End Region
Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

#Region "Declarations and Types Etc."

#End Region
#Region "Pump vs. System tab"

    ''' <summary>
    ''' Syncs the tree's pump choice into the Pump vs. System list controls. In multi-select mode
    ''' the checked list is rebuilt only when it differs from the tree. In single mode the tree's
    ''' selected pump tag is pushed into the single-pump list.
    ''' </summary>
    Private Sub tvw_PVSMultiPump_Changed() Handles tvw_PVSMultiPump.Changed

        If tvw_PVSMultiPump.SelectMultiple = True Then
            ' We're selecting multiple pumps
            Dim PumpsNotChecked As Boolean = False
            Dim pump As GraphMultiPump
            Dim listpump As GraphMultiPumps
            ' Pumps currently checked in the tree, compared against the checked list in both
            ' directions below.
            listpump = tvw_PVSMultiPump.GetPumps(GraphDataMultiPump_Form.GetPumpsEnum.Checked, True)
            ' First direction: a list item is checked but its tag is missing from the tree's
            ' checked pumps.
            For Each item As AFTListItem In chklst_PvSMultiplePumps.CheckedItems
                If listpump.ContainsTag(item.Value) Then
                Else
                    ' This item is checked, but not in the list
                    PumpsNotChecked = True
                End If
            Next
            ' Second direction: a tree-checked pump whose tag is not checked in the list. A
            ' mismatch in either direction sets the flag.
            For Each pump In listpump
                If chklst_PvSMultiplePumps.RENVEVIAListItemDataIsChecked(pump.Tag) Then
                Else
                    ' This item is in the list but not checked
                    PumpsNotChecked = True
                End If
            Next
            If PumpsNotChecked Then
                ' Clears every check first, so stale checks do not survive the rebuild.
                For index = 0 To chklst_PvSMultiplePumps.Items.Count - 1
                    chklst_PvSMultiplePumps.SetItemCheckState(index, CheckState.Unchecked)
                Next

                ' The rebuild walks all pumps and uses each pump's show flag, not the checked
                ' subset used in the comparison above.
                For Each pump In tvw_PVSMultiPump.GetPumps(GraphDataMultiPump_Form.GetPumpsEnum.All, False)
                    If pump.show Then
                        chklst_PvSMultiplePumps.RENVEVIAListSetCheckedItem(pump.Tag)
                    End If
                Next
                ' Replays the list's MouseUp handler with Nothing sender and args, so whatever
                ' that handler does after a user click also runs for this programmatic change.
                chklst_PvSMultiplePumps_MouseUp(Nothing, Nothing)
            End If

        Else
            ' We're selecting a single pump
            Dim StagePump As Integer
            StagePump = tvw_PVSMultiPump.SelectedPumpTag
            ' Only a positive tag counts as a selected pump. Zero or negative leaves the
            ' single-pump list untouched.
            If StagePump > 0 Then
                ' Skips the call when the list already shows this pump, so it is not reselected
                ' needlessly.
                If StagePump <> lst_PvSSinglePumps.RENVEVIAListSelectedValue Then
                    lst_PvSSinglePumps.RENVEVIAListSetSelectedItem(StagePump, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Chooses the pumps for the curve from the curve-type combo and stores them in PumpCalcList
    ''' (and CompositeItem for types 1 and 2). Group checks run only when some pump, or the
    ''' composite, shows a corrected curve. Returns False after showing an error message, so callers
    ''' build nothing.
    ''' </summary>
    Private Function CheckMisaVoSetupOK() As Boolean
        Dim JctIndex As Integer

        ' Catalog Data version
        Dim CheckCatalog As Boolean = False

        Dim errstr As String = ""


        ' Index 0 is a single selected pump; indexes 1 and 2 use the checked pumps plus the
        ' composite. Any other index leaves PumpCalcList as it was and CheckCatalog False, so the
        ' function returns True.
        Select Case cmb_PvSCurveType.SelectedIndex
            Case 0
                ' Takes the selected pumps; at least one entry is required, since element 0 is
                ' read next.
                PumpCalcList = tvw_PVSMultiPump.GetPumps(GraphDataMultiPump_Form.GetPumpsEnum.Selected, False)
                JctIndex = PumpCalcList(0).index
                If PumpCalcList(0).showCorrected Then
                    CheckCatalog = True
                End If

            Case 1, 2
                PumpCalcList = tvw_PVSMultiPump.GetPumps(GraphDataMultiPump_Form.GetPumpsEnum.Checked, True)
                CompositeItem = tvw_PVSMultiPump.GetCompositeItem
                ' JctIndex ends up holding the last pump's index before being passed to
                ' SetPumpStationClassObj below.
                For Each pump In PumpCalcList
                    JctIndex = pump.index
                    If pump.showCorrected Then
                        CheckCatalog = True
                    End If
                Next
                ' A corrected composite curve alone is enough to trigger the group checks.
                If CompositeItem.showCorrected Then
                    CheckCatalog = True
                End If
            Case Else

        End Select

        ' First pass: every pump must belong to a general group. The second pass rejects groups
        ' that contain subgroups.
        If CheckCatalog Then
            Dim WorkString As String = ""
            Dim pump As GraphMultiPump
            Dim pumpdataindex As Integer
            Dim pumpgroup As Integer

            For Each pump In PumpCalcList

                pumpdataindex = GetPumpDataIndexFromJctTag(pump.Tag)
                ' A data index of zero or less is treated the same as "no group".
                If pumpdataindex > 0 Then
                    pumpgroup = ComponentData.WkspGroups.GetGroupNameIndex(PumpData(pumpdataindex).GroupSelected, Group_Cls.grouptypeEnum.grouptypeGeneral)
                Else
                    pumpgroup = 0
                End If
                ' Group index 0 means the pump is in no general group. Its number and name are
                ' added to the message.
                If pumpgroup = 0 Then
                    If WorkString.Length = 0 Then
                        ' The header is written once, before the first pump name.
                        WorkString = "The following pumps are not in a group:"

                    End If
                    WorkString = WorkString & vbCr & GlobalDeclarations.JctObj(pump.index).NumberAndName(True, 1, False)
                End If
            Next

            ' Any ungrouped pump aborts before PumpStationInfo is rebuilt, so the previous
            ' PumpStationInfo stays in place.
            If Not String.IsNullOrEmpty(WorkString) Then
                Dim sb As New System.Text.StringBuilder()
                sb.AppendLine(WorkString)
                sb.AppendLine()
                sb.AppendLine("Please select a group on the Pump Model tab of the Pump Properties window for each pump.")
                sb.AppendLine()
                sb.AppendLine("Groups are created by selecting the pipes and junctions associated with the pump. Then choose Groups from the Edit menu, then select Create to give the group a name.")
                errstr = sb.ToString
                ShowMessage(errstr, vbOKOnly, vbExclamation, Me, , MessageBoxDefaultButton.Button1, "Pump System Curve Error")
                Return False
            End If

            ' PumpStationInfo is replaced on each pass that gets this far.
            PumpStationInfo = New List(Of PumpStationClass)
            Dim GroupKey As Integer
            Dim PumpStationInfoObj As PumpStationClass
            For Each pump In PumpCalcList
                PumpStationInfoObj = New PumpStationClass
                ' VB names are case-insensitive, so this is the same local as pumpdataindex above.
                ' Every pump here passed the group check, so its index was positive there.
                PumpDataIndex = GetPumpDataIndexFromJctTag(pump.Tag)
                GroupKey = ComponentData.WkspGroups.GetGroupNameIndex(PumpData(PumpDataIndex).GroupSelected, Group_Cls.grouptypeEnum.grouptypeGeneral)
                SetPumpStationClassObj(GroupKey, pump.index, PumpStationInfoObj, JctIndex)
                ' A pump is added only when JctIndex is zero after SetPumpStationClassObj.
                ' Otherwise its group name is collected as having subgroups.
                If JctIndex = 0 Then
                    PumpStationInfo.Add(PumpStationInfoObj) ' Assume OK.
                Else
                    ' WorkString is always empty on entry to this loop because the earlier
                    ' non-empty case returned, so this header is added once.
                    If WorkString.Length = 0 Then
                        WorkString = "Groups cannot contain subgroups when creating a Pump vs. System curve. Please remove the subgroups from the following groups:"
                    End If
                    WorkString = WorkString & vbCr + "   " + ComponentData.WkspGroups(GroupKey).GroupName
                End If
            Next


            ' One group with subgroups fails the whole check, even if other pumps were already
            ' added to PumpStationInfo.
            If Not String.IsNullOrEmpty(WorkString) Then
                Dim sb As New System.Text.StringBuilder()
                sb.AppendLine(WorkString)
                errstr = sb.ToString
                ShowMessage(errstr, vbOKOnly, vbExclamation, Me, , MessageBoxDefaultButton.Button1, "Pump System Curve Error")
                Return False
            End If


        End If


        Return True

    End Function

    ''' <summary>
    ''' With EnableMisaVoFeatures on, this is True when any pump in PumpCalcList has the requested
    ''' flag (showCorrected when CheckCorrected is set, otherwise showCatalog). With it off, only
    ''' the individual-curves checkbox counts, and corrected curves always report False. For
    ''' example, features off, box checked, CheckCorrected False gives True.
    ''' </summary>
    Private Function AreAnyIndividualPumpsShown(ByVal CheckCorrected As Boolean) As Boolean

        If EnableMisaVoFeatures Then
            For Each pump In PumpCalcList
                If CheckCorrected Then
                    If pump.showCorrected Then
                        Return True
                    End If
                Else
                    If pump.showCatalog Then
                        Return True
                    End If
                End If
            Next
        Else
            If chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked Then
                If CheckCorrected Then
                    Return False
                Else
                    Return True
                End If
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' True only with EnableMisaVoFeatures on and at least one pump in PumpCalcList flagged
    ''' showFull. It returns False in every other case, including an empty list.
    ''' </summary>
    Private Function AreAnyFullSpeedPumpsShown() As Boolean

        If EnableMisaVoFeatures Then
            For Each pump In PumpCalcList
                If pump.showFull Then
                    Return True
                End If
            Next
        Else
            Return False
        End If

        Return False

    End Function

    ''' <summary>
    ''' Same rule as the full-speed check, using each pump's ShowMin flag.
    ''' </summary>
    Private Function AreAnyMinSpeedPumpsShown() As Boolean

        If EnableMisaVoFeatures Then
            For Each pump In PumpCalcList
                If pump.ShowMin Then
                    Return True
                End If
            Next
        Else
            Return False
        End If

        Return False

    End Function

#End Region


#Region "Utility"

    ''' <summary>
    ''' Decides whether a transient output parameter applies to a junction. The parameter's JctType
    ''' works as a filter: negative means "every type except the negated one", positive means "only
    ''' this type", and zero falls through to the junction-type list below. DisplayStatus below zero
    ''' hides the parameter.
    ''' </summary>
    Private Function IsJctTransWHParamOKForJunction(ByVal JctIndex As Integer, ByVal JctTransParam As transJctOutEnum) As Boolean
        Dim BoolResult As Boolean = True
        ' Example: JctType -5 on a junction of type 5 gives False. For a junction of any other
        ' type the test fails and evaluation continues down the chain.
        If ComponentData.JctTransGraphOutputParams(JctTransParam).JctType < 0 And 0 - ComponentData.JctTransGraphOutputParams(JctTransParam).JctType = JctObj(JctIndex).JctType Then
            BoolResult = False
        ElseIf ComponentData.JctTransGraphOutputParams(JctTransParam).JctType > 0 And Not (ComponentData.JctTransGraphOutputParams(JctTransParam).JctType = JctObj(JctIndex).JctType) Then
            BoolResult = False
        ElseIf ComponentData.JctTransGraphOutputParams(JctTransParam).DisplayStatus < 0 Then
            BoolResult = False
        ElseIf ComponentData.JctTransGraphOutputParams(JctTransParam).JctType > 0 Then

        Else
            Select Case JctObj(JctIndex).JctType
                Case JCT_Nonex
                    BoolResult = False
                Case JCT_Continuity
                    BoolResult = False
                Case JCT_Gate
                    BoolResult = False
                Case JCT_Demand
                    BoolResult = False
                Case JCT_Reservoir
                    BoolResult = False
                Case JCT_Tank3
                    BoolResult = False
                Case JCT_Tank1
                    BoolResult = False
                ' An ideal converter accepts only the two inlet pressure parameters named here.
                Case JCT_Idealconv
                    Select Case JctTransParam
                        Case transJctOutEnum.transJctOutAllPStaticIn, transJctOutEnum.transJctOutAllPStagIn
                            BoolResult = True
                        Case Else
                            BoolResult = False
                    End Select
                Case JCT_Heatex
                    BoolResult = False
                Case JCT_Source
                    BoolResult = False
                Case JCT_JetPump
                    BoolResult = False
                Case JunctionTypeEnum.TURBINE
                    BoolResult = False
                Case JCT_JoinBranch
                    BoolResult = False
                Case JCT_ForkBranch
                    BoolResult = False
                Case JCT_InlinePump
                Case JCT_Measurement
                Case JCT_RangePoint
                Case JCT_RangeLine
                Case JCT_RangeBox
                Case JCT_Valve1D
                Case JCT_ThreePortValve
                Case JCT_Valve2D
                Case JCT_MOV
                Case JCT_FCV
                Case JCT_PRV_PM
                Case JCT_FourPortValve
                Case JunctionTypeEnum.TURBINE
                Case JCT_ThreeWayValve
                Case JCT_CrossSection
            End Select
        End If
        Return BoolResult
    End Function

#End Region

#Region "CheckBox Properties"

#End Region

#Region "Scenario Form Usage"

    ' Purpose: Holds which forms use the scenario form

    ' Purpose: This method shows the select sceanrio form

    Private Sub btn_ProfileScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ProfileScenario.Click
        Call ShowSelectScenarioForm(formusageEnum.formusageGraphProfile)
    End Sub

    Private Sub btn_TransientPipeScenarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TransientPipeScenarios.Click
        Call ShowSelectScenarioForm(formusageEnum.formusageTransientWHPipeData)
    End Sub

    Private Sub btn_TransientJunctionsScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TransientJunctionsScenario.Click
        Call ShowSelectScenarioForm(formusageEnum.formusageTransientWHJctData)
    End Sub

    Private Sub btn_ForcesScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ForcesScenario.Click
        Call ShowSelectScenarioForm(formusageEnum.formusageTransientWHForceData)
    End Sub

    Private Sub btn_XTSScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_XTSScenario.Click
        Call ShowSelectScenarioForm(formusageEnum.formusageTransientXTSData)
    End Sub

    ''' <summary>
    ''' Opens the scenario picker preloaded with the stored scenarios for FormUsageType, plus the
    ''' current scenario. It stores the result on OK and then updates that usage's label.
    ''' </summary>
    Public Sub ShowSelectScenarioForm(ByVal graphtype As formusageEnum)
        Dim selecform As SelectScenario_Form = New SelectScenario_Form
        Dim count As Integer
        Dim start As Integer

        ' Resets the scenario manager's selection and reseeds it from the stored list, so the
        ' dialog opens showing the previous choice.
        ComponentData.ScenarioMgr.ClearSelectedScenarios()
        For count = 0 To ScenarioIDXsSelected(FormUsageType).Count - 1
            ComponentData.ScenarioMgr.AddToSelectedScenarios(ScenarioIDXsSelected(FormUsageType)(count))
        Next
        ' The current scenario is always added, so it is part of the selection handed to the
        ' dialog.
        ComponentData.ScenarioMgr.AddToSelectedScenarios(ComponentData.ScenarioMgr.CurrentNumber)

        selecform.DisableCurrent = True

        ' A modal form centers the dialog. Otherwise the dialog is placed with its top at this
        ' form's client top and its right edge at the client's left edge, because Left is the
        ' client X minus the dialog width.
        If Me.Modal = True Then
            selecform.StartPosition = FormStartPosition.CenterScreen
        Else
            selecform.StartPosition = FormStartPosition.Manual
            selecform.Top = Me.PointToScreen(New Point(0, 0)).Y
            selecform.Left = Me.PointToScreen(New Point(0, 0)).X - selecform.Width
        End If

        ' Only OK replaces the stored list; Cancel keeps it. SelectedScenarios is read from 1 to
        ' NumberOfSelectedScenarios.
        If selecform.ShowDialog(Me) = DialogResult.OK Then
            ScenarioIDXsSelected(FormUsageType).Clear()
            For start = 1 To ComponentData.ScenarioMgr.NumberOfSelectedScenarios
                ScenarioIDXsSelected(FormUsageType).Add(ComponentData.ScenarioMgr.SelectedScenarios(start))
            Next
        End If

        ' More than one stored scenario shows a count (three gives "3 Scenarios"); zero or one
        ' shows "Current Only". Changing the text raises lbl_TextChanged, which refreshes the
        ' tooltip and design alerts.
        If ScenarioIDXsSelected(FormUsageType).Count > 1 Then
            Select Case FormUsageType
                Case formusageEnum.formusageGraphProfile
                    lbl_ProfileScenario.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"
                Case formusageEnum.formusageTransientWHPipeData
                    lbl_TransientPipeScenarios.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"
                Case formusageEnum.formusageTransientWHJctData
                    lbl_TransientJunctionsScenario.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"
                Case formusageEnum.formusageTransientWHForceData
                    lbl_ForcesScenario.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"
                Case formusageEnum.formusageTransientXTSData
                    lbl_XTSScenario.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"

            End Select
        Else
            Select Case FormUsageType
                Case formusageEnum.formusageGraphProfile
                    lbl_ProfileScenario.Text = "Current Only"
                Case formusageEnum.formusageTransientWHPipeData
                    lbl_TransientPipeScenarios.Text = "Current Only"
                Case formusageEnum.formusageTransientWHJctData
                    lbl_TransientJunctionsScenario.Text = "Current Only"
                Case formusageEnum.formusageTransientWHForceData
                    lbl_ForcesScenario.Text = "Current Only"
                Case formusageEnum.formusageTransientXTSData
                    lbl_XTSScenario.Text = "Current Only"
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Shared TextChanged handler for the five scenario labels. It maps the label back to its
    ''' usage, then builds a tooltip from the stored scenarios. Design alerts, and for the profile
    ''' the solver animation option, stay on only while the selection is "Current Only".
    ''' </summary>
    Private Sub lbl_TextChanged(sender As Object, e As EventArgs) Handles lbl_TransientPipeScenarios.TextChanged, lbl_ProfileScenario.TextChanged, lbl_TransientJunctionsScenario.TextChanged, lbl_ForcesScenario.TextChanged, lbl_XTSScenario.TextChanged
        Dim selectedlabel As Label = sender
        Dim tooltextstring As String = ""
        Dim formtype As formusageEnum


        Select Case True
            Case selectedlabel Is lbl_TransientPipeScenarios
                formtype = formusageEnum.formusageTransientWHPipeData
            Case selectedlabel Is lbl_TransientJunctionsScenario
                formtype = formusageEnum.formusageTransientWHJctData
            Case selectedlabel Is lbl_ProfileScenario
                formtype = formusageEnum.formusageGraphProfile
            Case selectedlabel Is lbl_ForcesScenario
                formtype = formusageEnum.formusageTransientWHForceData
            Case selectedlabel Is lbl_XTSScenario
                formtype = formusageEnum.formusageTransientXTSData
            Case Else
                Exit Sub
        End Select


        Dim scenarioidx As Integer
        ' Guards against a usage with no stored list yet; a missing key is shown as "Current
        ' Only".
        If ScenarioIDXsSelected.ContainsKey(formtype) Then
            If ScenarioIDXsSelected(formtype).Count > 1 Then
                For Each scenarioidx In ScenarioIDXsSelected(formtype)
                    ' Scenario indexes that no longer resolve to a scenario are skipped rather
                    ' than named.
                    If ComponentData.ScenarioMgr.Scenario(scenarioidx) Is Nothing Then

                    Else
                        tooltextstring = tooltextstring & ComponentData.ScenarioMgr.Scenario(scenarioidx).Name & vbCrLf
                    End If
                Next
            Else
                tooltextstring = "Current Only"
            End If
        Else
            tooltextstring = "Current Only"

        End If

        ' With two or more stored scenarios the tooltip is one name per line. It can never equal
        ' "Current Only", so the checks below tell the two cases apart.
        ToolTip1.SetToolTip(selectedlabel, tooltextstring)

        ' Only set design alerts for the current only tab 
        ' Temporary fixes until we allow editing for all scenarios on the GRD
        Select Case True
            Case selectedlabel Is lbl_TransientPipeScenarios
                If tooltextstring = "Current Only" Then
                    tvw_TransientPipeParameters.AFTShowDesignAlerts = True
                Else
                    tvw_TransientPipeParameters.AFTShowDesignAlerts = False
                End If
            Case selectedlabel Is lbl_TransientJunctionsScenario
                If tooltextstring = "Current Only" Then
                    tvw_TransientJunctionParameters.AFTShowDesignAlerts = True
                Else
                    tvw_TransientJunctionParameters.AFTShowDesignAlerts = False
                End If
            Case selectedlabel Is lbl_ProfileScenario
                If tooltextstring = "Current Only" Then
                    tvw_ProfileParameters.AFTShowDesignAlerts = True
                    ' Re-enabling the solver animation also needs the graph results window to be
                    ' the primary window. Otherwise it keeps its current enabled state.
                    If GlobalDeclarations.FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.GRAPH_RESULTS_WINDOW Then
                        Opt_ProfileAnimateSolver.Enabled = True
                    End If
                Else
                    tvw_ProfileParameters.AFTShowDesignAlerts = False
                    ' Switches to "no animation" before disabling solver animation, so a disabled
                    ' option is never left selected.
                    If Opt_ProfileAnimateSolver.Checked Then
                        opt_ProfileAnimateNone.Checked = True
                    End If
                    Opt_ProfileAnimateSolver.Enabled = False
                End If
            ' The forces label changes only the tooltip; no design-alert setting is touched.
            Case selectedlabel Is lbl_ForcesScenario
            Case selectedlabel Is lbl_XTSScenario
                If tooltextstring = "Current Only" Then
                    tvw_XTSParameters.AFTShowDesignAlerts = True
                Else
                    tvw_XTSParameters.AFTShowDesignAlerts = False
                End If
            Case Else


        End Select

    End Sub


    'Purpose: Handles the changing of the scenarios for this form
#Region "Scenario Menu"
    ''' <summary>
    ''' Menu entry that runs the scenario button handler for the active graph type. Usages without a
    ''' scenario button do nothing.
    ''' </summary>
    Private Sub mSelectScenario_Click(sender As Object, e As EventArgs) Handles mSelectScenario.Click
        Select Case FormUsageType
            Case formusageEnum.formusageGraphProfile
                btn_ProfileScenario_Click(Nothing, Nothing)
            Case formusageEnum.formusageTransientWHForceData
                btn_ForcesScenario_Click(Nothing, Nothing)
            Case formusageEnum.formusageTransientWHPipeData
                btn_TransientPipeScenarios_Click(Nothing, Nothing)
            Case formusageEnum.formusageTransientWHJctData
                btn_TransientJunctionsScenario_Click(Nothing, Nothing)
            Case formusageEnum.formusageTransientXTSData
                btn_XTSScenario_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Drops all stored scenarios for the active graph type. Setting the label to "Current Only"
    ''' then triggers lbl_TextChanged to restore the tooltip and design alerts.
    ''' </summary>
    Private Sub mCurrentScenarioOnly_Click(sender As Object, e As EventArgs) Handles mCurrentScenarioOnly.Click
        Select Case FormUsageType

            Case formusageEnum.formusageGraphProfile
                ScenarioIDXsSelected(formusageEnum.formusageGraphProfile).Clear()
                lbl_ProfileScenario.Text = "Current Only"
            Case formusageEnum.formusageTransientWHForceData
                ScenarioIDXsSelected(formusageEnum.formusageTransientWHForceData).Clear()
                lbl_ForcesScenario.Text = "Current Only"
            Case formusageEnum.formusageTransientWHPipeData
                ScenarioIDXsSelected(formusageEnum.formusageTransientWHPipeData).Clear()
                lbl_TransientPipeScenarios.Text = "Current Only"
            Case formusageEnum.formusageTransientWHJctData
                ScenarioIDXsSelected(formusageEnum.formusageTransientWHJctData).Clear()
                lbl_TransientJunctionsScenario.Text = "Current Only"
            Case formusageEnum.formusageTransientXTSData
                ScenarioIDXsSelected(formusageEnum.formusageTransientXTSData).Clear()
                lbl_XTSScenario.Text = "Current Only"

        End Select
    End Sub
#End Region
#End Region

#Region "Forces Tab"

    Private Sub btn_ForcesComponentsIncludeFrictionHelp_Click(sender As Object, e As EventArgs) Handles btn_ForcesComponentsIncludeFrictionHelp.Click

    End Sub

    Private Sub btn_ForcesWarningHelp_Click(sender As Object, e As EventArgs) Handles btn_ForcesWarningHelp.Click

    End Sub

    Private Sub tab_Forces_VisibleChanged(sender As Object, e As EventArgs) Handles tab_Forces.VisibleChanged

    End Sub

    ''' <summary>
    ''' Scrolls three rows per wheel event whatever the delta size. Scrolling up requires TopRow to
    ''' be at least 1; scrolling down requires the last visible row to be before the row count.
    ''' </summary>
    Private Sub GRD_ForcesGraphData_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_ForcesGraphData.MouseWheel
        With GRD_ForcesGraphData
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 3
            End If
        End With
    End Sub

#End Region
#Region "Gradeline Tab"

    ''' <summary>
    ''' Same three-row wheel scrolling as the forces grid, applied to the gradeline pipes grid.
    ''' </summary>
    Private Sub GRD_GradelinePipes_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_GradelinePipes.MouseWheel
        With GRD_GradelinePipes
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 3
            End If
        End With
    End Sub
#End Region
#Region "Profile Tab"


    ''' <summary>
    ''' Same three-row wheel scrolling, applied to the profile pipes grid.
    ''' </summary>
    Private Sub GRD_ProfilePipes_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_ProfilePipes.MouseWheel
        With GRD_ProfilePipes
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 3
            End If
        End With
    End Sub

#End Region

#Region "Switch Graph Type"

    ''' <summary>
    ''' Returns the graph instruction from the builder for FormUsageType. It returns Nothing when
    ''' the usage has no builder or when the pump-vs-system setup check fails.
    ''' </summary>
    Friend Function BuildAFTGraphInstruction() As AFTGraphFunctions.AFTGraphInstruction
        Select Case FormUsageType
            Case formusageEnum.formusageTransientWHPipeData
                Return BuildTransientPipeGraphInstruction()
            Case formusageEnum.formusageTransientWHJctData
                Return BuildTransientJunctionGraphInstruction()

            Case formusageEnum.formusageGraphProfile
                Return BuildProfileGraphInstruction()
            Case formusageEnum.formusageTransientWHForceData
                Return BuildForceGraphInstruction()
            Case formusageEnum.formusagePumpSystemCurve
                ' The setup check must run first: it fills PumpCalcList and PumpStationInfo, and
                ' it shows the error message itself when it fails.
                If CheckMisaVoSetupOK() Then
                    ' The combo text is compared case-insensitively under Option Compare Text.
                    If cmb_PvSCurveType.SelectedItem.ToString = "Interstage Bleed" Then
                        Return BuildPumpSystemInterstageInstruction()
                    Else
                        Return BuildPumpSystemInstruction()
                    End If
                Else
                    Return Nothing
                End If
            Case formusageEnum.formusageGraphSlurrySystemCurve
                Return BuildSlurryPumpSystemInstruction()


            Case formusageEnum.formusageTransientXTSData
                Return BuildTransientXTSGraphInstruction()
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Same dispatch as BuildAFTGraphInstruction, but it converts the instruction into graph data.
    ''' It returns an empty list rather than Nothing when no instruction is built.
    ''' </summary>
    Friend Function BuildAFTGraphData() As List(Of AFTGraphFunctions.AFTGraphData)
        Dim instruction As AFTGraphFunctions.AFTGraphInstruction = Nothing
        Select Case FormUsageType
            Case formusageEnum.formusageTransientWHPipeData
                instruction = BuildTransientPipeGraphInstruction()
            Case formusageEnum.formusageTransientWHJctData
                instruction = BuildTransientJunctionGraphInstruction()

            Case formusageEnum.formusageGraphProfile
                instruction = BuildProfileGraphInstruction()
            Case formusageEnum.formusageTransientWHForceData
                instruction = BuildForceGraphInstruction()
            Case formusageEnum.formusagePumpSystemCurve
                If CheckMisaVoSetupOK() Then
                    If cmb_PvSCurveType.SelectedItem.ToString = "Interstage Bleed" Then
                        instruction = BuildPumpSystemInterstageInstruction()
                    Else
                        instruction = BuildPumpSystemInstruction()
                    End If
                Else
                    instruction = Nothing
                End If
            Case formusageEnum.formusageGraphSlurrySystemCurve
                instruction = BuildSlurryPumpSystemInstruction()

            Case formusageEnum.formusageTransientXTSData
                instruction = BuildTransientXTSGraphInstruction()
        End Select

        If instruction Is Nothing Then
            Return New List(Of AFTGraphFunctions.AFTGraphData)
        End If

        Dim returnvalue As List(Of AFTGraphFunctions.AFTGraphData) = AFTGraphFunctions.BuildRENVEVIAGraphDataFromInstruction(instruction)
        ' Reverses the list in place, so callers receive the series in the opposite order from the
        ' one the converter produced.
        returnvalue.Reverse()

        ' Only pump-vs-system instructions carry a curve explanation. An empty explanation leaves
        ' FORMGraph.GenerationDetails unchanged.
        If instruction.GraphType = GraphTypeEnum.PumpVsSystemCurve Then
            Dim instpvs As AFTGraphFunctions.AFTGraphInstruction_PumpvSystem = instruction
            If Not String.IsNullOrEmpty(instpvs.CurveExplanation.ToString()) Then
                FORMGraph.GenerationDetails = instpvs.CurveExplanation.ToString()
            End If
        End If

        Return returnvalue
    End Function

#End Region

End Class
