' Runs a full solver pass for the current model and then presents or exports its output.
' StartSolver first gates the run on protection, fluid-library availability, tee layouts and a
' saved project name, then clears previous output and shared run state. Next it either runs the
' solver silently or shows the solution progress form modally, and turns the outcome into a dialog
' result. That result and the form's Cancelled flag decide whether output is kept, printed,
' exported in batch or discarded. StaticPress is a standalone helper that subtracts dynamic
' pressure from total pressure.
Option Compare Text
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports AFT.ModelValidation
Imports AFT_Status_Logger
Imports Arrow.CommonReportFiles
Imports Arrow.ReportClass


Partial Module SolveMod

	'------------------------------------------------------------------------------
	' SolveMod.StartSolver
	'------------------------------------------------------------------------------
	Friend Sub StartSolver(Optional ByVal RunIsCheckpointContinuation As Boolean = False)

		Dim Cancel_Op As Boolean
		Dim answ As String
		Dim ExportFileFolder As String
		Dim BatchSolverDialogResult As DialogResult

		With FORMMDI
			.StopRecoveryFileTimer()
		End With
		If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("In StartSolver")
		' Error trapping is on in EXE mode or when the developer menu toggle is checked, and off
		' otherwise.
		If EXE_Mode Then
			ErrorTrap = True
		ElseIf FORMMenus.TB_DEVELOPER_SOLVERERRORTRAPPING.Checked Then
			ErrorTrap = True
		Else
			ErrorTrap = False
		End If

		If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Setting icons")
		With AllJctTypeObj
			' IconRotation stops being incremented once it reaches 10000.
			If .IconRotation < 10000 Then
				.IconRotation = .IconRotation + 1
			End If
			' Once the outputs are derived from the initial values, IconIndex becomes 2, so this
			' block is skipped on later runs until IconIndex drops back to 1 or below.
			If .IconIndex <= 1 Then
				.OutputPressureStag = .InitialPressure / 1
				.OutputTemperatureStag = .InitialTemperature / 2
				.SolverCost = .InitialCost / 3
				.IconIndex = 2
				If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("AllJctTypeObj.OutputPressureStag = " & .OutputPressureStag)
				If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("AllJctTypeObj.OutputTemperatureStag = " & .OutputTemperatureStag)
				If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("AllJctTypeObj.SolverCost = " & .SolverCost)
			End If
		End With


		If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Rechecking protection")
		If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Check = " & ToSTR(CheckTokenOnlyAtStart))
		CheckAppProtection(1, answ, True, False)

		' A run that needs Chempak stops here when the availability check leaves ChempakStatus at
		' 0.
		If IsAChempakFluidUsed(ComponentData.SystemData) Then
			If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Checking Chempak protection")
			CheckChempakAvailability()
			If ChempakStatus = 0 Then
				Exit Sub
			End If
		End If

		CheckTeeWyeArrangementsAndAskUser()

		' The tee check above sets isJJproblem when a tee arrangement cannot be resolved, and the
		' run is abandoned.
		If FORMMDI.isJJproblem Then
			ShowMessage("Could not determine at least one Tee arrangement based on Workspace layout. Please define the Tee junctions to proceed with the run.", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If


		' An untitled project must be saved before a run unless DemoType is 1, and cancelling the
		' save dialog aborts the run.
		If ToUpperAFT(ProjectName).Trim = "UNTITLED" And Not (DemoType = 1) Then
			SaveProjectAsDialog(Cancel_Op, True)
			If Cancel_Op Then
				Exit Sub
			End If
		End If

		ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired

		If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Clearing flags and output")
		FormWorkspace.UndoFlag = editEnum.EditNone

		SolverError = SolverErrorEnum.NO_ERRORS 'Set solver error state- no errors

		' In checkpoint append mode only the windows that depend on output are cleared. Otherwise
		' an interactive run with existing output may prompt, and the user's cancel comes back
		' through Cancel_Op.
		If CheckpointAppendMode = False Then
			If (BatchMode = False) And (ComponentData.OutputData.IsThereOutput <> 0) Then
				Graphics.ClearOutputWindows(True, True, True, Cancel_Op, False)
				If Cancel_Op Then
					Exit Sub
				End If
			Else
				Graphics.ClearOutputWindows(True, True, False, False, False)
			End If
		Else
			Graphics.ClearOutputDependentWindows()
		End If

		MessageManager.Clear()

		' SolverError was reset to NO_ERRORS just above, so this test only catches a cancel raised
		' by the clearing calls in between.
		If SolverError = SolverErrorEnum.CANCEL_SOLVER Then
			Exit Sub
		End If


		RunCompleteFlag = 0 '(= FALSE) Indicates that solver has not finished
		RunTerminatedTimeStep = 0
		RunTerminatedTime = 0.0#

		If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Cleaning tag registeries")
		ComponentData.JctTagRegister.CleanUpDeletedTags() 'clean up all deleted tags in register
		ComponentData.PipeTagRegister.CleanUpDeletedTags() 'clean up all deleted tags in register
		GSCManager.ClearAllUnusedTags()

		' History gets 10001 slots for this run. Every early exit comes before this point, so the
		' Erase at the end is always reached once the array exists.
		ReDim History(10000)


		If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Starting to load the Solution Progress form")
		FORMSolutionProgress = New SolutionProgress_Form
		With FORMSolutionProgress
			.Paused = False
			.Cancelled = False
			.LST_Message.Items.Clear()

			Select Case FORMMDI.PrimaryWindowActive
				Case PrimaryWindowEnum.WORKSPACE_WINDOW
					.ActiveFrm = FORMWorkspace

				Case PrimaryWindowEnum.MODEL_DATA_WINDOW
					.ActiveFrm = FORMInput

				Case PrimaryWindowEnum.OUTPUT_WINDOW
					.ActiveFrm = FORMOutput

				Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
					.ActiveFrm = FormGraphTabber

				Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
					.ActiveFrm = FORMVisual

				Case PrimaryWindowEnum.SIZING_WINDOW
					.ActiveFrm = FORMSizingPanel

			End Select

			StartDateAndTime = Now.ToString()
			VersionRunForArchive = GetAppVersionString(3)

			If CheckandUpdateSimulationEnd() Then
				ShowMessage("The simulation will now end on Stop Time because the previous Event or Design Alert has been deleted. This is selected in the Analysis Setup window.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If

			' Silent batch and silent API runs call the solver directly and turn success into OK
			' and any error into Cancel. Every other run shows the progress form modally and takes
			' its dialog result.
			If BatchMode OrElse AFTAPI.SilentAPIRun Then
				If SilentBatchRun OrElse AFTAPI.SilentAPIRun Then
					RunSolver(RunSolverEnum.SILENT_BATCH, False)
					If SolverError = SolverErrorEnum.NO_ERRORS Then
						If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
							ViewResults(False, True, True)
						Else
							ViewResults(False, True, True, 0)
						End If
						BatchSolverDialogResult = DialogResult.OK
					Else
						BatchSolverDialogResult = DialogResult.Cancel
					End If
				Else
					BatchSolverDialogResult = FORMSolutionProgress.ShowDialog(FORMMDI)
				End If
			Else
				BatchSolverDialogResult = FORMSolutionProgress.ShowDialog(FORMMDI)
			End If

			' Excel export happens only for interactive runs that were not cancelled and were
			' started from the output, workspace or graph window.
			If BatchSolverDialogResult <> DialogResult.Cancel AndAlso Not BatchMode AndAlso (.ActiveFrm Is FORMOutput OrElse .ActiveFrm Is FORMWorkspace OrElse .ActiveFrm Is FormGraphTabber) Then
				ExcelExportMgr.ExecuteExcelExport(FORMMDI, True)
			End If

			' When the graph tabber was active, the workspace is activated first and the tabber is
			' reactivated on the next line.
			If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.GRAPH_RESULTS_WINDOW And .ActiveFrm Is FormGraphTabber Then
				FORMMDI.SetActiveForm(FORMWorkspace)
			End If

			FORMMDI.SetActiveForm(.ActiveFrm)

			If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("DlgResult = " & BatchSolverDialogResult)
			If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("FORMIterate.DialogResult = " & FORMSolutionProgress.DialogResult)
			If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("FORMIterate.Cancelled = " & FORMSolutionProgress.Cancelled)

			' A cancel resets the model unless the solver asked to keep the output produced so
			' far.
			If BatchSolverDialogResult = DialogResult.Cancel And Not SolverError = SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT Then
				ResetModelToOnCancel()
				If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.VISUAL_REPORT_WINDOW And .ActiveFrm Is FORMVisual Then
					FORMMDI.ActiveContentChanged(FORMVisual)
				End If
			End If

			If .Minimized Then Application.DoEvents()
			' In interactive runs the message loop keeps being pumped until the form's auto timer
			' stops.
			If Not BatchMode Then
				Do While .UseTimer And .TIM_Auto.Enabled
					Application.DoEvents()
				Loop
			End If
			' The cancel state is copied out here because the progress form's controls are
			' disposed right after.
			SolverCancelFlag = .Cancelled
			Cancel_Op = .Cancelled
		End With
		DisposeControls(FORMSolutionProgress)

		If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Unloading the Solutions Progress form")

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' With lumped initialization, the solution method is restored from ActualMethodSelected
		' when that value is positive.
		If SolutionData.UseLumpedMethodToInitialize Then
			If ActualMethodSelected > 0 Then
				SolutionData.SolutionMethod = ActualMethodSelected
			End If

		End If

		If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("Cancel_Op = " & Cancel_Op)
		' Output is arranged when the run was not cancelled, or was cancelled with output kept,
		' and output exists. A multi-scenario warning also arranges it. In every other case output
		' is flagged as absent, its windows are cleared and the transient output file is closed
		' and deleted.
		If (Cancel_Op = False Or SolverError = SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT) And ComponentData.OutputData.IsThereOutput <> 0 Then 'Find out if there is anything to print
			Output_Mod.ArrangeFormOutput()
		ElseIf MultiScenarioOutputWarningExists Then
			Output_Mod.ArrangeFormOutput()
		Else
			ComponentData.OutputData.IsThereOutput = 0 'Output is deleted

			Graphics.ClearOutputWindows(False, False, False, False, True)

			TransOutFile.CloseAndDeleteFile()
		End If

		' Printing, exporting and workspace refresh happen only for runs that were not cancelled
		' and that left output.
		If (Cancel_Op = False And ComponentData.OutputData.IsThereOutput <> 0) Then

			If BatchMode = False Then
				Call PrintExternal()

			Else
				' When batch file conversion is flagged, nothing is printed or exported here.
				If BatchFlagConvertFiles = True Then

				Else
					If BatchFlagExportOutput = False Then
						Call PrintBatch() 'print output to batch device
					Else
						If BatchFlagJSONExport = True Then
							' The model key is the file name without its extension, with any
							' remaining dots removed, so "A.b.c" gives "Ab".
							Dim ModelInfo = CompareTools.Tools.GenerateModelExport(BatchJSONObject)
							BatchJSONObject.Models.Add(System.IO.Path.GetFileNameWithoutExtension(ModelInfo.FileName).Replace(".", ""), ModelInfo)

							ExportFileFolder = BuildFilePath(ProjectName, 2)
							' Dropping the last three characters and appending "TXT" swaps a
							' three-letter extension, so "Model.abc" becomes "Model.TXT". This
							' assumes the built path ends in a three-character extension.
							ExportFileFolder = ExportFileFolder.Substring(0, ExportFileFolder.Length - 3)
							ExportFileFolder = ExportFileFolder & "TXT"

							' Export the text of the model
							ExportOutput(ExportFileFolder, ",", Convert.ToChar(34), BatchFlagExportOutput)

							Call PrintBatch() 'print output to batch device

							FORMMDI.GraphList.BatchExport(BuildFilePath("", 2), ProjectName)
						Else
							ExportFileFolder = BuildFilePath(ProjectName, 2)
							ExportFileFolder = ExportFileFolder.Substring(0, ExportFileFolder.Length - 3)
							ExportFileFolder = ExportFileFolder & "TXT"

							' Export the text of the model
							ExportOutput(ExportFileFolder, ",", Convert.ToChar(34), BatchFlagExportOutput)

							Call PrintBatch() 'print output to batch device

							FORMMDI.GraphList.BatchExport(BuildFilePath("", 2), ProjectName)
						End If

					End If
				End If
			End If

			' Batch runs that name a multi-scenario graph also produce that graph's output.
			If FORMMDI.GraphList.BatchMultiScenarioGraphName <> "" And BatchMode Then
				'Output multiscenario results if any
				FORMMDI.GraphList.BatchMultiScenario()
			End If

			' With XTS enabled, text parameters are applied for index 0 and the workspace slider
			' is reset to 0. Otherwise index -1 is used.
			If (XTSEnabled) Then
				Call LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, 0)
				FORMWorkspace.SetupSlider_WS(0)
			Else
				Call LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, -1)
			End If


			' The color map layer that was current before the run is reapplied when its ID is
			' positive and still has stored info.
			Dim colormap2keep As Integer = FORMMDI.WorkspaceLayers.CurrentColorMapLayerID

			If colormap2keep > 0 Then
				If ColorMapInfoByLayer.ContainsKey(colormap2keep) Then
					ColorMapInfoByLayer(colormap2keep).ApplyMapOrAnimationToWorkspace(True)
					FORMMDI.WorkspaceLayers.AnimLayerVisibleCheck()
				End If
			End If
			FORMMDI.WorkspaceLayers.setLayerUndefinedIcon()
		End If

		' The form's controls were disposed, but the reference itself is not cleared, so its
		' status can still be marked as done.
		If Not FORMSolutionProgress Is Nothing Then
			FORMSolutionProgress.SolutionFormStatus = SolutionProgress_Form.solutionformEnum.solutionformDone
		End If

		' The run history is released, and the wait cursor set after the solve is restored to the
		' default.
		Erase History
		If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("Leaving StartSolver")
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	'-----------------------------------------------------------------------
	' SolveMod.StaticPress(DOUBLE, DOUBLE, FLOAT, FLOAT) FUNCTION
	' Procedure calculates static pressure @ cross section.
	' TotalPressure [in] Total pressure, psia
	' LocalFlow [in] DOUBLE Flowrate in a pipe
	' Area [in] FLOAT Area of pipe, ft^2
	' Density [in] FLOAT Density of flow, slug/ft^3
	'-----------------------------------------------------------------------
	Friend Function StaticPress(ByVal TotalPressure As Double, ByVal LocalFlow As Double, ByVal Area As Single, ByVal Density As Single) As Single

		' Velocity comes from mass flow divided by density times area, and pCon scales the
		' dynamic-pressure term. For example, LocalFlow 2, Density 1 and Area 0.5 give a velocity
		' of 4 and subtract 8 × pCon. A zero density or area divides a Double by zero, which gives
		' Infinity or NaN rather than an exception.
		Dim T_Velocity As Single

		'Find T_Velocity using the defination of mass flow
		T_Velocity = CSng((LocalFlow) / (Density * Area))

		'Find out static pressure by using equation : Total_Press=Static_Press+.5 * Density * T_Velocity^2;
		StaticPress = CSng(TotalPressure - 0.5 * (Density) * (Math.Pow(T_Velocity, 2)) * pCon) ' psia

	End Function

#Region "SLS"

	Private Function Stock_f_BH(ByRef Pipe As Integer, ByRef mdot As Double, ByRef Re_BH As Single, ByRef f_BH As Single) As Single
	End Function
	Private Function Stock_f_Duffy(ByRef Pipe As Integer, ByRef mdot As Double, ByRef VMax As Single, ByRef Vw As Single) As Single
	End Function


#End Region



End Module
