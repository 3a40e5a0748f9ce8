' Loads solved or archived results into the output window and its grids, graphs and visual
' displays, either for one scenario or for a multi-scenario comparison list. ViewResults first
' decides whether a batch run still needs displayed output (SaveToFileFallbackFolder). It then
' opens transient output files for every scenario it will show and computes final derived values.
' After rebuilding the multi-scenario output containers, it fills the general, pipe, junction,
' summary and alert sections, then closes the files and refreshes graph annotations and visual
' results. FORMOutput.LoadingResults is set on entry and cleared on every exit path, and the
' MSOutput* arrays are kept index-aligned with MSOutputNumScenarios. Requests that wait in
' FORMOutput.ViewResultsQueue are replayed at the end.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports ParametricDataDotNetStandard

Partial Module SolveMod

	Friend Sub ViewResults(ByVal FromArchiveData As Boolean, ByRef CallFromRun As Boolean, Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)

        ' Cleared again before each Exit Sub below and at the OutputError label, so other code can
        ' tell that results are being loaded.
        GlobalDeclarations.FORMOutput.LoadingResults = True

		Dim MSMode As Boolean
		Dim NumTotalSteps As Integer
		Dim Frequency As Integer
		Dim StartTime As Single
		Dim TimeStepSecs As Single
        Dim MultiScenError As MultiScenErrorEnum
        Dim ScenInd As Integer
        Dim DAGraphAnnot As GraphAnnotation
        ' In batch mode, True marks a run whose output must still be built as if displayed (saving
        ' after a run, PDF, export); when False, the quiet batch branches below skip most window
        ' work.
        Dim SaveToFileFallbackFolder As Boolean = False

        ' The ElseIf chain takes the first matching flag, so a set BatchFlagSaveOutputFile with
        ' CallFromRun False falls through to the PDF check, and the convert-files flag leaves the
        ' value False.
        If BatchMode Then
            If BatchFlagSaveOutputFile And CallFromRun Then
                SaveToFileFallbackFolder = True
            ElseIf BatchFlagSavePDFFile Then
                SaveToFileFallbackFolder = True
            ElseIf BatchFlagConvertFiles Then
            ElseIf BatchFlagExportOutput Then
                SaveToFileFallbackFolder = True
            End If
        End If

        Dim currpath As String
        ' The protection check runs only for an interactive, fresh setup, not when loading
        ' archived data.
        If (Not FromArchiveData And SetupOutput) And (BatchMode = False) Then CheckAppProtection(1, currpath, True, False)

		' In settling slurry mode both slurry output parameter sets are adjusted before any grid
		' is built from them.
		If (SlurryMode() = slurrymodeEnum.slurrymodeSettling) And (BatchMode = False) Then
			ChangeSlurryOutputParameters(SlurryOutputParams)
			ChangeSlurryOutputParameters(SlurryTransOutputParams)
        End If

        If Not BatchMode Then
            FORMMDI.displayStatus("Preparing Output -- Setting Up Scenario Information")
            Application.DoEvents() 'update display
        End If

		' Reset here; display routines may set it, and later it alone can send the user to the
		' Warnings tab.
		MultiScenarioOutputWarningExists = False

		' The multi-scenario path is taken only interactively; batch runs always use the
		' single-scenario branch below.
		If (OutputData.MultiScenDisplay = 1) And (BatchMode = False) Then
			' Checked before any file is closed or array cleared, so refusing leaves the existing
			' output untouched.
			If (ScenarioMgr.NumMSOutputScenarios > 250) Then
				ShowMessage("Cannot display more than 250 scenarios at once. Please reduce the number of scenarios in Output Control.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
				FORMOutput.LoadingResults = False
				Exit Sub
			End If

			'open a new multiscen file for output and add 1st scenario to list
			If SetupOutput = False Then
				OpenMSOutputFiles()
			Else
				'close currently active transient file
				TransOutFile.CloseFile(False)

				ClearMSOutputParams()
				' Each candidate file is created at index MSOutputNumScenarios + 1, so a rejected
				' candidate's slot is reused by the next one.
				ReDim MSOutputTransFile(ScenarioMgr.NumScenarios + 1)
				' Any analysis type other than these two leaves MSMode False and the four timing
				' values at zero.
				Select Case FORMMDI.AnalysisType
					Case analysisTypeEnum.analysisTypeSteady
						MSMode = True
						TimeStep = -1
					Case analysisTypeEnum.analysisTypeTransientXTS
						MSMode = False
						If TimeStep = -1 Then TimeStep = FORMOutput.CurrentStep
						' These timing values are what every scenario's transient file must match
						' to be accepted.
						With TransientControl
							NumTotalSteps = .TotalTimeSteps
							Frequency = .Frequency
							StartTime = .StartTimeSeconds
							TimeStepSecs = .TimeStepSeconds
						End With
				End Select
				'add 1st scenario for display
				If (ScenarioMgr.MSOutputDispCurrent = ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentFirst) Or (ScenarioMgr.MSOutputDispCurrent = ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentBoth) Then 'current scenario viewed first then others
					MSOutputTransFile(MSOutputNumScenarios + 1) = New TransientOutputFile
					MultiScenError = MultiScenErrorEnum.multiscenerrorNone
					Call MSOutputTransFile(MSOutputNumScenarios + 1).OpenFile(MSMode, ScenarioMgr.CurrentNumber, False, False)
					If MSOutputTransFile(MSOutputNumScenarios + 1).FileIsOpen Then
						If MSMode = False Then
							' Only transient files are validated; a steady file counts as accepted
							' as soon as it opens.
							MultiScenError = MSOutputTransFile(MSOutputNumScenarios + 1).CheckMultiScenFile(NumTotalSteps, Frequency, StartTime, TimeStepSecs)
						End If
						If MultiScenError = MultiScenErrorEnum.multiscenerrorNone Then
							' On acceptance the count grows and the four parallel arrays are grown
							' with ReDim Preserve, keeping entry N aligned with
							' MSOutputTransFile(N).
							MSOutputNumScenarios = MSOutputNumScenarios + 1
							ReDim Preserve MSOutputScenarioIndex(MSOutputNumScenarios)
							ReDim Preserve MSOutputScenarioColor(MSOutputNumScenarios)
							ReDim Preserve MSOutputTransFileIndex(MSOutputNumScenarios)
							ReDim Preserve MSOutputMsgManager(MSOutputNumScenarios)
							MSOutputMsgManager(MSOutputNumScenarios) = New MessageMgr()

							With ScenarioMgr
								MSOutputScenarioIndex(MSOutputNumScenarios) = .CurrentNumber
								' The color comes from the scenario's position in the output list,
								' not from its scenario number.
								MSOutputScenarioColor(MSOutputNumScenarios) = .MSOutputScenarioColor(.GetMSOutputScenarioOrderNumber(.CurrentNumber))
							End With
							MSOutputTransFileIndex(MSOutputNumScenarios) = MSOutputNumScenarios
						Else
							' A rejected file is closed and its slot is left to be overwritten by
							' the next candidate.
							MSOutputTransFile(MSOutputNumScenarios + 1).CloseFile(False)
						End If
					Else
						MultiScenError = MultiScenErrorEnum.multiscenerrorNoOutputFile
					End If

					'make sure scenario whose file is now open is not included in multi scen display list
					For ScenInd = 1 To ScenarioMgr.NumMSOutputScenarios
						If ScenarioMgr.MSOutputScenarioIndex(ScenInd) = ScenarioMgr.CurrentNumber Then ScenarioMgr.MSOutputScenarioError(ScenInd) = MultiScenError : Exit For
					Next ScenInd
				End If

				For ScenInd = 1 To ScenarioMgr.NumMSOutputScenarios
					'open transient output file for display scenario (m/s push button screen in Output Control form)
					MultiScenError = MultiScenErrorEnum.multiscenerrorNone
					' With First, the current scenario was handled above and is skipped here.
					If (ScenarioMgr.MSOutputScenarioIndex(ScenInd) = ScenarioMgr.CurrentNumber) And (ScenarioMgr.MSOutputDispCurrent = ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentFirst) Then 'first scenario already added
						'do nothing
					Else
						' With Both, the current scenario is listed a second time, but only if
						' entry 1 really holds it, meaning it was accepted above.
						If (ScenarioMgr.MSOutputScenarioIndex(ScenInd) = ScenarioMgr.CurrentNumber) And (ScenarioMgr.MSOutputDispCurrent = ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentBoth) And MSOutputNumScenarios > 0 Then 'first scenario already added
							If MSOutputScenarioIndex(1) = ScenarioMgr.CurrentNumber Then
								'both is only an option if the current scenario is viewed first
								MSOutputTransFile(MSOutputNumScenarios + 1) = New TransientOutputFile
								MSOutputNumScenarios = MSOutputNumScenarios + 1
								ReDim Preserve MSOutputScenarioIndex(MSOutputNumScenarios)
								ReDim Preserve MSOutputScenarioColor(MSOutputNumScenarios)
								ReDim Preserve MSOutputTransFileIndex(MSOutputNumScenarios)
								ReDim Preserve MSOutputMsgManager(MSOutputNumScenarios)
								MSOutputMsgManager(MSOutputNumScenarios) = New MessageMgr()
								MSOutputScenarioIndex(MSOutputNumScenarios) = ScenarioMgr.MSOutputScenarioIndex(ScenInd)
								MSOutputScenarioColor(MSOutputNumScenarios) = ScenarioMgr.MSOutputScenarioColor(ScenInd)
								MSOutputTransFileIndex(MSOutputNumScenarios) = MSOutputNumScenarios
								' The duplicate entry refers to the same file object as entry 1,
								' so no second file is opened for it.
								MSOutputTransFile(MSOutputNumScenarios) = MSOutputTransFile(1)
							End If
						Else
							' Every other listed scenario follows the same open, check and accept
							' cycle, and its outcome is written to its entry's error field.
							MSOutputTransFile(MSOutputNumScenarios + 1) = New TransientOutputFile
							Call MSOutputTransFile(MSOutputNumScenarios + 1).OpenFile(MSMode, ScenarioMgr.MSOutputScenarioIndex(ScenInd), False, False)
							If MSOutputTransFile(MSOutputNumScenarios + 1).FileIsOpen Then
								If MSMode = False Then
									MultiScenError = MSOutputTransFile(MSOutputNumScenarios + 1).CheckMultiScenFile(NumTotalSteps, Frequency, StartTime, TimeStepSecs)
								End If
								If MultiScenError = MultiScenErrorEnum.multiscenerrorNone Then
									MSOutputNumScenarios = MSOutputNumScenarios + 1
									ReDim Preserve MSOutputScenarioIndex(MSOutputNumScenarios)
									ReDim Preserve MSOutputScenarioColor(MSOutputNumScenarios)
									ReDim Preserve MSOutputTransFileIndex(MSOutputNumScenarios)
									ReDim Preserve MSOutputMsgManager(MSOutputNumScenarios)
									MSOutputMsgManager(MSOutputNumScenarios) = New MessageMgr()
									MSOutputScenarioIndex(MSOutputNumScenarios) = ScenarioMgr.MSOutputScenarioIndex(ScenInd)
									MSOutputScenarioColor(MSOutputNumScenarios) = ScenarioMgr.MSOutputScenarioColor(ScenInd)
									MSOutputTransFileIndex(MSOutputNumScenarios) = MSOutputNumScenarios
								Else
									MSOutputTransFile(MSOutputNumScenarios + 1).CloseFile(False)
								End If
								ScenarioMgr.MSOutputScenarioError(ScenInd) = MultiScenError
							Else
								ScenarioMgr.MSOutputScenarioError(ScenInd) = MultiScenErrorEnum.multiscenerrorNoOutputFile
							End If
						End If
					End If
				Next ScenInd
				' Called only after the whole scenario list is built.
				If UseOutputFileOnly Then SetTransFileToCurrentMSFileObj()
				' If output-file-only mode accepted no scenario, a caution is shown and loading
				' stops with LoadingResults cleared.
				If UseOutputFileOnly AndAlso MSOutputNumScenarios = 0 Then
					MultiScenError = MultiScenErrorEnum.multiscenerrorNoOutputFile
					ShowNoOutputCaution()

					TransOutFile.CloseFile(False)
					FORMOutput.LoadingResults = False
					Exit Sub
				End If
			End If
		Else
			' Without setup, the existing entry 1 is reopened for the current scenario; failure
			' jumps to OutputError.
			If SetupOutput = False Then
				Call MSOutputTransFile(1).OpenFile(False, ScenarioMgr.CurrentNumber, False, False)
				If MSOutputTransFile(1).FileIsOpen = False Then GoTo OutputError
			Else
				' Setup rebuilds a one-entry list for the current scenario, with every MSOutput
				' array sized to 1.
				ClearMSOutputParams()
				MSOutputNumScenarios = 1
				ReDim MSOutputTransFile(1)
				MSOutputTransFile(1) = New TransientOutputFile
				TransOutFile.CloseFile(False)

				ReDim Preserve MSOutputScenarioIndex(MSOutputNumScenarios)
				ReDim Preserve MSOutputScenarioColor(MSOutputNumScenarios)
				ReDim Preserve MSOutputTransFileIndex(MSOutputNumScenarios)
				ReDim Preserve MSOutputMsgManager(MSOutputNumScenarios)
				MSOutputMsgManager(MSOutputNumScenarios) = New MessageMgr()


				MSOutputScenarioIndex(1) = ScenarioMgr.CurrentNumber
				MSOutputTransFileIndex(1) = 1
				ScenarioMgr.MSOutputScenarioError(1) = MultiScenErrorEnum.multiscenerrorNone

				Select Case FORMMDI.AnalysisType
					Case analysisTypeEnum.analysisTypeSteady
						' A failed steady open only aborts through the UseOutputFileOnly check
						' below; transient failure aborts at once.
						MSOutputTransFile(1).OpenFile(True, -1, False, False)
						TimeStep = -1
					Case analysisTypeEnum.analysisTypeTransientXTS
						MSOutputTransFile(1).OpenFile(False, -1, False, False)
						If MSOutputTransFile(1).FileIsOpen = False Then GoTo OutputError
						If TimeStep = -1 Then TimeStep = FORMOutput.CurrentStep
				End Select

				If UseOutputFileOnly Then
					If MSOutputTransFile(1).FileIsOpen = False Then
						MultiScenError = MultiScenErrorEnum.multiscenerrorNoOutputFile
						GoTo OutputError
					End If
				End If

				' TransOutFile now refers to the same object as entry 1, so closing TransOutFile
				' later closes that file.
				TransOutFile = MSOutputTransFile(1)
			End If
		End If

        ' In output-file-only mode, final values are refreshed before the derived quantities below
        ' are computed.
        If UseOutputFileOnly Then GSCManager.UpdateFinalValues(True)

		' Final DP and KPipe at the chosen time step are computed only for single-scenario
		' display.
		If OutputData.MultiScenDisplay = 0 Then
			Call CalcFinalDP(True, TimeStep)
			Call CalcFinalKPipe(True, TimeStep)
		End If
		' When not called right after a run, pipe values and concentrations are restored from
		' output before the final density and DH values are derived from them.
		If SetupOutput = True Then
			Call CalcFinalDT()
			If CallFromRun = False Then
				SOLVMOD2.UpdatePipeRgValues()
				SOLVMOD2.SetPipeConcentrationsFromOutput()
				If ComponentData.SystemData.DatabaseSource = 6 Then
					RefProp.ConfigureProjectFluidCompositionArrays(0)
					SOLVMOD2.UpdateSTPConditions(1, objtypesEnum.objtypePipe)
				End If
			End If
			SOLVMOD2.SetSTPandNormalDensityOnAllPipes()
			SOLVMOD2.CalcFinalDH()

            ' These two steps run only when output is actually displayed; sorting by tag always
            ' runs during setup.
            If (BatchMode = False) Or SaveToFileFallbackFolder Then
                ClearVR()
                CheckJctDeltas()
            End If
            SortOutputByTag()
        End If

        If SetupOutput Then
            ' Each setup gets eight fresh multi-scenario containers, one per grid type, each reset
            ' before any display routine fills it.
            MSPipeOutput = New MultiScenarioOutput()
            MSPipeOutput.GridType = objtypesEnum.objtypePipe
            ResetOutputGridInformation(MSPipeOutput)
            MSJctOutput = New MultiScenarioOutput()
            MSJctOutput.GridType = objtypesEnum.objtypeJct
            ResetOutputGridInformation(MSJctOutput)
            MSPumpSumOutput = New MultiScenarioOutput()
            MSPumpSumOutput.GridType = objtypesEnum.objtypePumpSummary
            ResetOutputGridInformation(MSPumpSumOutput)
            MSValveSumOutput = New MultiScenarioOutput()
            MSValveSumOutput.GridType = objtypesEnum.objtypeValveSummary
            ResetOutputGridInformation(MSValveSumOutput)
            MSHexSumOutput = New MultiScenarioOutput()
            MSHexSumOutput.GridType = objtypesEnum.objtypeHexSummary
            ResetOutputGridInformation(MSHexSumOutput)
            MSTankSumOutput = New MultiScenarioOutput()
            MSTankSumOutput.GridType = objtypesEnum.objtypeTankSummary
            ResetOutputGridInformation(MSTankSumOutput)
            MSOptPipeOutput = New MultiScenarioOutput()
            MSOptPipeOutput.GridType = objtypesEnum.objtypePipeOptOutput
            ResetOutputGridInformation(MSOptPipeOutput)
            MSSlurryOutput = New MultiScenarioOutput()
            MSSlurryOutput.GridType = objtypesEnum.objtypeSlurryOutput
            ResetOutputGridInformation(MSSlurryOutput)
        End If

        ' Set before the display calls so that they see output as present.
        OutputData.IsThereOutput = True
        'don't update output window graphics in quiet mode
        If BatchMode And (SaveToFileFallbackFolder = False) Then
            DispGeneralData(False, False)
        ElseIf SetupOutput = True Then
            FORMMDI.displayStatus("Preparing Output -- General Section Information")
            Application.DoEvents()
            DispGeneralData(SaveToFileFallbackFolder, FromArchiveData)
        End If
        If (BatchMode = False) Or (SaveToFileFallbackFolder = True) Then
            ' Each summary section is built only when that component type exists in the model;
            ' valves count check, control and relief types together.
            If NumberOfComponentTypes(JunctionTypeEnum.PUMP) > 0 Then DispGenPumpData(SetupOutput, TimeStep)
            If (NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.RELIEF_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE)) > 0 Then DispGenVlvData(SetupOutput, TimeStep)
            If NumberOfComponentTypes(JunctionTypeEnum.HEAT_EXCH) > 0 Then DispGenHexData(SetupOutput, TimeStep)
            If NumberOfComponentTypes(JunctionTypeEnum.TANK) > 0 Then DispGenTankData(SetupOutput, TimeStep)
            If OutputData.BalanceDetail = -1 Then DispGenMassEnergyBalance(SetupOutput, TimeStep)
        End If

        ' Output is archived only right after a solve with setup, never when showing archived
        ' data; the status text is skipped in quiet batch runs.
        If (CallFromRun And SetupOutput) And (FromArchiveData = False) Then 'archive current scenario output values after model is solved
            If BatchMode And (SaveToFileFallbackFolder = False) Then
                ScenarioMgr.ArchiveOutput(False)
            Else
                FORMMDI.displayStatus("Preparing Output -- Archiving Results")
                Application.DoEvents()
                ScenarioMgr.ArchiveOutput(False)
            End If
        End If

        ' Quiet batch runs only produce sizing constraint output when automated sizing is in use;
        ' otherwise full pipe results are built.
        If BatchMode And (SaveToFileFallbackFolder = False) Then
            If IsAutomatedSizingUsedAny() Then DispPipeConstraintOutput(PipeIndexFromRow)
        Else
            FORMMDI.displayStatus("Preparing Output -- Pipe Results")
            Application.DoEvents()
            DispPipeResults(SetupOutput, TimeStep)
        End If
		' Design alerts are evaluated in every mode, including quiet batch.
		DispPipeDesignAlerts(SetupOutput, TimeStep)
        If BatchMode And (SaveToFileFallbackFolder = False) Then
            If IsAutomatedSizingUsedAny() Then
                DispJctConstraintOutput(JunctionTypeEnum.PUMP, JctIndexFromRow)
                DispJctConstraintOutput(JunctionTypeEnum.RELIEF_VALVE, JctIndexFromRow)
                DispJctConstraintOutput(objtypesEnum.objtypeNone, JctIndexFromRow)
            End If
        Else
            FORMMDI.displayStatus("Preparing Output -- Junction Results")
            Application.DoEvents()
            DispJctResults(SetupOutput, TimeStep, CallFromRun)
        End If
        DispJctDesignAlerts(SetupOutput, TimeStep)
        If NumberOfComponentTypes(JunctionTypeEnum.PUMP) > 0 Then DispPumpDesignAlerts(SetupOutput, TimeStep)
        If (NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.RELIEF_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE)) > 0 Then DispValveDesignAlerts(SetupOutput, TimeStep)
        If NumberOfComponentTypes(JunctionTypeEnum.HEAT_EXCH) > 0 Then DispHexDesignAlerts(SetupOutput, TimeStep)
        If NumberOfComponentTypes(JunctionTypeEnum.TANK) > 0 Then DispTankDesignAlerts(SetupOutput, TimeStep)
        If (BatchMode = False) Or (SaveToFileFallbackFolder = True) Then
            DispGenGSCVariables(SetupOutput, TimeStep)
            DispGenGSCGoals(SetupOutput, TimeStep)
        End If

        If (BatchMode = False) Or (SaveToFileFallbackFolder = True) Then
            DispWarnings()
            DispDesignAlerts()
        End If

		' Messages are archived with the scenario unless they came from the archive.
		If FromArchiveData = False Then
			ScenarioMgr.ArchiveMsgMgrOutput()
		End If

		If (BatchMode = False) Or (SaveToFileFallbackFolder = True) Then
            ' The time-step slider exists only for the two transient analysis types.
            If (SetupOutput = True) And ((FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Or (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH)) Then FORMOutput.SetupSlider(TimeStep)
            'turn on tabs and then display general table information
            If (FromArchiveData = False) And (SetupOutput = True) Then
                ChangeMenus(3)
            End If
            FORMMenus.TB_View_SelectGraphData.Enabled = True

            If SetupOutput Then
                With FORMOutput
                    Dim haswarning As Boolean = False
                    Dim hasdesignalert As Boolean = False
                    Dim hascriticalmsg As Boolean = False
                    ' Tab choice follows priority: critical, warning or error messages, then
                    ' design alerts, then caution or info, then a multi-scenario warning. For
                    ' example, with only a caution the Warnings tab is selected in normal text
                    ' color, and any critical message also turns the list red.
                    If (MessageManager.NumMessagesOfLevel(warninglevelEnum.warninglevelCritical) > 0) Or (MessageManager.NumMessagesOfLevel(warninglevelEnum.warninglevelWarning) > 0) Or (MessageManager.NumMessagesOfLevel(warninglevelEnum.warninglevelError) > 0) Then 'there exist critical messages in list, warning window should be shown
                        haswarning = True
                        hascriticalmsg = True
                    ElseIf MessageManager.NumDesignAlerts > 0 Then 'design alerts exist
                        hasdesignalert = True
                    ElseIf (MessageManager.NumMessagesOfLevel(warninglevelEnum.warninglevelCaution) > 0) Or (MessageManager.NumMessagesOfLevel(warninglevelEnum.warninglevelInfo) > 0) Then 'there exists caution or info messages in list
                        haswarning = True
                    ElseIf MultiScenarioOutputWarningExists Then
                        haswarning = True
                    End If

                    If haswarning Then
                        .TAB_GeneralOutput.SelectedTab = .TAB_GeneralOutput.TabPageFromKey("Warnings") 'make sure warning form is visible
                    ElseIf hasdesignalert Then
                        .TAB_GeneralOutput.SelectedTab = .TAB_GeneralOutput.TabPageFromKey("Design Alerts") 'make sure design alert form is visible
                    Else
                        .TAB_GeneralOutput.SelectedTab = .TAB_GeneralOutput.TabPageFromKey("General")
                    End If
                    If hascriticalmsg Then
                        .LST_GeneralOutput.ForeColor = Color.Red
                    Else
                        .LST_GeneralOutput.ForeColor = SystemColors.WindowText
                    End If
                    .Refresh()
                End With
            End If
        End If

        ' All display work is done, so the active and multi-scenario files are closed here.
        TransOutFile.CloseFile(False)

        CloseMSOutputFiles()

        'refresh all graphs
        Dim IsThereGoAnn As Integer = NumberOfGraphAnnotations(False)
        Dim IsThereAFTGraphAnn As Integer = NumberOfGraphAnnotations(True)

        If IsThereGoAnn > 0 Then
            Dim FormNum As Integer = 1
            Dim cancform As New Cancel_Form()
            If IsThereAFTGraphAnn > 0 Then
                FORMMDI.displayStatus("Preparing Output -- Plotting Graph Annotations")
                cancform.ShowGenericMessage(AFTAppName, "Plotting Graph Annotations " & AddParen(FormNum & " of " & IsThereAFTGraphAnn, False) & "...", False)
                cancform.Show()
            End If
            ' Each graph annotation gets a rebuilt instruction; one without an instruction is
            ' skipped, and only visible annotations marked for replot are regenerated and counted
            ' in FormNum.
            FORMGraphData.ReInit(False)
            For ann As Integer = 1 To AnnotationMgr.NumAnnotations
                If TypeOf AnnotationMgr(ann).GoAnnotation Is AFTView_GraphAnnotation Then
                    Dim ganAFT As AFTView_GraphAnnotation = CType(AnnotationMgr(ann).GoAnnotation, AFTView_GraphAnnotation)
                    ganAFT.RefreshGraph = True 'data could have changed 
                    ganAFT.CreateGraphInstructionFromGraphCls()
                    If ganAFT.GraphInstruction Is Nothing Then Continue For
                    If (CType(AnnotationMgr(ann), GraphAnnotation)).ReplotAfterRun = True AndAlso AnnotationMgr(ann).GoAnnotation.Visible Then
                        cancform.ShowGenericMessage(AFTAppName, "Plotting Graph Annotations " & AddParen(FormNum & " of " & IsThereAFTGraphAnn, False) & "...", False)
                        If CType(AnnotationMgr(ann), GraphAnnotation).GraphAnnotationUI.GraphUIDefinition IsNot Nothing Then FORMGraphData.GraphParamsLoad(ganAFT.GraphUIDefinition.GetProperties())
                        Call ganAFT.GenerateGraph()
                        FormNum = FormNum + 1
                    End If
                    ' The annotation that is selected in the workspace is remembered so its
                    ' definition UI can be shown again after all plots are done.
                    If FORMWorkspace.DiagramWS.Selection.Contains(AnnotationMgr(ann).GoAnnotation) Then DAGraphAnnot = AnnotationMgr(ann)
                End If
            Next
            ' Closed even when it was never shown.
            cancform.Close()
        End If
        If DAGraphAnnot IsNot Nothing Then
            FORMGraphData.ReInit(False)
            DAGraphAnnot.GraphAnnotationUI.ShowGraphDefinitionUI()
            DAGraphAnnot.GraphAnnotationUI.OnGotSelection(FORMWorkspace.DiagramWS.Selection)
        End If

        OutputData.IsThereOutput = True
        ApplyDesignAlertLayer()

        If BatchMode Then
            ClearMSOutputParams()
        Else
            FORMOutput.ShowLabelDirections(False)
            ' A negative image index becomes 0; if the chosen image has no parameters, image 2 is
            ' used for XTS or WH transient runs and image 1 otherwise.
            Dim VROutNum As Integer = VisualOutput.CurrentVRImage
            If VROutNum < 0 Then VROutNum = 0

            If Not OutputData.IsThereOutput Then
                VisualOutput.CurrentVRImage = 0 'display control tab
                VROutNum = 0
            ElseIf VisualOutput.NumTotalParams(VROutNum) = 0 Then
                If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    VROutNum = 2
                ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                    VROutNum = 2
                Else
                    VROutNum = 1
                End If
            End If
            VisualOutput.CurrentVRImage = VROutNum 'display Visual Results Graph items which are available

            ' Visual results are redrawn only when their window is not minimized and auto refresh
            ' is on.
            If (FORMVisual.WindowState <> FormWindowState.Minimized) And VisualOutput.AutoRefresh Then 'refresh is not done after loading a file
                If Not BatchMode Then RefreshVRGraphics(CallFromRun)
            End If

            ' After styles are applied, column dragging is set on each output grid, skipping
            ' Nothing entries in the junction and summary grid lists.
            Call SetFormStyles(FORMOutput, 0)
            With FORMOutput
                .GRD_CostReport.AllowDragging = AllowDraggingEnum.Columns
                .GRD_JunctionLoss.AllowDragging = AllowDraggingEnum.Columns
                .GRD_JunctionTransient.AllowDragging = AllowDraggingEnum.Columns
                .GRD_PipeOptOutput.AllowDragging = AllowDraggingEnum.Columns
                .GRD_PipeOutput.AllowDragging = AllowDraggingEnum.Columns
                .GRD_PipeSlurry.AllowDragging = AllowDraggingEnum.Columns
                .GRD_PipeSlurryTransient.AllowDragging = AllowDraggingEnum.Columns
                .GRD_TransientPipeOutput.AllowDragging = AllowDraggingEnum.Columns
                .GRD_PipeHeatTransfer.AllowDragging = AllowDraggingEnum.Columns
            End With
            For Each grd As RENVEVIAGrid In FORMOutput.GRDLST_JunctionOutput
                If Not grd Is Nothing Then grd.AllowDragging = AllowDraggingEnum.Columns
            Next
            For Each grd As RENVEVIAGrid In FORMOutput.GRDLST_Summary
                If Not grd Is Nothing Then grd.AllowDragging = AllowDraggingEnum.Columns
            Next
            FORMMDI.displayStatus(GetTrimmedScenarioName(ScenarioMgr.CurrentPathName, "Scenario: "))
            Call Application.DoEvents()

            If SetupOutput Then
                ' Invokes the zoom handler directly so the current zoom setting is applied to the
                ' newly built grids.
                FORMOutput.tb_ZoomGlobalTrack_ValueChanged(FORMOutput.tb_ZoomGlobalTrack, New EventArgs)
            End If
            If IsAutomatedSizingUsedAny() Then
                If OptimizationData.LockAfterRun Then FORMSizingPanel.LockAllSizingControls()
            End If

            'force update of note marquer positions after the output grid is shown
            OutputNotesMgr.RefreshOutputGridNotes()
        End If

        ' Alerts are displayed in every mode before the loading flag is cleared.
        FORMMDI.DisplayAlerts()

        FORMOutput.LoadingResults = False

        ' The queue is copied out first, so each replayed call, which runs with LoadingResults
        ' already cleared, drains only requests added during it.
        Dim viewResQueue As List(Of System.Tuple(Of Boolean, Boolean, Boolean, Integer))
        If FORMOutput.ViewResultsQueue.Count > 0 Then
            viewResQueue = New List(Of System.Tuple(Of Boolean, Boolean, Boolean, Integer))
            While FORMOutput.ViewResultsQueue.Count <> 0
                viewResQueue.Add(FORMOutput.ViewResultsQueue.Dequeue)
            End While

            For Each resInfo As System.Tuple(Of Boolean, Boolean, Boolean, Integer) In viewResQueue
                ViewResults(resInfo.Item1, resInfo.Item2, resInfo.Item3, resInfo.Item4)
            Next
        End If

        ' With the developer API option checked, the loaded results are also saved as the initial
        ' guess.
        If FORMMDI.tb_DeveloperAPI.Checked = True Then
            Dim val As Boolean = False
            SaveResultsAsInitialGuess(val)
        End If

        ' Restarted only on the success path; the early exits and OutputError do not restart it.
        FORMMDI.StartRecoveryFileTimer()
        Exit Sub

' Reached only from the single-scenario path when entry 1's file could not be opened. With no
' output file name in output-file-only mode the windows are cleared without a message; otherwise
' an error is shown.
OutputError:
        TransOutFile.CloseFile(False)
        If UseOutputFileOnly AndAlso MSOutputTransFile(1).OutFileName Is Nothing Then
            ClearOutputWindows(False, False, False, False, False)
        Else
            Cursor.Current = Cursors.Default
            ShowMessage("Error writing results to Output window.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            ClearOutputWindows(False, True, False, False, False)
        End If
        FORMOutput.ClearWarningLevel()
        FORMMDI.displayStatus(GetTrimmedScenarioName(ScenarioMgr.CurrentPathName, "Scenario: "))
        Application.DoEvents()
        FORMOutput.LoadingResults = False

	End Sub

End Module
