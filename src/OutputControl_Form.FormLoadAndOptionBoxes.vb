' Sets up and handles part of the output control dialog. The Load handler fills the option combo
' boxes and copies OutputData into the controls. It then loads the pipe and junction lists, builds
' one output-type tab for each enabled feature, hides controls by complexity level and enabled
' modes, and only then shows the form. LoadFlag stays set from before the option loading until
' after the first output-type refresh, and the preferred-settings button sets it again around its
' own refresh. The other handlers copy pipe check states to and from a modal selector, enable the
' limit controls and pick a units list, and Option Compare Text makes string comparisons here
' case-insensitive.
Option Compare Text

Partial Friend Class OutputControl_Form
        Inherits System.Windows.Forms.Form

    Public WithEvents CMB_Digits As RENVEVIAComboBox
    Public WithEvents CMB_Limit As RENVEVIAComboBox
    ''' <summary>
    ''' Its selected index decides whether CMB_Limit and LBL_Limit are enabled; entries are added by
    ''' Load_Align_Box in a fixed order.
    ''' </summary>
    Public WithEvents CMB_AlignmentOptions As RENVEVIAComboBox
    Public WithEvents LBL_Limit As System.Windows.Forms.Label
    ''' <summary>
    ''' Shown only when XTSEnabled is set; the Load handler sets its visibility either way.
    ''' </summary>
    Public WithEvents FRM_TimeFormat As System.Windows.Forms.GroupBox
    Public WithEvents OPT_DisplayPipes_All As System.Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayJcts_All As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Hidden in the Load handler when ComplexityLevel is 100 or more, in which case the pipe and
    ''' junction show lists are never loaded.
    ''' </summary>
    Public WithEvents TAB_ShowPipeJcts As RENVEVIATabPage
    ''' <summary>
    ''' Hidden under the same ComplexityLevel test as TAB_ShowPipeJcts, so the upstream and
    ''' downstream junction lists and delta parameters load only below 100.
    ''' </summary>
    Public WithEvents TAB_JctDeltas As RENVEVIATabPage

        ''' <summary>
        ''' Copies this form's pipe check marks into a modal selector, shows it, and on OK copies
        ''' the selector's marks back. Pipes are matched by pipe number rather than by list
        ''' position, so the two lists may differ in order or contents.
        ''' </summary>
        Private Sub BTN_SelectSpecialPipes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectSpecialPipes.Click
            Dim j As Integer
            Dim PipeNum As Integer
            Dim ListIndex As Integer

            Cursor.Current = Cursors.WaitCursor

            ' The Using block disposes the selector on every exit, including the early return on
            ' cancel.
            Using fs As New SelectSpecial_Form(False)
            With fs
                .AllowOnlyObjType = RENVEVIAObjectType.PipeObj   'Must be cast to integer

                'Do for all of the pipes in the list.
                For j = 0 To .LST_ShowPipes.RENVEVIAList.Count - 1
                    PipeNum = .LST_ShowPipes.RENVEVIAList(j).Value
                    ' RENVEVIAListGetIndex looks a pipe up by number. A result below zero means the
                    ' pipe isn't in this form's list, and that pipe starts unchecked in the
                    ' selector.
                    ListIndex = LST_ShowPipes.RENVEVIAListGetIndex(PipeNum) 'The index of the pipe in this form's list

                    ' Example: if pipe 12 sits at index 0 in the selector but at index 3 here, the
                    ' selector's item 0 takes the checked state of this list's item 3.
                    If (ListIndex >= 0) Then
                        'If the pipe on this form was checked earlier
                        If (LST_ShowPipes.GetItemChecked(ListIndex)) Then
                            'the pipe is already on the list to show
                            .LST_ShowPipes.SetItemChecked(j, True)
                        Else
                            .LST_ShowPipes.SetItemChecked(j, False)
                        End If
                    Else 'this should never happen
                        .LST_ShowPipes.SetItemChecked(j, False)
                    End If
                Next j

                ' The wait cursor is cleared before the dialog opens, so a cancel leaves the
                ' cursor already restored.
                Cursor.Current = Cursors.Default

                Call .ShowDialog()
                ' On cancel this form's list and the count label stay exactly as they were.
                If FormWasCancelled(fs) Then
                    Exit Sub
                End If

                'Set the current format to the newly selected format
                LST_ShowPipes.Visible = False
                For j = 0 To LST_ShowPipes.RENVEVIAList.Count - 1
                    PipeNum = LST_ShowPipes.RENVEVIAList(j).Value
                    ' Reverse lookup: each pipe in this form's list is located in the selector's
                    ' list by number.
                    ListIndex = .LST_ShowPipes.RENVEVIAListGetIndex(PipeNum) 'The index of the pipe in the selection form's list
                    If (ListIndex >= 0) Then
                        'If the pipe on the list was checked earlier on this form 
                        If (.LST_ShowPipes.GetItemChecked(ListIndex)) Then
                            'the pipe is already on the list to show
                            LST_ShowPipes.SetItemChecked(j, True)
                        Else
                            LST_ShowPipes.SetItemChecked(j, False)
                        End If
                    Else
                        ' A pipe missing from the selector ends up unchecked here, mirroring the
                        ' rule used in the first loop.
                        LST_ShowPipes.SetItemChecked(j, False)
                    End If
                Next j
                ' Setting SelectedIndex to -1 leaves no highlighted row after the check states
                ' change.
                LST_ShowPipes.SelectedIndex = -1
                LST_ShowPipes.Visible = True
            End With
            End Using
            ' The count label is refreshed only after a confirmed selection, from the final check
            ' states of LST_ShowPipes.
            LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

        End Sub

        ''' <summary>
        ''' Asks ChangeOutputControl to apply the default output settings without updating other
        ''' forms, resetting the view or showing an error message. Only a True result refreshes the
        ''' screen.
        ''' </summary>
        Private Sub BTN_UsePreferred_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UsePreferred.Click
            Dim MakeOutputDefaultFlag As Boolean
            Dim UpdateAllFormsFlag As Boolean
            Dim ResetViewFlag As Boolean
            Dim FunctionResetNum As Integer
            Dim ErrorMessageFlag As Boolean
            Dim errIndex As Integer

            MakeOutputDefaultFlag = True
            UpdateAllFormsFlag = False
            ResetViewFlag = False
            FunctionResetNum = 0
            ErrorMessageFlag = False  'don't show error message
            errIndex = 0              'don't worry about which message returned.

            If ChangeOutputControl(MakeOutputDefaultFlag, UpdateAllFormsFlag, ResetViewFlag, FunctionResetNum, ErrorMessageFlag, errIndex) = True Then
                ' LoadFlag is set for the duration of the replayed output-type click and cleared
                ' afterwards, the same bracket the Load handler places around its own first
                ' refresh.
                LoadFlag = 1
                TBS_OutputType_Click(TBS_OutputType, New System.EventArgs())
                LoadFlag = False
            End If

        End Sub

        Private Sub CHK_DB_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DB.CheckStateChanged
            ' Any change of check state sets the flag to -1, whether the box was checked or
            ' cleared.
            ResetDBFlag = -1

        End Sub

        Private Sub CMB_AlignmentOptions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_AlignmentOptions.SelectedIndexChanged

            ' Entries 2 and 3 from Load_Align_Box are the two that compare Max/Min against a
            ' limit. For example, index 2 enables the limit controls, while index 1 disables them.
            If CMB_AlignmentOptions.SelectedIndex >= 2 Then   'limit
                CMB_Limit.Enabled = True
                LBL_Limit.Enabled = True
            Else
                CMB_Limit.Enabled = False
                LBL_Limit.Enabled = False
            End If

        End Sub

        ''' <summary>
        ''' Picks the units list for the selected junction delta parameter from the item's value
        ''' rather than its index.
        ''' </summary>
        Private Sub CMB_Parameters_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Parameters.SelectedIndexChanged

            Select Case CMB_Parameters.SelectedItem.value
                ' These two parameter values get the standard pressure units list; every other
                ' value is passed to LoadJctComboBox along with the literal "None".
                Case GlobalDeclarations.JctOutputParameters.OUT_JCT_P_IN, GlobalDeclarations.JctOutputParameters.OUT_JCT_PO_IN
                    Call Units_Mod.LoadUnitsInCombo(CMB_Units, unittypeEnum.unittypePRESSURE)
                Case Else
                    Call LoadJctComboBox(CMB_Units, CMB_Parameters.SelectedItem.value, "None")
            End Select
        End Sub

        ''' <summary>
        ''' Clears the selection highlight of every item; an empty list leaves the loop with nothing
        ''' to do.
        ''' </summary>
        Private Sub DeselectList(ByRef List1 As RENVEVIAListBox)
            Dim j As Integer

            For j = 0 To List1.RENVEVIAList.Count - 1
                List1.SetSelected(j, False)
            Next
        End Sub

        Private Sub OutputPreferenceForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            Dim KeyCode As Integer = eventArgs.KeyCode
            ' KeyData keeps the modifier keys in its high bits, so integer division by &H10000
            ' moves them down into the low bits.
            Dim Shift As Integer = eventArgs.KeyData \ &H10000

            If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
                ' F1 runs the same handler as the Help button, passing a new empty EventArgs.
                BTN_Help_Click(BTN_Help, New System.EventArgs())
                KeyCode = 0
            End If
        End Sub

        Private Sub OutputPreferenceForm_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        End Sub
        Private Sub OutputPreferenceForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
            Dim HeightReduction As Single

            If GeneralPref.EnterToCloseForm Then
                Me.AcceptButton = Me.BTN_OK
            Else
                Me.AcceptButton = Nothing
            End If
            ' The form stays hidden until the last step of loading, so the controls are not shown
            ' half set up.
            Me.Visible = False

            If EXE_Mode Then
                ' Only in EXE_Mode are errors from the rest of the load skipped; otherwise they
                ' propagate to the caller.
                On Error Resume Next
            End If
            SetFonts(Me)
            GRD_OutputTypeParamsShown.Visible = False
            LST_OutputTypeParameters.Visible = False

            SetFormStyles(Me, 0)
            Me.ForeColor = System.Drawing.SystemColors.WindowText


            'Adjust parameters for which output cannot be displayed.
            If (SlurryMode() = slurrymodeEnum.slurrymodeSettling) Then
                ' Both the steady-state and transient slurry parameter sets are adjusted, so the
                ' two stay consistent in settling mode.
                ChangeSlurryOutputParameters(SlurryOutputParams)
                ChangeSlurryOutputParameters(SlurryTransOutputParams)
            End If

            ' With automated sizing in use, cost report availability follows the optimization
            ' objective, using mode 2 and the first objective cost type. Otherwise it follows the
            ' current cost calculation mode and the first cost settings type.
            If (IsAutomatedSizingUsedAny()) Then
                SetCostReportParamAvailibility(2, OptimizationData.ObjectiveCategory, OptimizationData.ObjectiveCostType(1))
            Else
                SetCostReportParamAvailibility(FORMMDI.costcalcMode, CostSettings.CostDataType, CostSettings.CostType(1))
            End If

            ' LoadFlag stays set until after the output-type refresh and description setup below,
            ' then is cleared before the grid options are set.
            LoadFlag = True
            ScrollFlag = -1            'don't yeild.
            ' Keeps a copy of OutputData taken before any control on this form can change it.
            SaveOutputDataStructure.CopyMeFrom(OutputData)

            TAB_Output.SelectedTab = TAB_DisplayParameters

            ' The option combo boxes are filled here, ahead of LoadOutputData; the time format
            ' list is filled only when XTSEnabled is set.
            Load_Digit_Box()
            Load_Align_Box()
            Load_NumDecPlace_Box()
            Load_UnitStyle_Box()
            If XTSEnabled Then LoadTimeFormats()
            BTN_AppDefaults.Text = AppName.Trim & " &Default"

            ' All four output filter boxes start checked on every load.
            CHK_OutputFilter_Inlet.CheckState = System.Windows.Forms.CheckState.Checked
            CHK_OutputFilter_Outlet.CheckState = System.Windows.Forms.CheckState.Checked
            CHK_OutputFilter_Average.CheckState = System.Windows.Forms.CheckState.Checked
            CHK_OutputFilter_Other.CheckState = System.Windows.Forms.CheckState.Checked

            Call LoadOutputData(True)

            If (ComplexityLevel < 100) Then
                'Default to showing no junctions on the show junction list
                If OutputData.ShowJctConnectors Then
                    CHK_ShowJctConnectors.Checked = True
                    Call LoadPipesIntoList(LST_ShowPipes, Nothing, Nothing, Nothing, pipeListLoadType.All, -1)
                Else
                    CHK_ShowJctConnectors.Checked = False
                    Call LoadPipesIntoList(LST_ShowPipes, Nothing, Nothing, Nothing, pipeListLoadType.NormalPipes, -1)
                End If
                ' SelectPipes and SelectJcts run after their lists are loaded, so the lists
                ' already hold the items they work on.
                SelectPipes()

                Call LoadJctsIntoList(LST_ShowJcts, 0, Nothing, Nothing, Nothing, Nothing, True, True, -1)

                SelectJcts()
            Else
                TAB_ShowPipeJcts.TabVisible = False
            End If

            If ComplexityLevel < 100 Then
                Call LoadJctsIntoList(LST_JctList_Upstream, 0, Nothing, Nothing, Nothing, Nothing, True, Nothing)
                Call LoadJctsIntoList(LST_JctList_Downstream, 0, Nothing, Nothing, Nothing, Nothing, True, Nothing)
                Call Load_DeltaParams()
            Else
                        TAB_JctDeltas.TabVisible = False
            End If

            If ComplexityLevel >= 100 Then
                    TAB_MultiScenario.TabVisible = False
            End If


            'note: TBS_OutputType index is different than the OTP.value.  OtpValue will skip if unuseds changed.
            With TBS_OutputType
                ' Clearing the tab pages first means each load rebuilds the output-type buttons
                ' from scratch.
                .TabPages.Clear()
                .Appearance = TabAppearance.Buttons
                SetOutputButtonIconImages()
                .ImageList = OCButtonIcons
                ' Each page is keyed as "ot" followed by its OTP value. ToolTipText is set by key
                ' rather than by position, because the optional pages that follow shift the
                ' positions.
                .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_Pipe), "Pipes", OutputButtonIconEnum.rei_PipeIcon)   '0
                .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_Pipe)).ToolTipText = "Pipe Output"
                .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_Jct), "Junctions", OutputButtonIconEnum.rei_JctIcon)
                .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_Jct)).ToolTipText = "Junction Output"
                .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_SUM_COM), "Compressor/Fan", OutputButtonIconEnum.rei_Pump)
                .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_SUM_COM)).ToolTipText = "Compressor/Fan Summary Output"   '2
                .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_SUM_VAL), "Valves", OutputButtonIconEnum.rei_ValveIcon)
                .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_SUM_VAL)).ToolTipText = "Valve Summary Output"
                .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_SUM_HEX), "Heat Exchangers", OutputButtonIconEnum.rei_HeatExchangerIcon)
                .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_SUM_HEX)).ToolTipText = "Heat Exchanger Summary Output"
                .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_SUM_RES), "Tanks", 6)
                .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_SUM_RES)).ToolTipText = "Tank Summary Output"
                .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_Cost), "Cost Report", OutputButtonIconEnum.rei_CostIcon)
                .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_Cost)).ToolTipText = "Cost Report"
                ' The first seven pages are always added; heat transfer, the six transient pages,
                ' slurry, slurry transient and pipe sizing each depend on their own mode test.
                ' With none of those active the tab strip has seven pages, and Cost Report sits at
                ' position 6.
                If IsHeatTransferModeled() Then
                    .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_PIPEHEATTRANS), "Heat Transfer", OutputButtonIconEnum.rei_PipeHeatTrans)
                    .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_PIPEHEATTRANS)).ToolTipText = "Pipe Heat Transfer Output"
                End If
                If XTSEnabled Then
                    .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_TransPipe), "Pipe Transient", 9)
                    .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_TransPipe)).ToolTipText = "Pipe Transient Output"
                    .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_TransJct), "Junction Transient", 10)
                    .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_TransJct)).ToolTipText = "Junction Transient Output"
                    .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSCOM), "Compressor/Fan Transient", 11)
                    .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSCOM)).ToolTipText = "Compressor/Fan Transient Output"
                    .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSVALVE), "Valve Transient", 12)
                    .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSVALVE)).ToolTipText = "Valve Transient Output"
                    .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSHEX), "Heat Exch Transient", 13)
                    .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSHEX)).ToolTipText = "Heat Exchanger Transient Output"
                    .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSRES), "Tank Transient", 15)
                    .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSRES)).ToolTipText = "Tank Transient Output"
                End If
                If (SlurryMode() = slurrymodeEnum.slurrymodeSettling) Then
                    .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_Slurry), "Slurry", OutputButtonIconEnum.rei_Slurry)
                    .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_Slurry)).ToolTipText = "Slurry Output"
                    ' The slurry transient page needs both settling slurry mode and XTSEnabled.
                    If XTSEnabled Then .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSSLURRY), "Slurry Transient", OutputButtonIconEnum.rei_SlurryTrans) : .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_TRANSSLURRY)).ToolTipText = "Slurry Transient Output"
                End If

                If IsAutomatedSizingUsedAny() Then
                            .TabPages.Add("ot" & ToSTR(OutputTypeParamEnum.OTP_OpitmizationSummary), "Pipe Sizing", OutputButtonIconEnum.rei_Optimize)
                            .TabPages.Item("ot" & ToSTR(OutputTypeParamEnum.OTP_OpitmizationSummary)).ToolTipText = "Automated Pipe Sizing Restults"
                End If
            End With

            ' The first output-type refresh runs while LoadFlag is still set.
            Call TBS_OutputType_Click(TBS_OutputType, New System.EventArgs()) 'Setup the screen depending upon which type of output is selected.
            CHK_ShowDescriptions.CheckState = System.Windows.Forms.CheckState.Checked 'Load Remarks Information
            ' The handler is called directly, because assigning Checked raises CheckStateChanged
            ' only when the state actually changes.
            Call CHK_ShowDescriptions_CheckStateChanged(CHK_ShowDescriptions, New System.EventArgs()) 'Call to disable the text box if remarks is not checked
            FRM_CostReportFormat.Visible = True

            If IsAutomatedSizingUsedAny() Then
                CHK_ShowOptOnly.Visible = True
                CHK_HighlightOpt.Visible = True
                HeightReduction = 0
            Else
                CHK_ShowOptOnly.Visible = False
                CHK_HighlightOpt.Visible = False
                ' When sizing is unused, the two hidden boxes free up the vertical gap between
                ' CHK_ShowOptOnly and CHK_DontShowOptZero. For example, tops of 20 and 40 give a
                ' reduction of 20, which moves CHK_DontShowOptZero up to 20.
                HeightReduction = (CHK_DontShowOptZero.Top - CHK_ShowOptOnly.Top)
                    End If

            ' The three boxes below move up by the same amount, so their spacing is kept; with
            ' sizing in use the reduction is 0 and nothing moves.
            CHK_DontShowOptZero.Top = CHK_DontShowOptZero.Top - HeightReduction
            CHK_GroupPipeCosts.Top = CHK_GroupPipeCosts.Top - HeightReduction
            CHK_ShowSubtotals.Top = CHK_ShowSubtotals.Top - HeightReduction
            If XTSEnabled Then
                FRM_TimeFormat.Visible = True
            Else
                FRM_TimeFormat.Visible = False
            End If
            FRM_MaxMinTable.Visible = False       'maxfeature
            CHK_LimitMessages.Visible = False      'maxfeature
            FRM_MaxMessage.Visible = False            'maxfeature

            If (ComplexityLevel < 100) Then
                ' Below complexity 100, the button is disabled only while scenario number 1 is
                ' current; at 100 or more it is hidden outright.
                If (ScenarioMgr.CurrentNumber = 1) Then
                    BTN_SameAsParent.Enabled = False
                End If
            Else
                BTN_SameAsParent.Visible = False
            End If

            If (ComplexityLevel < 100) Then
                'Leave visible
            Else
                ' At complexity 100 or more, the control format load and save buttons and the
                ' CHK_DB box are hidden.
                BTN_LoadControlFormat.Visible = False
                BTN_SaveControlFormat.Visible = False
                CHK_DB.Visible = False
            End If

            Cursor.Current = Cursors.Default
            LoadFlag = False

            'set up pancake option grid
            With GRD_OutputTypeParamsShown
                ' The grid options are applied after LoadFlag is cleared and end with an empty
                ' selection from Select(-1, -1).
                .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
                .AllowEditing = True
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowDragging = CType(-1, C1.Win.C1FlexGrid.AllowDraggingEnum)
                Call .Select(-1, -1)
            End With

            ' These radio buttons are set on every load, whatever values LoadOutputData wrote
            ' earlier.
            OPT_DisplayPipes_All.Checked = True
            OPT_DisplayJcts_All.Checked = True

            OPT_Inlet_Upstream.Checked = True
            OPT_Inlet_Downstream.Checked = True

            'This code gets the height of a row from the number of rows in a tabcontrol
            With TBS_OutputType
                ' Each row of output-type buttons gets 25 units of height, so two rows give 50.
                ' With four or more rows the existing height is kept.
                If .RowCount = 1 Then
                    .Height = 25
                ElseIf .RowCount = 2 Then
                    .Height = 50
                ElseIf .RowCount = 3 Then
                    .Height = 75
                End If
            End With
            'This defines the panel a little bigger so the background is visible
            PNL_OutputType.Height = TBS_OutputType.Height + 10

            If XTSEnabled Then
                m3PipeTransientParameters.Visible = True
                m4JctTransientParameters.Visible = True
            Else
                m3PipeTransientParameters.Visible = False
                m4JctTransientParameters.Visible = False
            End If


            'not implemented yet
            m3PipeTransientParameters.Visible = False
            m4JctTransientParameters.Visible = False

            'Replace Pump with Compressor until we are ready to release Pumps.
            m5PumpSummaryParameter.Text = "Compressor Summary Parameters"
            m8ReservoirSummaryParameters.Text = "Tank Summary Parameters"
            m14SlurryParameters.Visible = False
            ' The filter box starts with the localized "Filter" string in angle brackets.
            txtFilter.Text = "<" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter", "", "", "", "", "", "") & ">"
            If IsAutomatedSizingUsedAny() Then
                ' The pipe optimization parameters item follows the same automated sizing test
                ' used for the Pipe Sizing tab.
                m9PipeOPtimizationParameters.Visible = True
            Else
                m9PipeOPtimizationParameters.Visible = False
            End If


            ' FormIsLoaded is set only after every setup step, just before the form becomes
            ' visible.
            FormIsLoaded = True
            Me.Visible = True

        End Sub
        ''' <summary>
        ''' The four entries are added in a fixed order, so their list positions line up with the
        ''' AlignmentOptions values noted beside them and with the index test in
        ''' CMB_AlignmentOptions_SelectedIndexChanged.
        ''' </summary>
        Private Sub Load_Align_Box()      'load the alignment box 
            CMB_AlignmentOptions.RENVEVIAListAdd("Always Align Decimal Points On Output", -1)     'OutputStyle.AlignmentOptions.OUT_ALIGN
            CMB_AlignmentOptions.RENVEVIAListAdd("Show Only Number Of Digits (not aligned)", -1)   'OutputStyle.AlignmentOptions.OUT_MAX
            CMB_AlignmentOptions.RENVEVIAListAdd("Align Only When Max/Min < Limit", -1)           'OutputStyle.AlignmentOptions.OUT_ALIGN_MAXMIN
            CMB_AlignmentOptions.RENVEVIAListAdd("Use Exponential When Max/Min > Limit", -1)      'OutputStyle.AlignmentOptions.OUT_EXP_MAXMIN
        End Sub

        ''' <summary>
        ''' The seven junction parameters carry their JctOutputParameters values as item values, and
        ''' CMB_Parameters_SelectedIndexChanged reads those values. BindStart and BindEnd bracket
        ''' the additions.
        ''' </summary>
        Private Sub Load_DeltaParams()
            With CMB_Parameters
                .BindStart()
                .RENVEVIAListAdd("Static Pressure", JctOutputParameters.OUT_JCT_P)
                .RENVEVIAListAdd("Stag. Pressure", JctOutputParameters.OUT_JCT_P0)
                .RENVEVIAListAdd("HGL", JctOutputParameters.OUT_JCT_HGL)
                .RENVEVIAListAdd("EGL", JctOutputParameters.OUT_JCT_EGL)
                .RENVEVIAListAdd("Static Temperature", JctOutputParameters.OUT_JCT_T)
                .RENVEVIAListAdd("Stag. Temperature", JctOutputParameters.OUT_JCT_T0)
                .RENVEVIAListAdd("Elevation", JctOutputParameters.OUT_JCT_Elev)
                .BindEnd()
            End With
        End Sub
        Private Sub Load_Digit_Box()      'load the digit box
            Dim i As Integer

            ' The two lists are offset by three. Digits index k holds k+1 and Limit index k holds
            ' k+4, so index 0 gives "1" and "4", and index 7 gives "8" and "11".
            For i = 1 To 8
                CMB_Digits.RENVEVIAListAdd(ToSTR(i), -1)
                CMB_Limit.RENVEVIAListAdd(ToSTR(i + 3), -1)
            Next i
        End Sub

        Private Sub Load_NumDecPlace_Box()
            Dim i As Integer

            ' Ten entries, 0 to 9, so each list's index equals the number of decimal places it
            ' shows.
            For i = 0 To 9
                CMB_NumDecPlaces_Subtotals.RENVEVIAListAdd(ToSTR(i), -1)
                CMB_NumDecPlaces_Items.RENVEVIAListAdd(ToSTR(i), -1)
            Next i

        End Sub
        Private Sub Load_UnitStyle_Box()

            With CMB_UnitStyle
                .BindStart()
                ' Each unit style's item value is its enum value and its text comes from
                ' GetUnitStyleText, so the selection maps straight back to unitstyleEnum.
                .RENVEVIAListAdd(GetUnitStyleText(unitstyleEnum.unitstyleWholeUnits), unitstyleEnum.unitstyleWholeUnits)
                .RENVEVIAListAdd(GetUnitStyleText(unitstyleEnum.unitstyleHundreds), unitstyleEnum.unitstyleHundreds)
                .RENVEVIAListAdd(GetUnitStyleText(unitstyleEnum.unitstyleThousands), unitstyleEnum.unitstyleThousands)
                .RENVEVIAListAdd(GetUnitStyleText(unitstyleEnum.unitstyleMillions), unitstyleEnum.unitstyleMillions)
                .RENVEVIAListAdd(GetUnitStyleText(unitstyleEnum.unitstyleBillions), unitstyleEnum.unitstyleBillions)
                .RENVEVIAListAdd(GetUnitStyleText(unitstyleEnum.unitstyleTrillions), unitstyleEnum.unitstyleTrillions)
                .BindEnd()
            End With

        End Sub

    End Class
