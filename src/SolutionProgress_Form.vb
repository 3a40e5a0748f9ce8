' Displays the progress of a solver run and lets the user pause, resume, cancel, change settings
' or leave for a result view while the run goes on. The Load handler resets the flags, then lays
' out and colors the controls for the analysis type and sizing mode. It calls
' IterateForm_Activated last, which marks the form Running and calls RunSolver from inside the
' Load event. Buttons, menu items and the API entry points share the Cancelled and Paused flags
' through the Friend properties. The view buttons set DialogResult to OK, record the chosen result
' form in ActiveFrm and close the form, and TIM_Auto can click them automatically when UseTimer is
' True.
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils
Imports EGIS

Imports System.Drawing.Imaging
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExp = DevExpress.XtraCharts
Friend Class SolutionProgress_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lifecycle of the form. Load sets Ready, and IterateForm_Activated moves Ready to Running
    ''' just before calling RunSolver. The members here assign only these two values.
    ''' </summary>
    Friend Enum solutionformEnum

        solutionformReady
        solutionformRunning
        solutionformPaused
        solutionformDone
    End Enum

    Private mvarCancelled As Boolean
    Private mvarPaused As Boolean
    Private mvarMinimized As Boolean
    Private mvarSolutionFormStatus As solutionformEnum
    ''' <summary>
    ''' Records which result form the view button chose: FORMOutput, FORMVisual, FORMWorkspace or
    ''' FormGraphTabber.
    ''' </summary>
    Friend Property ActiveFrm As Form
    ''' <summary>
    ''' Gates TIM_Auto_Tick, which does nothing while this is False. Help, history and the output,
    ''' visual and workspace handlers clear it, so an automatic click cannot close the form on top
    ''' of a user action. StartTimer only enables the timer and leaves this flag alone.
    ''' </summary>
    Friend UseTimer As Boolean

    ''' <summary>
    ''' Load and IterateForm_Activated write mvarSolutionFormStatus directly and do not go through
    ''' this setter.
    ''' </summary>
    Friend Property SolutionFormStatus() As solutionformEnum
        Get
            SolutionFormStatus = mvarSolutionFormStatus
        End Get
        Set(ByVal Value As solutionformEnum)
            mvarSolutionFormStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' For each quantity, the absolute/relative type in SolutionData decides which of the two
    ''' output boxes takes the form's BackColor and is blanked; the other box gets
    ''' SystemColors.Window. A type that is neither leaves both boxes Window-colored. For example,
    ''' FlowType = FLOWTYPE_ABSOL greys and empties TXT_Q_Out_Abs and leaves TXT_Q_Out_Rel
    ''' Window-colored.
    ''' </summary>
    Private Sub SetTextBoxColors()
        'Set the color of non-input textboxes (ie. output or iteration textboxes) to be the same as the background color.
        'Allows user to distinguish between input and output information

        With SolutionData
            If .FlowType = flowTypeEnum.FLOWTYPE_ABSOL Then
                TXT_Q_Out_Abs.BackColor = BackColor
                TXT_Q_Out_Abs.Text = ""
                TXT_Q_Out_Rel.BackColor = SystemColors.Window
            ElseIf .FlowType = flowTypeEnum.FLOWTYPE_RELATIVE Then
                TXT_Q_Out_Abs.BackColor = SystemColors.Window
                TXT_Q_Out_Rel.BackColor = BackColor
                TXT_Q_Out_Rel.Text = ""
            Else
                TXT_Q_Out_Abs.BackColor = SystemColors.Window
                TXT_Q_Out_Rel.BackColor = SystemColors.Window
            End If

            If .PressureType = pressureTypeEnum.PRESSTYPE_ABSOL Then
                TXT_P_Out_Abs.BackColor = BackColor
                TXT_P_Out_Abs.Text = ""
                TXT_P_Out_Rel.BackColor = SystemColors.Window
            ElseIf .PressureType = pressureTypeEnum.PRESSTYPE_RELATIVE Then
                TXT_P_Out_Abs.BackColor = SystemColors.Window
                TXT_P_Out_Rel.BackColor = BackColor
                TXT_P_Out_Rel.Text = ""
            Else
                TXT_P_Out_Abs.BackColor = SystemColors.Window
                TXT_P_Out_Rel.BackColor = SystemColors.Window
            End If

            ' When heat transfer is not modeled, all three TH boxes, including the iteration box,
            ' are greyed and blanked. When it is modeled, TXT_TH_Iter is restored to Window color
            ' before the output pair is chosen.
            If IsHeatTransferModeled() Then
                TXT_TH_Iter.BackColor = SystemColors.Window
                If .TemperatureEnthalpyType = temperatureEnthalpyTypeEnum.TEMPENTH_ABSOL Then
                    TXT_TH_Out_Abs.BackColor = BackColor
                    TXT_TH_Out_Abs.Text = ""
                    TXT_TH_Out_Rel.BackColor = SystemColors.Window
                ElseIf .TemperatureEnthalpyType = temperatureEnthalpyTypeEnum.TEMPENTH_RELATIVE Then
                    TXT_TH_Out_Abs.BackColor = SystemColors.Window
                    TXT_TH_Out_Rel.BackColor = BackColor
                    TXT_TH_Out_Rel.Text = ""
                Else
                    TXT_TH_Out_Abs.BackColor = SystemColors.Window
                    TXT_TH_Out_Rel.BackColor = SystemColors.Window
                End If
            Else
                TXT_TH_Out_Abs.BackColor = BackColor
                TXT_TH_Out_Rel.BackColor = BackColor
                TXT_TH_Iter.BackColor = BackColor
                TXT_TH_Out_Abs.Text = ""
                TXT_TH_Out_Rel.Text = ""
                TXT_TH_Iter.Text = ""
            End If

            ' Without a concentration balance, all three concentration boxes are greyed and
            ' emptied. With one, only the output pair is recolored and TXT_Concentration_Iter
            ' keeps its color.
            If .ConcentrationBalance Then
                If .ConcentrationType = concentrationTypeEnum.CONCENTRATION_ABSOL Then
                    TXT_Concentration_Out_Abs.BackColor = BackColor
                    TXT_Concentration_Out_Abs.Text = ""
                    TXT_Concentration_Out_Rel.BackColor = SystemColors.Window
                ElseIf .ConcentrationType = concentrationTypeEnum.CONCENTRATION_RELATIVE Then
                    TXT_Concentration_Out_Abs.BackColor = SystemColors.Window
                    TXT_Concentration_Out_Rel.BackColor = BackColor
                    TXT_Concentration_Out_Rel.Text = ""
                Else
                    TXT_Concentration_Out_Abs.BackColor = SystemColors.Window
                    TXT_Concentration_Out_Rel.BackColor = SystemColors.Window
                End If
            Else
                TXT_Concentration_Out_Abs.BackColor = BackColor
                TXT_Concentration_Out_Abs.Text = ""
                TXT_Concentration_Out_Rel.BackColor = BackColor
                TXT_Concentration_Out_Rel.Text = ""
                TXT_Concentration_Iter.BackColor = BackColor
                TXT_Concentration_Iter.Text = ""
            End If

            ' The sizing boxes are greyed only when OptimizeLevel is below OptNone and gscAccess
            ' is not gscAccessUse. `And` evaluates both sides, and nothing here sets these boxes
            ' back to Window color.
            If IsAutomatedSizingUsedAny() Then
                With OptimizationData
                    If .OptimizeLevel < OptimizeLevelStyle.OptNone And FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse Then
                        TXT_Opt_Iter.BackColor = BackColor
                        TXT_Cost.BackColor = BackColor
                        TXT_BestCost.BackColor = BackColor
                    End If
                End With
            End If

        End With

    End Sub

    ''' <summary>
    ''' Yes sets UserStopGA so that sizing stops after the current generation, as the prompt says,
    ''' and No clears it. Any other result leaves UserStopGA as it was.
    ''' </summary>
    Private Sub tsAcceptSizing_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsAcceptSizing.Click
        Dim lAnswer As String
        Dim lResult As DialogResult
        lAnswer = "Stop the Genetic Algorithm sizing after the current generation?"
        lResult = ShowMessage(lAnswer, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NONE, MessageBoxDefaultButton.Button1, Nothing, 0)
        If lResult = DialogResult.Yes Then
            UserStopGA = True
        ElseIf lResult = DialogResult.No Then
            UserStopGA = False
        End If

    End Sub

    ''' <summary>
    ''' APICancelling is raised only for the duration of the click, so BTN_Cancel_Click skips its
    ''' confirmation prompt. It is lowered afterwards, so later clicks by the user are asked again.
    ''' </summary>
    Friend Sub APICancel()
        APICancelling = True
        BTN_Cancel_Click(Nothing, Nothing)
        APICancelling = False
    End Sub

    ''' <summary>
    ''' Behaves exactly like a click by the user, so a second call on a paused form takes one of the
    ''' resume branches.
    ''' </summary>
    Friend Sub APIPause()
        BTN_Pause_Click(Nothing, Nothing)
    End Sub

    Private APICancelling As Boolean = False
    ''' <summary>
    ''' Limits ShowLongRuntimeFlyout to one automatic opening per form instance. The manual toggle
    ''' does not look at this flag.
    ''' </summary>
    Private LongRuntimeAutoShowed As Boolean = False
    ''' <summary>
    ''' The confirmation is asked only when the solver reports no error and the call does not come
    ''' from APICancel. Answering No sets DialogResult back to None so the form stays open. With a
    ''' solver error pending, as when the timer cancels a failed batch run, the cancel goes straight
    ''' through.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("Iterate cancel clicked", 0, "", 8, 0, False)
        If SolveMod.SolverError = SolveMod.SolverErrorEnum.NO_ERRORS AndAlso Not APICancelling Then
            Dim lAnswer As String = "Are you sure you want to cancel?"
            Dim lResult As DialogResult = ShowMessage(lAnswer, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NONE, MessageBoxDefaultButton.Button2, Nothing, 0)
            If lResult = DialogResult.No Then
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If
        End If
        If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("Cancel = Yes", 0, "", 8, 0, False)
        ' Disables the view buttons so that no result view can be started while the form is
        ' closing.
        PNL_ViewResultsButtons.Enabled = False
        ' Only a cancel of an error-free run ends batch mode. A cancel caused by a solver error
        ' leaves BatchMode as it was.
        If SolveMod.SolverError = SolveMod.SolverErrorEnum.NO_ERRORS Then BatchMode = False
        Paused = False
        Cancelled = True
        ' Cancelled and DialogResult are set before Close, so the caller of ShowDialog and any
        ' reader of Cancelled both see the cancellation.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("DialogResult = " & CStr(Me.DialogResult), 0, "", 8, 0, False)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Every handler here that sets Cancelled or Paused to True sets the other one False, so the
    ''' two flags are never both True after one of these handlers runs.
    ''' </summary>
    Friend Property Cancelled() As Boolean
        Get
            Cancelled = mvarCancelled
        End Get
        Set(ByVal Value As Boolean)
            mvarCancelled = Value
        End Set
    End Property

    Friend Property Paused() As Boolean
        Get
            Paused = mvarPaused
        End Get
        Set(ByVal Value As Boolean)
            mvarPaused = Value
        End Set
    End Property

    ''' <summary>
    ''' IterateForm_Activated clears this flag when it finds the form past the Ready state. Load
    ''' only sets it False.
    ''' </summary>
    Friend Property Minimized() As Boolean
        Get
            Minimized = mvarMinimized
        End Get
        Set(ByVal Value As Boolean)
            mvarMinimized = Value
        End Set
    End Property

    ''' <summary>
    ''' Turns the auto-close timer off for good before opening help, so an automatic click cannot
    ''' close the form while help is open. The F1 key also reaches this handler.
    ''' </summary>
    Private Sub tsHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsHelp.Click
        TIM_Auto.Enabled = False
        UseTimer = False

        HelpLinks(HelpEnum.Solution_Progress_Window).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Stops the auto-close timer for the same reason as help, then opens the history form modally
    ''' with this form as owner. The dialog's result is not used.
    ''' </summary>
    Private Sub tsHistory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsHistory.Click
        Dim response As DialogResult
        TIM_Auto.Enabled = False
        UseTimer = False
        Cursor.Current = Cursors.WaitCursor

        Dim iterationHist As New IterationHistory_Form()
        response = iterationHist.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' A three-way toggle. Running goes to paused. Paused with no solver error goes to running by
    ''' clearing the flags only. Paused after a solver error clears the error and calls RunSolver
    ''' again.
    ''' </summary>
    Private Sub BTN_Pause_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Pause.Click

        If Not Paused Then
            'If we are currently running and the pause button is clicked then
            'toggle the buttons and enable the view output/workspace buttons
            BTN_Pause.Text = "C" & ChrW(38) & "ontinue"
            BTN_Pause.Image = My.Resources.Media_Controls_Play
            BTN_ViewOutput.Enabled = True
            BTN_ViewWorkspace.Enabled = True
            BTN_ViewGraphs.Enabled = True
            Me.Text = "Solution Progress - Paused"
            Cancelled = False
            Paused = True
        ElseIf Paused And SolveMod.SolverError = SolveMod.SolverErrorEnum.NO_ERRORS Then
            'If we are currently paused then toggle the buttons, disable the view output/workspace buttons and run the solver
            BTN_ViewOutput.Enabled = False
            BTN_ViewWorkspace.Enabled = False
            BTN_ViewGraphs.Enabled = False
            BTN_Pause.Text = "&Pause"
            BTN_Pause.Image = My.Resources.Media_Controls_Pause
            ' The title depends on the sizing level. OptimizeLevel >= OptNone gives "Sizing
            ' System..." and a lower level gives "Calculating...", the same rule Load uses.
            If IsAutomatedSizingUsedAny() Then
                If OptimizationData.OptimizeLevel >= OptimizeLevelStyle.OptNone Then
                    Me.Text = "Solution Progress - Sizing System..."
                Else
                    Me.Text = "Solution Progress - Calculating..."
                End If
            Else
                Me.Text = "Solution Progress - Calculating..."
            End If
            Cancelled = False
            Paused = False
        ElseIf Paused And SolveMod.SolverError <> SolveMod.SolverErrorEnum.NO_ERRORS Then
            Cancelled = False
            Paused = False
            SolveMod.SolverError = SolveMod.SolverErrorEnum.NO_ERRORS
            'If we are currently paused because of an error then toggle the buttons, disable the view output/workspace buttons and run the solver
            BTN_ViewOutput.Enabled = False
            BTN_ViewWorkspace.Enabled = False
            BTN_ViewGraphs.Enabled = False
            BTN_Pause.Text = "&Pause"
            BTN_Pause.Image = My.Resources.Media_Controls_Pause
            If IsAutomatedSizingUsedAny() Then
                If OptimizationData.OptimizeLevel >= OptimizeLevelStyle.OptNone Then
                    Me.Text = "Solution Progress - Sizing System..."
                Else
                    Me.Text = "Solution Progress - Calculating..."
                End If
            Else
                Me.Text = "Solution Progress - Calculating..."
            End If
            RunSolver(SolveMod.runsolverEnum.solverPause, False, "")
        End If

    End Sub

    ''' <summary>
    ''' Opens the setup form on its SimulationDuration section with Show, then calls
    ''' ShowTransientControl_SolutionProgress and reads the form's DialogResult right away. That
    ''' result reflects the user's choice only if the call returns after the user has finished.
    ''' Paused is True on every path, so the run waits for Continue.
    ''' </summary>
    Private Sub tsTransientControl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsTransientControl.Click
        Dim response As DialogResult
        Dim TransientSetupForm As AnalysisSetup_Form

        Cursor.Current = Cursors.WaitCursor
        Paused = True
        Cancelled = False

        TransientSetupForm = New AnalysisSetup_Form(AnalysisSetup.Section.SimulationDuration, False)
        TransientSetupForm.Show()
        TransientSetupForm.ShowTransientControl_SolutionProgress()
        response = TransientSetupForm.DialogResult
        If response <> DialogResult.OK Then
            Paused = True

        Else
            ' With the absolute difference method, AbsoluteToleranceFt is recomputed from the
            ' edited value. For example, a tolerance of 2 in units whose Convert_To_Feet factor is
            ' f becomes 2·f feet.
            With TransientControl
                If .DifferenceMethod = DifferenceMethodStyle.DIFFERENCE_ABSOLUTE Then
                    .AbsoluteToleranceFt = .AbsoluteTolerance * Convert_To_Feet(.AbsoluteToleranceUnits)
                End If
            End With

            BTN_Pause.Text = "C" & ChrW(38) & "ontinue"
            BTN_Pause.Image = My.Resources.Media_Controls_Play
            BTN_Pause.Enabled = True
            Paused = True
        End If
    End Sub

    ''' <summary>
    ''' Sizing information is displayed only when automated sizing is used.
    ''' </summary>
    Private Sub tsSizingControl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsSizingControl.Click
        If IsAutomatedSizingUsedAny() Then
            DisplayOptInfo(False)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other view buttons, this handler loads the results through ViewResults before
    ''' closing the form. Steady runs pass siMainIterPoint_Enum.All as the last argument and
    ''' transient runs pass 0. In silent batch or silent API runs, ViewResults is skipped, but
    ''' DialogResult is still OK and ActiveFrm still points at FORMOutput. IterateForm_Activated
    ''' (for API runs) and TIM_Auto_Tick also call this handler.
    ''' </summary>
    Private Sub BTN_ViewOutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ViewOutput.Click
        UseTimer = False
        Cursor.Current = Cursors.WaitCursor
        PNL_ViewResultsButtons.Enabled = False

        Cancelled = False
        Paused = False


        OutputDataFromArchive = False

        Me.DialogResult = Windows.Forms.DialogResult.OK
        ActiveFrm = FORMOutput
        If Not SilentBatchRun AndAlso Not AFTAPI.SilentAPIRun Then
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                ViewResults(False, True, True, siMainIterPoint_Enum.All)
            Else
                ViewResults(False, True, True, 0)
            End If
        End If

        UseTimer = False
        AFTPanelXpand.ExpandAllPanels(FORMOutput.pnlTabs, False)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes the form first, then loads the results and brings FORMVisual to the newest image. No
    ''' Handles clause is attached to this method.
    ''' </summary>
    Private Sub BTN_ViewVisualResults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor
        PNL_ViewResultsButtons.Enabled = False
        Cancelled = False
        Paused = False
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

        OutputDataFromArchive = False
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            ViewResults(False, True, True, siMainIterPoint_Enum.All)
        Else
            ViewResults(False, True, True, 0)
        End If
        With FORMVisual
            'Force the Visual Output screen to view the newest results
            Dim olddefimage As Integer
            ' CurrentVRImage is set to 1, and the user's AutoRefresh setting is saved in
            ' olddefimage and held at None while RefreshVRGraphics runs. The setting is restored
            ' afterwards so the forced refresh does not overwrite it. The visual form is activated
            ' only when it is both enabled and visible.
            VisualOutput.CurrentVRImage = 1
            olddefimage = VisualOutput.AutoRefresh
            VisualOutput.AutoRefresh = Refreshing.None
            RefreshVRGraphics(True)
            If .Enabled And .Visible Then .Activate()
            VisualOutput.AutoRefresh = olddefimage
        End With
        ActiveFrm = FORMVisual
        AFTPanelXpand.ExpandAllPanels(FORMOutput.pnlTabs, False)
        UseTimer = False
    End Sub

    ''' <summary>
    ''' Same order as the graphs button: close, load results with the analysis-type argument, then
    ''' record FORMWorkspace in ActiveFrm.
    ''' </summary>
    Private Sub BTN_ViewWorkspace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ViewWorkspace.Click
        Cursor.Current = Cursors.WaitCursor
        PNL_ViewResultsButtons.Enabled = False
        Cancelled = False
        Paused = False
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()


        OutputDataFromArchive = False
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            ViewResults(False, True, True, siMainIterPoint_Enum.All)
        Else
            ViewResults(False, True, True, 0)
        End If
        ActiveFrm = FORMWorkspace
        AFTPanelXpand.ExpandAllPanels(FORMOutput.pnlTabs, False)
        UseTimer = False
    End Sub

    ''' <summary>
    ''' Load is the only caller shown. The form is shown before the run so progress is visible, and
    ''' in batch mode the layout is redone because LocateControls disables the view buttons.
    ''' </summary>
    Private Sub IterateForm_Activated()
        SetTextBoxColors()

        Show()
        If BatchMode Then LocateControls()

        If mvarSolutionFormStatus = solutionformEnum.solutionformReady Then

            If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Form ready, calling RunSolver", 0, "", 8, 0, False)

            UseTimer = False

            ' Status becomes Running before RunSolver, so any later call finds the form not Ready
            ' and cannot start a second run. In an API run, the form continues straight to the
            ' output view and closes with OK once RunSolver returns.
            mvarSolutionFormStatus = solutionformEnum.solutionformRunning
            RunSolver(SolveMod.runsolverEnum.solverRun, False, "")
            If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Back from RunSolver", 0, "", 8, 0, False)
            If AFTAPI.APIRun Then

                Me.BTN_ViewOutput_Click(Nothing, Nothing)
            End If
        ElseIf Minimized Then
            Minimized = False
        End If

    End Sub

    ''' <summary>
    ''' Errors while disposing controls are ignored so closing always completes. A modal form is
    ''' disposed by StartSolver once ShowDialog has returned: disposed while closing, its modal loop
    ''' never ends.
    ''' </summary>
    Private Sub IterateForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not Modal Then DisposeControls(Me)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only F1 is handled, and it is routed through the help handler so that the auto-close timer
    ''' is stopped as well.
    ''' </summary>
    Private Sub IterateForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyAscii As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If KeyAscii = System.Windows.Forms.Keys.F1 Then tsHelp_Click(tsHelp, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' The order matters: flags and status are reset, then controls are arranged, colored and
    ''' positioned, and IterateForm_Activated runs last, so the solver starts only after the layout
    ''' is complete.
    ''' </summary>
    Private Sub IterateForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        BTN_Cancel.DialogResult = Windows.Forms.DialogResult.None
        'Set the dialoge result to none so that pressing escape
        'during iterations doesn't result in a crash
        Me.ForeColor = SystemColors.WindowText
        Cancelled = False
        Paused = False
        Minimized = False
        mvarSolutionFormStatus = solutionformEnum.solutionformReady

        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Calling IterateForm:ArrangeForm", 0, "", 8, 0, False)
        ArrangeForm()

        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Loading the Solution Progress form", 0, "", 8, 0, False)

        CenterForm(Me)
        FRM_SolverControls.BorderStyle = BorderStyle.None

        If Not ViewerVersion Then
            IMG_AppIcon.Image = My.Resources.AFT_Arrow_64x64_png
        End If

        MakeTextBoxesReadOnly()

        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Arranging controls", 0, "", 8, 0, False)

        ' Without sizing, the transient header and info appear for XTS runs with XTSEnabled or for
        ' WH runs, and the sizing labels are hidden. With sizing, the transient frame is hidden
        ' and the cost headers are worded by gscAccess.
        If Not IsAutomatedSizingUsedAny() Then
            Me.Text = "Solution Progress - Calculating..."
            If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And XTSEnabled) Or (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
                LBL_TransientInfoHeader.Visible = True
                LBL_TransientInfo.Visible = True
                Me.UpdateIterateFormTimeStep()
            Else
                LBL_TransientInfoHeader.Visible = False
                LBL_TransientInfo.Visible = False
            End If

            LBL_OptMethod.Visible = False
            LBL_OptMethodHeader.Visible = False
            LBL_OptObj.Visible = False
            LBL_OptObjHeader.Visible = False
            LocateControls()

        Else
            FRM_Transient.Visible = False
            If OptimizationData.OptimizeLevel >= OptimizeLevelStyle.OptNone Then

                Me.Text = "Solution Progress - Sizing System..."
            Else
                Me.Text = "Solution Progress - Calculating..."
            End If

            Select Case FORMMDI.gscAccess
                Case gscAccessEnum.gscAccessUse
                    LBL_BestCostHeader.Text = "Best (Lowest)"
                    LBL_CostHeader.Text = "Current"
                Case Else
                    LBL_BestCostHeader.Text = "Best Feasible Cost"
                    LBL_CostHeader.Text = "Current Cost"
            End Select

            ' Clears any stop request left over from an earlier run, so a new sizing run does not
            ' end after its first generation.
            UserStopGA = False

            LBL_TransientInfoHeader.Visible = False
            LBL_TransientInfo.Visible = False
            LocateControls()

        End If


        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Done loading the Solution Progress form", 0, "", 8, 0, False)
        IterateForm_Activated()
    End Sub
    ''' <summary>
    ''' Builds the one-line summary of the transient time settings. A StartTime of 0 leaves out the
    ''' start part, giving "Stop Time: &lt;stop&gt; &lt;unit&gt;, Time Step: &lt;step&gt;
    ''' &lt;unit&gt;". A StartTime of 5 adds "Start Time: 5 &lt;unit&gt;, " in front. Units come
    ''' from GetCustomDisplayUnit, and the number formatting from ToSTR and FormattedNumber.
    ''' </summary>
    Friend Sub UpdateIterateFormTimeStep()
        Dim TransientInfoString As String

        TransientInfoString = ""
        With TransientControl
            If .StartTime <> 0 Then
                TransientInfoString = TransientInfoString & "Start Time:"
                TransientInfoString = TransientInfoString & " " & ToSTR(.StartTime) & " " & GetCustomDisplayUnit(24, .TimeUnits)
                TransientInfoString = TransientInfoString & ", "
            End If
            TransientInfoString = TransientInfoString & "Stop Time:"
            TransientInfoString = TransientInfoString & " " & ToSTR(.StopTime) & " " & GetCustomDisplayUnit(24, .TimeUnits)

            TransientInfoString = TransientInfoString & ", "
            TransientInfoString = TransientInfoString & "Time Step:"
            TransientInfoString = TransientInfoString & " " & FormattedNumber(.TimeStep, 7, 7, 7) & " " & GetCustomDisplayUnit(24, .TimeStepUnits)

        End With
        LBL_TransientInfo.Text = TransientInfoString
    End Sub

    ''' <summary>
    ''' The concentration boxes and TXT_EstimatedTimeToDone are not in this list. Textbox_GotFocus
    ''' still moves focus off of them.
    ''' </summary>
    Private Sub MakeTextBoxesReadOnly()
        ChangeTextBoxEditing(False, TXT_P_Iter)
        ChangeTextBoxEditing(False, TXT_P_Out_Abs)
        ChangeTextBoxEditing(False, TXT_P_Out_Rel)

        ChangeTextBoxEditing(False, TXT_TH_Iter)
        ChangeTextBoxEditing(False, TXT_TH_Out_Abs)
        ChangeTextBoxEditing(False, TXT_TH_Out_Rel)

        ChangeTextBoxEditing(False, TXT_Q_Iter)
        ChangeTextBoxEditing(False, TXT_Q_Out_Abs)
        ChangeTextBoxEditing(False, TXT_Q_Out_Rel)

        ChangeTextBoxEditing(False, TXT_Time)

        ChangeTextBoxEditing(False, TXT_Opt_Iter)
        ChangeTextBoxEditing(False, TXT_Cost)
        ChangeTextBoxEditing(False, TXT_BestCost)

    End Sub

    ''' <summary>
    ''' Only acts while UseTimer is True. If the output view is available and output goes to the
    ''' printer or a file, the form moves to the output view. Otherwise, in batch mode, a clean run
    ''' moves to the output view and a run with a solver error is cancelled without a prompt. Both
    ''' paths close the form.
    ''' </summary>
    Private Sub TIM_Auto_Tick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TIM_Auto.Tick
        If UseTimer Then
            If BTN_ViewOutput.Enabled And (OutputData.OutputToPrinter = ComponentData.outputTypeStyle.PRINTOUTPUT Or OutputData.OutputToFile = ComponentData.outputTypeStyle.PRINTOUTPUT) Then
                BTN_ViewOutput_Click(BTN_ViewOutput, New EventArgs)
            ElseIf BatchMode Then
                If SolveMod.SolverError = SolveMod.SolverErrorEnum.NO_ERRORS Then
                    BTN_ViewOutput_Click(BTN_ViewOutput, New EventArgs)
                Else
                    BTN_Cancel_Click(BTN_Cancel, New EventArgs)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' DelayTime is in seconds, and only values in (0, 60] start the timer. Any other value leaves
    ''' TIM_Auto as it was. For example, 2.5 gives an interval of 2500 ms. Fractional milliseconds
    ''' are rounded when the value is assigned to the Integer. DelayTime is passed ByRef but is not
    ''' changed.
    ''' </summary>
    Friend Sub StartTimer(ByRef DelayTime As Single)
        'StartTimer
        Dim delayTimer As Integer
        If DelayTime <= 60 And DelayTime > 0 Then
            delayTimer = DelayTime * 1000
            TIM_Auto.Interval = delayTimer
            TIM_Auto.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Undoes any selection, so the message list acts as a read-only log.
    ''' </summary>
    Private Sub LST_Message_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Message.SelectedIndexChanged
        LST_Message.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Stretches LST_Message to fill the gap between the lowest visible frame and the button panel.
    ''' The gscAccessUse branches compute in twips through TwipsPerPixelY and convert back. For
    ''' example, with 15 twips per pixel, FRM_OptIter Top 200 and Height 60 give SolveTopPixel =
    ''' 3000 + 900 + 120 = 4020, so the list Top is 268, an 8-pixel gap. The remaining branches work
    ''' in pixels directly.
    ''' </summary>
    Private Sub LocateControls()

        Dim SolveTopPixel, ButtonBarTopPixel As Single
        If Not IsAutomatedSizingUsedAny() Then
            Select Case FORMMDI.AnalysisType
                Case analysisTypeEnum.analysisTypeSteady
                    FRM_Transient.Visible = False
                    Select Case FORMMDI.gscAccess
                        Case gscAccessEnum.gscAccessUse
                            Me.FRM_OptIter.Visible = True
                            Dim PanelFrm As System.Windows.Forms.Panel

                            With FRM_OptIter
                                'sizing area
                                PanelFrm = Me.FRM_ConcIter
                                FRM_OptIter.Top = PanelFrm.Top + PanelFrm.Height + 6
                            End With
                            With FRM_OptIter
                                SolveTopPixel = .Top * TwipsPerPixelY + .Height * TwipsPerPixelY + 120
                            End With
                            With PNL_ViewResultsButtons
                                ButtonBarTopPixel = .Top * TwipsPerPixelY - 15
                            End With
                            With LST_Message
                                .Top = SolveTopPixel / TwipsPerPixelY
                                .Height = (ButtonBarTopPixel - SolveTopPixel) / TwipsPerPixelY
                            End With
                            LBL_BestCostHeader.Text = "Best (Lowest)"
                            LBL_CostHeader.Text = "Current"
                        Case Else
                            FRM_OptIter.Visible = False
                            With Me.FRM_ConcIter
                                'don't sizing area
                                SolveTopPixel = ConvertPixelsToTwipsY(.Top) + ConvertPixelsToTwipsY(.Height) + 8 * GetTwipsPerPixelY()
                            End With
                            With PNL_ViewResultsButtons
                                ButtonBarTopPixel = ConvertPixelsToTwipsY(.Top) - 8 * GetTwipsPerPixelY()
                            End With
                            With LST_Message
                                .Top = SolveTopPixel / TwipsPerPixelY
                                .Height = (ButtonBarTopPixel - SolveTopPixel) / TwipsPerPixelY
                            End With
                    End Select
                Case analysisTypeEnum.analysisTypeTransientXTS, analysisTypeEnum.analysisTypeTransientWH
                    FRM_Transient.Visible = True
                    Select Case FORMMDI.gscAccess
                        Case gscAccessEnum.gscAccessUse
                            Me.FRM_OptIter.Visible = True
                            Dim PanelFrm As System.Windows.Forms.Panel
                            'sizing area
                            PanelFrm = Me.FRM_ConcIter
                            FRM_OptIter.Top = PanelFrm.Top + PanelFrm.Height + 6
                            With FRM_OptIter
                                FRM_Transient.Top = .Top + .Height + 3
                            End With

                            With FRM_Transient
                                SolveTopPixel = .Top * TwipsPerPixelY + .Height * TwipsPerPixelY + 120
                            End With
                            With PNL_ViewResultsButtons
                                ButtonBarTopPixel = .Top * TwipsPerPixelY - 120
                            End With
                            With LST_Message
                                .Top = SolveTopPixel / TwipsPerPixelY
                                .Height = (ButtonBarTopPixel - SolveTopPixel) / TwipsPerPixelY
                            End With
                            LBL_BestCostHeader.Text = "Best (Lowest)"
                            LBL_CostHeader.Text = "Current"
                        Case Else
                            FRM_OptIter.Visible = False
                            With Me.FRM_ConcIter
                                'don't sizing area
                                FRM_Transient.Top = .Top + .Height + 3
                            End With

                            ' When pfaAccess is gscAccessUse-like pfaAccessUse and either
                            ' ScenarioTypeFlag is 1 or the mode is SteadyStatePulsation, the list
                            ' keeps its height. In that case it is moved 8 pixels below the
                            ' transient frame and the button panel is moved 8 pixels below the
                            ' list. In every other case the list is stretched between the frame
                            ' and the panel.
                            If FORMMDI.pfaAccess <> pfaAccessEnum.pfaAccessUse OrElse Not (ScenarioMgr.ActiveScenario.ScenarioTypeFlag = 1 OrElse PFAParameters.PulsationFrequencyAnalysisMode = pulsationFreqAnalysisModeEnum.SteadyStatePulsation) Then
                                With FRM_Transient
                                    SolveTopPixel = .Top + .Height + 8
                                End With

                                With PNL_ViewResultsButtons
                                    ButtonBarTopPixel = .Top - 8
                                End With

                                With LST_Message
                                    .Top = SolveTopPixel
                                    .Height = ButtonBarTopPixel - SolveTopPixel
                                End With
                            Else
                                LST_Message.Top = FRM_Transient.Bottom + 8
                                PNL_ViewResultsButtons.Top = LST_Message.Bottom + 8
                            End If

                    End Select
            End Select

        Else
            ' In sizing runs, the temperature and sizing frames are forced visible and the
            ' transient frame is hidden. The sizing frame is trimmed to end at TXT_Opt_Iter's
            ' right edge, and the list starts 8 pixels below it.
            Me.FRM_TemperatureIter.Visible = True
            Me.FRM_Transient.Visible = False
            Me.FRM_OptIter.Visible = True
            'sizing area
            With FRM_ConcIter
                FRM_OptIter.Top = .Top + .Height + 6
            End With
            FRM_OptIter.Width = TXT_Opt_Iter.Left + TXT_Opt_Iter.Width
            With FRM_OptIter
                SolveTopPixel = .Top + .Height + 8
            End With
            With PNL_ViewResultsButtons
                ButtonBarTopPixel = .Top - 8
            End With
            With LST_Message
                .Top = SolveTopPixel
                .Height = ButtonBarTopPixel - SolveTopPixel
            End With
        End If

        ' In batch mode the view buttons stay disabled, so the result views can only be reached
        ' through the timer's automatic clicks.
        If BatchMode Then
            BTN_ViewOutput.Enabled = False
            BTN_ViewWorkspace.Enabled = False
            BTN_ViewGraphs.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Hiding IMG_SlowRunWarning also hides BTN_SlowRunWarning and IMG_FlyoutState when its
    ''' visibility changes, through IMG_SlowRunWarning_VisibleChanged.
    ''' </summary>
    Friend Sub ArrangeForm()
        LBL_Solutionheader.Visible = True
        LBL_Solution.Visible = True
        FRM_ConcIter.Visible = True
        LBL_EstimatedTimeToDone.Visible = False
        TXT_EstimatedTimeToDone.Visible = False
        IMG_SlowRunWarning.Visible = False
        BTN_SlowRunWarning.Visible = False
    End Sub
    ''' <summary>
    ''' Passes the button rather than the picture as sender, because BTN_OtherActions_Click casts
    ''' its sender to Button to place the menu.
    ''' </summary>
    Private Sub PIC_ButtonImage_Click(sender As Object, e As EventArgs) Handles PIC_ButtonImage.Click
        BTN_OtherActions_Click(BTN_OtherActions, New EventArgs)
    End Sub

    ''' <summary>
    ''' If lumped initialization is on and the method is currently flModifiedLumped, SolutionMethod
    ''' is switched to ActualMethodSelected while AnalysisSetup_Form is constructed. It is switched
    ''' back to flModifiedLumped before the form is shown. On OK, the settings are applied and the
    ''' Pause button becomes Continue. Paused stays True either way, so the user must resume the
    ''' run.
    ''' </summary>
    Private Sub tsSolutionControl_Click(sender As Object, e As EventArgs) Handles tsSolutionControl.Click
        Dim response As DialogResult
        Dim SolutionSetupForm As AnalysisSetup_Form
        'COM-15 Check condition before if condition will be true after if statement UseLumpedMethodToInitialize = True and  SolutionData.SolutionMethod <> SolutionMethodStyle.flModifiedLumped
        Dim changeSolutionMethod As Boolean
        Cursor.Current = Cursors.WaitCursor

        Paused = True
        Cancelled = False
        With SolutionData
            If .UseLumpedMethodToInitialize = True And .SolutionMethod = SolutionMethodStyle.flModifiedLumped Then
                .SolutionMethod = ActualMethodSelected
                changeSolutionMethod = True
            Else
                changeSolutionMethod = False
            End If
        End With

        SolutionSetupForm = New AnalysisSetup_Form(AnalysisSetup.Section.Tolerance, False)
        With SolutionData
            'COM-15 Set value for SolutionMethod
            If changeSolutionMethod Then .SolutionMethod = SolutionMethodStyle.flModifiedLumped
        End With
        SolutionSetupForm.Show(Me)

        SolutionSetupForm.ShowSolutionControl_SolutionProgress()
        response = SolutionSetupForm.DialogResult

        If response = DialogResult.OK Then
            SetupSolutionControl()
            SetFormIterate()
            BTN_Pause.Text = "C" & ChrW(38) & "ontinue"
            BTN_Pause.Image = My.Resources.Media_Controls_Play
            BTN_Pause.Enabled = True
        End If
        Paused = True
    End Sub

    ''' <summary>
    ''' Builds the menu for the current state. While the run is going, the control, sizing, history
    ''' and checkpoint items are hidden and tsHelp keeps its visibility. While paused, each item
    ''' depends on its own condition, and the menu opens under the sender, offset by the button's
    ''' height.
    ''' </summary>
    Private Sub BTN_OtherActions_Click(sender As Object, e As EventArgs) Handles BTN_OtherActions.Click
        Dim SeparatorSolutionControl As Boolean = False
        Dim SeparatorSizing As Boolean = False

        If Paused Then
            'show solution control
            tsSolutionControl.Visible = True
            SeparatorSolutionControl = True
            'transient control
            If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And XTSEnabled) Or (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
                If TransientControl.DifferenceMethod = DifferenceMethodStyle.DIFFERENCE_ABSOLUTE Then
                    tsTransientControl.Visible = True
                Else
                    tsTransientControl.Visible = False
                End If
            Else
                tsTransientControl.Visible = False
            End If

            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH AndAlso CheckpointDisable = False Then
                tsCreateCheckpoint.Visible = True
                ToolStripSeparator3.Visible = True
            Else
                tsCreateCheckpoint.Visible = False
                ToolStripSeparator3.Visible = False
            End If



            If IsAutomatedSizingUsedAny() Then
                tsSizingControl.Visible = True
                SeparatorSizing = True
                ' Accept sizing appears only for GA-type methods, and only when
                ' GetBestObjective(2) returns non-empty text.
                If IsGATypeMethod() = True Then
                    If Not String.IsNullOrEmpty(GetBestObjective(2)) Then
                        tsAcceptSizing.Visible = True
                    Else
                        tsAcceptSizing.Visible = False
                    End If
                Else
                    tsAcceptSizing.Visible = False
                End If

            Else
                tsSizingControl.Visible = False
                tsAcceptSizing.Visible = False
            End If

            If SolutionData.KeepHistory = 1 Then
                tsHistory.Visible = True
            Else
                tsHistory.Visible = False
            End If
            tsHelp.Visible = True
        Else
            tsSolutionControl.Visible = False
            tsTransientControl.Visible = False
            tsSizingControl.Visible = False
            tsAcceptSizing.Visible = False
            tsHistory.Visible = False
            tsCreateCheckpoint.Visible = False
            ToolStripSeparator3.Visible = False
        End If
        ' Each separator is shown only when the group it follows was shown.
        ToolStripSeparator1.Visible = SeparatorSolutionControl
        ToolStripSeparator2.Visible = SeparatorSizing
        cmOtherActions.Show(CType(sender, Control), 0, CType(sender, Button).Height)

    End Sub

    ''' <summary>
    ''' Closes the form before loading results, with the same steady/transient argument as the other
    ''' view buttons. This handler does not clear UseTimer.
    ''' </summary>
    Private Sub BTN_ViewGraphs_Click(sender As Object, e As EventArgs) Handles BTN_ViewGraphs.Click
        Cursor.Current = Cursors.WaitCursor
        PNL_ViewResultsButtons.Enabled = False
        Cancelled = False
        Paused = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

        OutputDataFromArchive = False

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            ViewResults(False, True, True, siMainIterPoint_Enum.All)
        Else
            ViewResults(False, True, True, 0)
        End If
        ActiveFrm = FormGraphTabber
        AFTPanelXpand.ExpandAllPanels(FORMOutput.pnlTabs, False)

    End Sub

    ''' <summary>
    ''' Moves focus to the menu button, so no caret is left in the display-only boxes.
    ''' </summary>
    Private Sub Textbox_GotFocus(sender As Object, e As EventArgs) Handles TXT_Time.GotFocus, TXT_Concentration_Iter.GotFocus, TXT_Concentration_Out_Rel.GotFocus, TXT_Concentration_Out_Abs.GotFocus, TXT_TH_Out_Rel.GotFocus, TXT_TH_Out_Abs.GotFocus, TXT_TH_Iter.GotFocus, TXT_Q_Out_Rel.GotFocus, TXT_Q_Out_Abs.GotFocus, TXT_Q_Iter.GotFocus, TXT_P_Out_Rel.GotFocus, TXT_P_Out_Abs.GotFocus, TXT_P_Iter.GotFocus, TXT_EstimatedTimeToDone.GotFocus
        'Add GotFocus event for all interaction textboxes
        BTN_OtherActions.Focus()
    End Sub


    ''' <summary>
    ''' Returns a new, empty dictionary. With it, LoadLongRuntimeReasons produces only the
    ''' introductory text and a 120-pixel panel.
    ''' </summary>
    Private Function GetLongRuntimeReasons() As Dictionary(Of String, HelpEnum)
        Dim Reasons As New Dictionary(Of String, HelpEnum)
        Return Reasons
    End Function

    ''' <summary>
    ''' Rebuilds the label text from scratch on each call, so repeated loads do not add duplicate
    ''' entries. Each reason adds a bold link whose target is the HelpEnum value, written as its
    ''' number by the &amp; concatenation, plus 40 pixels of height. For example, two reasons give
    ''' 120 + 80 = 200.
    ''' </summary>
    Private Sub LoadLongRuntimeReasons(Reasons As Dictionary(Of String, HelpEnum))
        LBL_LongRuntimeReasons.Text = "The model is estimated to have a long run time.<br><br>The following reasons may be contributing to the long run time. Click on a link to learn more about possible ways to reduce the model's run time:"
        PNL_LongRuntimeFlyoutSpace.Height = 120
        For Each strReason In Reasons.Keys
            LBL_LongRuntimeReasons.Text &= "<br><br>"
            LBL_LongRuntimeReasons.Text &= "<b><href=" & Reasons.Item(strReason) & ">" & strReason & "</href></b>"
            PNL_LongRuntimeFlyoutSpace.Height += 40
        Next
    End Sub

    ''' <summary>
    ''' The flag is set before the visibility check, so a first call while the form is hidden uses
    ''' up the automatic opening and leaves only the manual controls.
    ''' </summary>
    Friend Sub ShowLongRuntimeFlyout()

        If LongRuntimeAutoShowed Then Exit Sub

        LongRuntimeAutoShowed = True

        If Not FLY_LongRuntime.IsPopupOpen Then
            LoadLongRuntimeReasons(GetLongRuntimeReasons())
            'The flyout show up only if the form is visible
            'If NOT, leave the scroll icon to see the warning of long runtime
            If Me.Visible Then
                BTN_SlowRunWarning.Text = "<<"
                IMG_FlyoutState.Image = My.Resources.Media_Controls_Play
                ' The play image is flipped horizontally so it points the other way, matching the
                ' "<<" text of the open state.
                IMG_FlyoutState.Image.RotateFlip(RotateFlipType.RotateNoneFlipX)

                FLY_LongRuntime.ShowPopup()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Toggles the flyout and reloads its text on every call. The closed state shows "&gt;&gt;"
    ''' with the unflipped image, and the open state shows "&lt;&lt;" with the flipped image. The
    ''' warning image, the button and the state image all route here.
    ''' </summary>
    Private Sub ShowHideLongRuntimeFlyout()
        LoadLongRuntimeReasons(GetLongRuntimeReasons())
        If FLY_LongRuntime.IsPopupOpen Then
            FLY_LongRuntime.HidePopup(True)
            BTN_SlowRunWarning.Text = ">>"
            IMG_FlyoutState.Image = My.Resources.Media_Controls_Play
        Else
            FLY_LongRuntime.ShowPopup()
            BTN_SlowRunWarning.Text = "<<"
            IMG_FlyoutState.Image = My.Resources.Media_Controls_Play
            IMG_FlyoutState.Image.RotateFlip(RotateFlipType.RotateNoneFlipX)
        End If

    End Sub
    Private Sub IMG_SlowRunWarning_Click(sender As Object, e As EventArgs) Handles IMG_SlowRunWarning.Click
        ShowHideLongRuntimeFlyout()
    End Sub

    ''' <summary>
    ''' e.Link carries the numeric HelpEnum value written into the href by LoadLongRuntimeReasons,
    ''' and CInt turns it back into the HelpLinks index.
    ''' </summary>
    Private Sub LBL_LongRuntimeReasons_HyperlinkClick(sender As Object, e As HyperlinkClickEventArgs) Handles LBL_LongRuntimeReasons.HyperlinkClick

        'Show the appropriate help topic
        HelpLinks(CInt(e.Link)).OpenHelpFile()

    End Sub

    Private Sub BTN_SlowRunWarning_Click(sender As Object, e As EventArgs) Handles BTN_SlowRunWarning.Click
        ShowHideLongRuntimeFlyout()
    End Sub

    ''' <summary>
    ''' Keeps the button and the state image visible exactly when the warning image is visible.
    ''' </summary>
    Private Sub IMG_SlowRunWarning_VisibleChanged(sender As Object, e As EventArgs) Handles IMG_SlowRunWarning.VisibleChanged
        BTN_SlowRunWarning.Visible = IMG_SlowRunWarning.Visible
        IMG_FlyoutState.Visible = BTN_SlowRunWarning.Visible
    End Sub

    Private Sub IMG_FlyoutState_Click(sender As Object, e As EventArgs) Handles IMG_FlyoutState.Click
        ShowHideLongRuntimeFlyout()
    End Sub

    Private Sub tsCreateCheckpoint_Click(sender As Object, e As EventArgs) Handles tsCreateCheckpoint.Click

    End Sub
 End Class
