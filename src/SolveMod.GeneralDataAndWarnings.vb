Option Explicit On
Imports System.Web
Imports RENVEVIA.FlaggedMessages
Imports RENVEVIA.FlaggedMessages.FlaggedMessage
Imports MessageMgr = RENVEVIA.FlaggedMessages.MessageManager
Imports System.IO
Imports System.IO.Path
Imports System.Collections.Generic
Imports RENVEVIA
Partial Module SolveMod


    ''' <summary>
    ''' Fills the General output tab set and then runs the post-solution checks that add warnings.
    ''' BatchExport fills the form even in batch mode. FromArchiveData skips the checks and the
    ''' global messages that add to MessageManager.
    ''' </summary>
    Private Sub DispGeneralData(Optional ByVal BatchExport As Boolean = False, Optional ByVal FromArchiveData As Boolean = False)
        If ErrorTrap Then
            ' ErrorHandler sits just before End Sub, so any error skips every remaining step and
            ' leaves the output only partly filled.
            On Error GoTo ErrorHandler
        End If
        Dim badchk As List(Of String)
        Dim tab As RENVEVIATab

        'Clear general output form
        If Not BatchMode Or BatchExport Then
            ' Controls stay hidden while they are rebuilt. DispWarnings makes the list and
            ' warnings tree visible again later.
            FORMOutput.LST_GeneralOutput.Visible = False
            FORMOutput.TREE_Warnings.Visible = False
            FORMOutput.TREE_DesignAlerts.Visible = False
            FORMOutput.LST_GeneralOutput.Items.Clear()
            FORMOutput.TREE_Warnings.ClearNodes()
            ' Columns are removed as well as nodes, so SetUpWarningsTree and SetUpDesignAlertsTree
            ' rebuild them from scratch on every call.
            FORMOutput.TREE_Warnings.Columns.Clear()
            FORMOutput.TREE_DesignAlerts.ClearNodes()
            FORMOutput.TREE_DesignAlerts.Columns.Clear()
            FORMOutput.SetUpWarningsTree()
            FORMOutput.SetUpDesignAlertsTree()

            tab = FORMOutput.TAB_GeneralOutput
            ' Pages are re-added in a fixed order. Cost Report, when present, is always appended
            ' last.
            tab.TabPages.Clear()

            Dim GeneralPage As New RENVEVIATabPage
            With GeneralPage
                .Name = "General"
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "General", "", "", "", "", "", "")
                .Tag = "General"
                .Controls.Add(FORMOutput.LST_GeneralOutput)
                .BackColor = System.Drawing.SystemColors.Control
            End With
            FORMOutput.LST_GeneralOutput.Dock = System.Windows.Forms.DockStyle.Fill
            tab.TabPages.Add(GeneralPage)

            Dim WarningsPage As New RENVEVIATabPage
            With WarningsPage
                .Name = "Warnings"
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Warnings", "", "", "", "", "", "")
                .Tag = "Warnings"
                .Controls.Add(FORMOutput.TREE_Warnings)
                .BackColor = System.Drawing.SystemColors.Control
            End With
            FORMOutput.TREE_Warnings.Dock = System.Windows.Forms.DockStyle.Fill
            tab.TabPages.Add(WarningsPage)

            Dim DesignAlertsPage As New RENVEVIATabPage
            With DesignAlertsPage
                .Name = "Design Alerts"
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Design Alerts", "", "", "", "", "", "")
                .Tag = "Design Alerts"
                .Controls.Add(FORMOutput.TREE_DesignAlerts)
                .BackColor = System.Drawing.SystemColors.Control
            End With
            FORMOutput.TREE_DesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
            tab.TabPages.Add(DesignAlertsPage)

            Dim AppliedStandardsPage As New RENVEVIATabPage
            With AppliedStandardsPage
                ' This Name must match the string passed to RemoveTabFromTabStrip below.
                .Name = "Applied_Standards"
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Applied Standards", "", "", "", "", "", "")
                .Tag = "Applied Standards"
                .Controls.Add(FORMOutput.LST_Standards)
                .BackColor = System.Drawing.SystemColors.Control
            End With
            FORMOutput.LST_Standards.Dock = System.Windows.Forms.DockStyle.Fill
            tab.TabPages.Add(AppliedStandardsPage)
            FORMOutput.LST_Standards.Visible = True
            tab = Nothing
        End If

        If Not BatchMode Or BatchExport Then
            'List applied standards
            DispAppliedStandards(FORMOutput.LST_Standards)
            ' The Applied Standards tab is dropped when no standard was listed.
            If FORMOutput.LST_Standards.Items.Count = 0 Then
                'Remove tab page
                RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Applied_Standards")
                FORMOutput.LST_Standards.Visible = False
            End If
        End If

        If Not FromArchiveData Then
            'Check that every Flaggedmessage is also added into GSCResultsData
            CheckGSCResults()

            'Check if a pipe is disabled and the balances are turned off
            CheckDisabledBalance()
        End If

        'Disp Solution type and solver results
        Call DispGenSolution(BatchExport)

        'Disp Solution Control Info
        If Not BatchMode Or BatchExport Then
            ' These two values are read here, before ChkRelax runs further down.
            GeneralSolutionControlInfo(FORMOutput.LST_GeneralOutput, FlowRelaxLoweredVal, FlowTolLoweredVal)  'fixr6.06
            GeneralFluidInfo_Arrow(FORMOutput.LST_GeneralOutput)
            DispChempakFluidInfo()
            GeneralSystemInfo(FORMOutput.LST_GeneralOutput)

            'Disp Flow Results
            DispGenFlow()

            'Disp Energy Results
            If IsHeatTransferModeled() Then
                DispGenEnergy()
            End If

            'Disp Heat Transfer Results
            DispGenHeatTransfer()

            'Check for orifice model
            If NumberOfComponentTypes(12) > 0 Then
                CheckOrificeLossModel()
            End If

            'Disp Pressure Results
            DispGenPress()

            'Disp Min/Max Temp Results
            If IsHeatTransferModeled() Then
                DispGenMinMaxTemp()
            End If

            If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                DispGenOptInfo(FORMOutput.LST_GeneralOutput)
            End If

        End If

        If IsAutomatedSizingUsedAny() Then

            'Disp optimization info
            If OptimizationData.OptimizeLevel >= OptLevelEnum.optlevelUse And Not BatchMode Or BatchExport Then
                DispGenOptInfo(FORMOutput.LST_GeneralOutput)
            End If

            'Disp optimization warnings
            If OptimizationData.OptimizeLevel >= OptLevelEnum.optlevelFullAnalysis Then
                DispGenOptWarnings(FORMOutput.LST_GeneralOutput)

            End If
        End If

        'Disp Cost Info
        If Not BatchMode Or BatchExport Then
            DispGenCostInfo(FORMOutput.LST_GeneralOutput)
        End If

        'Disp Stock Data
        If Not BatchMode Or BatchExport Then
            DispStockData()
        End If


        If Not FromArchiveData Then
            'Obtain timing parameters(async levels and least count)
            CheckTimingParameters()

            'Check for decreased relaxation parameter and flow tolerance output properties
            ChkRelax()

            'Check for pump results that are not within limits
            If NumberOfComponentTypes(17) > 0 Then ChkPumpResults()

            'Check if any pumps had viscosity corrections applied
            ChkPumpViscosityCorrections()
        End If

        'Check for errors in jet pump modeling
        If NumberOfComponentTypes(18) > 0 Then DispGenJetPump()

        If Not FromArchiveData Then
            'Check for special valve states
            If NumberOfComponentTypes(21) + NumberOfComponentTypes(10) + NumberOfComponentTypes(9) > 0 Then
                CheckSpecialValveState()
            End If

            'Check for detailed tee arrangement
            If NumberOfComponentTypes(7) > 0 Then
                CheckDetailedTeeArrangement()
            End If

            'Check for reversed spray heads
            If NumberOfComponentTypes(16) > 0 Then CheckSprayState()

            'Check for junctions that are being modeled as cavitating
            ChkJunctionCavitation()

            'Check for control valves out of range
            If NumberOfComponentTypes(9) > 0 Then ChkControlValveRange()

            'Check for pipe states that may indicate pressures below the vaporization pressure (gage)
            ChkPipePress()

            'Check Chempak property range
            CheckChempakPropertyRange()

            'Check temperature range
            ChkTempRange()
            'disp warning message if calculated temperature is out of the REFPROP property package range
            ChkTempRange_REFPROP()

            'Check for invalid maximum pressure in enthalpy table
            CheckEnthalpyDataMaxPressure()

            'Check for convection coefficient check for heat transfer
            ChkConvectionCoefficientRanges()

            'Check for heat transfer computed on dead pipes (heatBC<>none but opflow always 0) fixs9.03a
            CheckForDeadPipesWithHeatTransferInputs()

            'Check for resistance curve flow range
            ChkResistanceCurveFlowRange()

            FORMMDI.displayStatus("Preparing Output -- Checking Saturation Conditions")
            ' Lets the status text repaint during the long checks. It also processes any queued
            ' user input while this sub is still running.
            System.Windows.Forms.Application.DoEvents()

            'Check for laminar gas flow
            CheckLaminarGasFlow()

            'Check for saturation conditions
            CheckSaturationConditions()

            'Check the Chempak property range again--since the first time thrue we may not have had the current our info
            'Also, on the first opbase we may not have actually calculated gases due to round-off errors
            'but after we have calculated flow we will have so here we check again
            CheckChempakPropertyRange()

            FORMMDI.displayStatus("Preparing Output -- Checking Sonic Choking")
            System.Windows.Forms.Application.DoEvents()

            'Check for sonic choking
            CheckSonicChoking(-1, -1)

            'Check for dynamic mixture outflow condition
            CheckDynamicMixtureOutflow()

            'Check for dynamic mixture composition condition
            CheckDynamicMixtureComposition()

            'Check separators for initial liquid in bottom pipe
            If NumberOfComponentTypes(26) > 0 Then CheckSeparators()

            'Check results to see if operating within map
            If NumberOfComponentTypes(17) > 0 Then ChkOperatingWithinCompressorMap()

            If NumberOfComponentTypes(17) > 0 Then ChkCompressorResults()

            'Disp Flow balance results
            DispGenFlowBal()

            'Disp Energy balance results
            If IsHeatTransferModeled() Then
                Call DispGenEnergyBal()
            End If

            'Check for foward flow through end gates
            ChkForwardFlow()

            'Check for problems with pipe length
            ChkPipeLen()

            'Check for problems with tank elevation
            CheckTankPipeElev()

            'Check for problems with pipe elevation
            ChkNegDepthInFlow()

            'Check if any variable densities were modeled during the solution
            CheckVariableDensityUse()

            'Check for hot or cold tank temperatures out of range
            CheckTemperatureLimits()

            'Check for pressures out of range
            CheckPressureLimits()

            'Check sound power levels
            CheckSoundPowerLevel()

            'Check finite tank composition adjustment for optimization with xts
            If NumberOfComponentTypes(2) > 0 AndAlso XTSEnabled Then CheckFiniteTankComposition()
        End If

        If BatchExport Or Not BatchMode Then
            ' General -- Check for choked data
            DispSonicChokeInfo()
        End If

        If Not BatchMode Or BatchExport Then
            'disp deltas/max fluctuation results (autosize)
            DispGenJctDeltas()

            ' The split is listed only for values from 0 to 0.1 inclusive. For example, 0.05 is
            ' shown, but -1 or 0.2 is not.
            If UserMinFlowSplit >= 0.0# And UserMinFlowSplit <= 0.1 Then
                With FORMOutput.LST_GeneralOutput
                    AddBlankLineIfNeeded(FORMOutput.LST_GeneralOutput)
                    .Items.Add("User minimum tee flow split = " & ToSTR(UserMinFlowSplit))
                End With
            End If

            If UseStaticPressureAtDeadTee = SwitchEnum.switchOptionOn Then
                With FORMOutput.LST_GeneralOutput
                    AddBlankLineIfNeeded(FORMOutput.LST_GeneralOutput)
                    .Items.Add("Use static pressure at detailed tees with dead branches")
                End With
            End If

        End If


        If Not FromArchiveData Then
            If Not SolutionData.FlowBalance Then
                ' Passes an empty detail list, so the message carries no extra lines.
                badchk = New List(Of String)()
                MessageManager.addMessage(MessageMgr.messageTypeEnum.GlobalMassBalanceDisabled, badchk, -1, False)
            End If

            ' The energy balance message is raised only when heat transfer is modeled.
            If Not SolutionData.EnergyBalance And IsHeatTransferModeled() Then
                badchk = New List(Of String)()
                MessageManager.addMessage(MessageMgr.messageTypeEnum.GlobalEnergyBalanceDisabled, badchk, -1, False)
            End If
            'gsc 4071 check if each scenario has the same end user time in XTS
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                ChkExtrapolatedTransientData()
            End If
        End If

        ' Event messages are shown even for archived data. Only the extrapolation check above
        ' depends on FromArchiveData.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            If Not BatchMode Or BatchExport Then
                DispGenEventMessages()
            End If
        End If

        'Disp special valve information for all component types
        If Not BatchMode Or BatchExport Then
            DisplaySpecialValveInfo()
        End If

        'fixc8.33d, disp messages for special pipe loss breakdown
        DisplaySpecialPipeLossInfo()

        If Not BatchMode Or BatchExport Then
            If CostOrSizingLevel() >= CostOrSizingEnum.Level2ForOptimzeAndCost Then 'fixc8
                Dim PageTemp As RENVEVIATabPage
                Dim TabTemp As RENVEVIATab = FORMOutput.TAB_GeneralOutput
                PageTemp = New RENVEVIATabPage
                With PageTemp
                    ' This Name must match the string passed to RemoveTabFromTabStrip below.
                    .Name = "Cost_Report"
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Cost Report", "", "", "", "", "", "")
                    .Tag = "Cost Report"
                    .Controls.Add(FORMOutput.GRD_CostReport)
                    .BackColor = System.Drawing.SystemColors.Control
                End With

                FORMOutput.GRD_CostReport.Dock = System.Windows.Forms.DockStyle.Fill
                TabTemp.TabPages.Add(PageTemp)
                TabTemp = Nothing

                If OutputData.MultiScenDisplay = multiscenOutputToggleEnum.multiscenoutputtoggleRows Then
                    'STS-6776 fix: add DispCostReportSummaryMultiScenario() for multi-scenario Cost Summary report
                    If OutputData.ShowSubTotalsOnly = 0 Then
                        DispCostReportMultiScenario()
                    Else
                        DispCostReportSummaryMultiScenario()
                    End If
                Else
                    'fix11.02: move cost report display for sinlge scenario to Optimization_Mod
                    DisplayCostReport(PipeIndexFromRow, JctIndexFromRow)
                End If

                'If there is no pipe in the grid, remove Cost Report tab page from Output form
                With FORMOutput.GRD_CostReport
                    ' Fewer than 2 rows or 2 columns leaves nothing past the first row or column.
                    ' For example, a 1 x 5 grid loses its tab.
                    If .Rows < 2 Or .Cols < 2 Then
                        'remove tab page
                        RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Cost_Report")
                        .Visible = False
                    Else
                        FORMOutput.GRD_CostReport.Visible = True
                    End If
                End With

            End If


            If OutputData.DetailedOptControls = DetailedOptEnum.DetailedOptBooleanTrue Then
                'Disp Optimization Status Warnings
                DispDetailedOptInfo(FORMOutput.LST_GeneralOutput)
            End If

        End If

ErrorHandler:
    End Sub

    ''' <summary>
    ''' Maps WarningLevel to the tab icon: 5 shows a blue circle, 4 a blue triangle and 2 a red
    ''' triangle. Any other level, including 1 and 3, clears the icon.
    ''' </summary>
    Private Sub UpdateWarningTabIcon()
        Select Case FORMOutput.WarningLevel
            Case 5
                FORMOutput.TAB_Warnings.Image = My.Resources.aft16_warning_blueCircle
            Case 4
                ' Only this icon is rescaled to 16 x 16, and a new Bitmap is made on each call.
                Dim pic = My.Resources.aft16_warning_blueTriangle
                Dim resized = New Bitmap(pic, New Size(16, 16))
                FORMOutput.TAB_Warnings.Image = resized
            Case 2
                FORMOutput.TAB_Warnings.Image = My.Resources.aft16_warning_redTriangle
            Case Else
                FORMOutput.TAB_Warnings.Image = Nothing
        End Select


    End Sub

    ''' <summary>
    ''' Rebuilds the warnings tree. In row layout it adds a summary block, then one block per shown
    ''' scenario. Other layouts use loadWarningMessages.
    ''' </summary>
    Private Sub DispWarnings()
        'Disp warnings
        Dim SumString, tempstr As String
        Dim ParNode, NodeTemp As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim wasProcessingUnarchive As Boolean
        Dim TempMsgMgr As MessageMgr
        Dim AllMessageLines As List(Of String)

        ' Duplicates are cleared before the copy below, so the current scenario's manager receives
        ' the de-duplicated list.
        MessageManager.ClearMessageDuplicates()
        FORMOutput.TREE_Warnings.ClearNodes()
        FORMOutput.TREE_DesignAlerts.ClearNodes()

        'Sync MSOutputMsgManager with current MessageMgr GSC-19
        'fix11.02a: set to false (prevent unarchive code crashing)
        wasProcessingUnarchive = ScenarioMgr.ProcessingUnarchive
        ' The flag must be restored after the loop. The summary block below repeats this save,
        ' clear and restore.
        ScenarioMgr.ProcessingUnarchive = False

        For i As Integer = 1 To MSOutputNumScenarios
            ' The current scenario takes the live MessageManager, so messages raised by the checks
            ' in this session appear. Other scenarios load from their stored archive lines.
            If MSOutputScenarioIndex(i) = ScenarioMgr.CurrentNumber Then
                MSOutputMsgManager(i).CopyMeFrom(MessageManager)
            Else
                MSOutputMsgManager(i).loadMsgs(ScenarioMgr.Scenario(MSOutputScenarioIndex(i)).GetAllMsgMgrArchiveLines)
            End If
        Next
        ScenarioMgr.ProcessingUnarchive = wasProcessingUnarchive

        'Disp warning tab icon based on current warning level
        UpdateWarningTabIcon()
        FORMOutput.LST_GeneralOutput.Visible = True
        FORMOutput.TREE_Warnings.Visible = True
        ' Reset on each call. It is set again only by the multi-scenario summary messages below.
        MultiScenarioOutputWarningExists = False


        If OutputData.MultiScenDisplay = multiscenOutputToggleEnum.multiscenoutputtoggleRows Then


            'Create temporary message manager (so MessageManager instance is not modified)
            TempMsgMgr = New MessageMgr

            'List scenarios included in Output
            AllMessageLines = New List(Of String)
            ParNode = Nothing 'Not yet
            ' Declared As Object but only ever hold Booleans. They are read through CBool and Not
            ' further down.
            Dim CurrentIsIncluded As Object = False
            Dim CurrentHadNoError As Object = False
            wasProcessingUnarchive = ScenarioMgr.ProcessingUnarchive
            ScenarioMgr.ProcessingUnarchive = False
            For i As Integer = 1 To MSOutputNumScenarios
                tempstr = "  #" & FormatIntValue(i, 0, MSOutputNumScenarios) & " -- " & ScenarioMgr.Scenario(MSOutputScenarioIndex(i)).FullPath

                'Set message -- Make a message entry that is singular so it can be placed under this node
                AllMessageLines = New List(Of String)
                AllMessageLines.Add(tempstr)
                ' The message id is the output position i, not the scenario number.
                TempMsgMgr.addMessage(MessageMgr.messageTypeEnum.MultiScenarioOutputScenarioList, AllMessageLines, i, False)

                'UPGRADE_WARNING: Couldn't resolve default property of object CurrentIsIncluded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If MSOutputScenarioIndex(i) = ScenarioMgr.CurrentNumber Then CurrentIsIncluded = True
            Next

            Dim NoOutputExists As Boolean = False
            Dim OutputInvalid As Boolean = False
            ' This loops over every scenario selected for output (ScenarioMgr's own index array).
            ' The loop above covered only the shown ones, so the two counts can differ.
            For i As Integer = 1 To ScenarioMgr.NumMSOutputScenarios
                Select Case ScenarioMgr.MSOutputScenarioError(i)
                    Case MultiScenErrorEnum.multiscenerrorNone
                        SumString = ""
                        OutputInvalid = False
                    Case MultiScenErrorEnum.multiscenerrorNoOutputFile
                        SumString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "The output file could not be opened", "", "", "", "", "", "")
                        OutputInvalid = True
                        'UPGRADE_WARNING: Couldn't resolve default property of object CurrentHadNoError. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If ScenarioMgr.MSOutputScenarioIndex(i) = ScenarioMgr.CurrentNumber Then CurrentHadNoError = True
                    Case MultiScenErrorEnum.multiscenerrorXTSSteps
                        SumString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "The number of calculation time steps does not match current scenario", "", "", "", "", "", "")
                        OutputInvalid = True
                    Case MultiScenErrorEnum.multiscenerrorXTSFrequency
                        SumString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "The output data frequency does not match current scenario", "", "", "", "", "", "")
                        OutputInvalid = True
                    Case MultiScenErrorEnum.multiscenerrorXTSStartTime
                        SumString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "The calculation starting time does not match current scenario", "", "", "", "", "", "")
                        OutputInvalid = True
                    Case MultiScenErrorEnum.multiscenerrorXTSDeltaTime
                        SumString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "The calculation time step length does not match current scenario", "", "", "", "", "", "")
                        OutputInvalid = True
                    Case Else
                        SumString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Incompatible output file", "", "", "", "", "", "")
                        OutputInvalid = True
                End Select
                'Handle output errors with sub-warnings
                If OutputInvalid Then
                    ' Only the first invalid scenario carries the heading line. Later ones get an
                    ' empty first line. For example, with three invalid scenarios, the second and
                    ' third start with "".
                    If Not NoOutputExists Then
                        tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "The Following Scenarios Could Not Be Shown In The Output", "", "", "", "", "", "")
                        NoOutputExists = True
                    Else
                        tempstr = ""
                    End If
                    AllMessageLines = New List(Of String)
                    AllMessageLines.Add(tempstr)
                    ' Each entry becomes "   <path> -- <reason>", indented three spaces.
                    SumString = "   " & ScenarioMgr.Scenario(ScenarioMgr.MSOutputScenarioIndex(i)).FullPath & " -- " & SumString
                    AllMessageLines.Add(SumString)
                    TempMsgMgr.addMessage(MessageMgr.messageTypeEnum.MultiScnearioOutputErrorList, AllMessageLines, ScenarioMgr.MSOutputScenarioIndex(i), False)
                    MultiScenarioOutputWarningExists = True
                End If
            Next i
            ' Only one of these closing messages is added, checked in this order: none shown
            ' though some were selected, none selected, the current scenario's file failed, the
            ' current scenario not shown.
            If MSOutputNumScenarios = 0 And ScenarioMgr.NumMSOutputScenarios > 0 Then
                AllMessageLines = New List(Of String)
                TempMsgMgr.addMessage(MessageMgr.messageTypeEnum.MultiScenarioOutputNoValidOutput, AllMessageLines, -1, False)
                MultiScenarioOutputWarningExists = True
            ElseIf MSOutputNumScenarios = 0 Then
                AllMessageLines = New List(Of String)
                TempMsgMgr.addMessage(MessageMgr.messageTypeEnum.MultiScenarioOutputNoneSelected, AllMessageLines, -1, False)
                MultiScenarioOutputWarningExists = True
                'UPGRADE_WARNING: Couldn't resolve default property of object CurrentHadNoError. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf CBool(CurrentHadNoError) Then
                AllMessageLines = New List(Of String)
                TempMsgMgr.addMessage(MessageMgr.messageTypeEnum.MultiScenarioOutputCurrentNoOutput, AllMessageLines, -1, False)
                MultiScenarioOutputWarningExists = True
                'UPGRADE_WARNING: Couldn't resolve default property of object CurrentIsIncluded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf Not CurrentIsIncluded Then
                AllMessageLines = New List(Of String)
                TempMsgMgr.addMessage(MessageMgr.messageTypeEnum.MultiScenarioOutputCurrentNotDisplayed, AllMessageLines, -1, False)
                MultiScenarioOutputWarningExists = True
            End If

            'Add mutiple scenario summary node to tree
            SumString = "========== " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Multiple Scenario Summary", "", "", "", "", "", "").ToUpper & " =========="
            ' ParNode is Nothing, so each block is a top-level node.
            NodeTemp = FORMOutput.TREE_Warnings.AppendNode(New Object() {SumString}, ParNode)
            TempMsgMgr.displayMsgs(FORMOutput.TREE_Warnings, NodeTemp, CStr(0), False)
            'Add a blank line
            FORMOutput.TREE_Warnings.AppendNode(New Object() {""}, ParNode)

            'go through all scenarios and refer to scenario's message manager
            ScenarioMgr.ProcessingUnarchive = wasProcessingUnarchive
            For i As Integer = 1 To MSOutputNumScenarios
                SumString = "========== " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Scenario", "", "", "", "", "", "").ToUpper & ": " & ScenarioMgr.Scenario(MSOutputScenarioIndex(i)).FullPath & " =========="
                NodeTemp = FORMOutput.TREE_Warnings.AppendNode(New Object() {SumString}, ParNode)
                ' A scenario with no messages gets a "No Warnings" child. ExpandAll then expands
                ' the whole tree, not just this node.
                If MSOutputMsgManager(i).NumMessages > 0 Then
                    MSOutputMsgManager(i).displayMsgs(FORMOutput.TREE_Warnings, NodeTemp, ScenarioMgr.Scenario(MSOutputScenarioIndex(i)).FullPath, False)
                Else
                    FORMOutput.TREE_Warnings.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Warnings", "", "", "", "", "", "")}, NodeTemp)
                    FORMOutput.TREE_Warnings.ExpandAll()
                End If
                'Add a blank line
                FORMOutput.TREE_Warnings.AppendNode(New Object() {""}, ParNode)
            Next i
        Else
            'Load all messages in tree
            FORMOutput.loadWarningMessages()
        End If


    End Sub

End Module
