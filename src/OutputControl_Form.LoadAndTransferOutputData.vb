' Copies the stored output settings into this form's controls when it opens, and writes the edited
' values back when they are accepted. LoadOutputData fills the controls from OutputData,
' ScenarioMgr and the database default, and makes a working copy of the junction deltas in
' TempDelta. Transfer_OutputData reads the controls back into OutputData, the pipe and junction
' objects, JctDeltas and ScenarioMgr. The two share this form's state: TempDelta and TempNumDeltas
' hold the edited deltas, CHK_DB.Tag holds the library index that load writes and transfer reads,
' and ResetDBFlag is cleared on load and tested on transfer. The remaining handlers keep the delta
' scroll bar in step with its list, keep the parameter tree and list selections matched, and send
' double-clicks to the add-parameter button.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports MsgBox = DevExpress.XtraEditors.XtraMessageBox
Partial Friend Class OutputControl_Form
    Inherits System.Windows.Forms.Form
#Region "Load Output Control Form"

	''' <summary>
	''' Fills every output-settings control from OutputData and the scenario manager; ConnectBD also
	''' loads the database-default checkbox from GetDBDefault.
	''' </summary>
	Private Sub LoadOutputData(ConnectBD As Boolean)
		Dim i As Integer
        Dim myColor As System.Drawing.Color
        Dim temp As Boolean
		Dim DefoDB, DefoDBLibrary As Integer
		Dim DelString As String

        ' In EXE_Mode a failing step is skipped and loading goes on with the next control; in
        ' other modes the error propagates to the caller.
        If EXE_Mode Then On Error Resume Next
		With OutputData
			If .ShowOptOnly Then
                CHK_ShowOptOnly.CheckState = System.Windows.Forms.CheckState.Checked
			Else
                CHK_ShowOptOnly.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If

			If .HighlightOpt Then
                CHK_HighlightOpt.CheckState = System.Windows.Forms.CheckState.Checked
			Else
                CHK_HighlightOpt.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If

			If .DontShowZeroCost Then
                CHK_DontShowOptZero.CheckState = System.Windows.Forms.CheckState.Checked
			Else
                CHK_DontShowOptZero.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If

			If .GroupPipeCosts Then
                CHK_GroupPipeCosts.CheckState = System.Windows.Forms.CheckState.Checked
			Else
                CHK_GroupPipeCosts.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If

			If .ShowSubTotalsOnly Then
                CHK_ShowSubtotals.CheckState = System.Windows.Forms.CheckState.Checked
			Else
                CHK_ShowSubtotals.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If

            'display the report units in the combo box
            i = CMB_UnitStyle.RENVEVIAListGetIndex(.UnitStyle)
            ' A UnitStyle missing from the list (index -1) falls back to the first entry; an empty
            ' list leaves -1, which clears the selection.
            If i < 0 And CMB_UnitStyle.RENVEVIAList.Count > 0 Then i = 0
            CMB_UnitStyle.SelectedIndex = i

            'the number of decimal places for report numbers
            Change_ComboBox_ListIndex(CMB_NumDecPlaces_Subtotals, ToSTR(.SubtotalNumDecimal), False, False, False)
            Change_ComboBox_ListIndex(CMB_NumDecPlaces_Items, ToSTR(.ItemsNumDecimal), False, False, False)

            With OutputData
                ' A True value checks the box, but a False value leaves the box in whatever state
                ' it already has.
                If .BalanceDetail Then CHK_ShowSolutionBal.Checked = True
                ' The sizing box is shown only when automated sizing is used, and
                ' Transfer_OutputData writes DetailedOptControls under the same test, so a hidden
                ' box never changes the stored value.
                If IsAutomatedSizingUsedAny() Then
                    CHK_ShowSizingParams.Visible = True
                    If .DetailedOptControls Then CHK_ShowSizingParams.Checked = True
                Else
                    CHK_ShowSizingParams.Checked = False
                    CHK_ShowSizingParams.Visible = False
                End If
                If .ShowJctConnectors = True Then
                    CHK_ShowJctConnectors.Checked = True
                Else
                    CHK_ShowJctConnectors.Checked = False
                End If
            End With

            temp = Change_ComboBox_ListIndex(CMB_Digits, ToSTR(OutputData.Digits), False, False, False)

            ' With Option Strict Off these stored values convert implicitly to CheckState, and
            ' Transfer_OutputData writes the CheckState straight back, so they round-trip as 0 for
            ' unchecked and 1 for checked.
            CHK_WrapHeaders.CheckState = OutputData.WrapHeaders
            CHK_OutputToPrinter.CheckState = OutputData.OutputToPrinter
            CHK_OutputToFile.CheckState = OutputData.OutputToFile
            CHK_TransferToInitial.CheckState = OutputData.AutoTransfer
            CHK_XferVlvState.CheckState = OutputData.XferValveState
            CHK_SaveModel.CheckState = OutputData.SaveModel
            CHK_UseExponent.CheckState = OutputData.Exponential
            CMB_AlignmentOptions.SelectedIndex = OutputData.DecAlign
            ' Limit is stored with an offset of 4, so list index 0 means 4 and Limit 7 selects
            ' index 3. A Limit below 4 leaves the combo unchanged; Transfer_OutputData adds the 4
            ' back.
            If OutputData.Limit - 4 >= 0 Then CMB_Limit.SelectedIndex = OutputData.Limit - 4

            ' The handler is called directly so that whatever it does on a user change also runs
            ' for the loaded alignment.
            CMB_AlignmentOptions_SelectedIndexChanged(CMB_AlignmentOptions, Nothing)

            ' Both branches load the saved colour and differ only in the radio button. On transfer
            ' the colour is saved only in colour mode, so the inverse choice keeps the old colour.
            If OutputData.DesignAlertReverseColors = True Then
                OPT_DesignAlertInverse.Checked = True
                TXT_DesignAlertBackColor.BackColor = OutputData.DesignAlertBackColor
            Else
                OPT_DesignAlertBackColor.Checked = True
                TXT_DesignAlertBackColor.BackColor = OutputData.DesignAlertBackColor
            End If

            If OutputData.ShowGridsBW = True Then
                OPT_GridHeaderBW.Checked = True
                TXT_GridHeaderColor.BackColor = OutputData.HeaderColor
            Else
                OPT_GridHeaderColor.Checked = True
                TXT_GridHeaderColor.BackColor = OutputData.HeaderColor
            End If
            CHK_ShowResultsDiagram.CheckState = OutputData.ShowResultsDiagCol

            TXT_Title.Text = OutputData.Title.Trim
            TXT_ReferenceInfo.Text = OutputData.OutputReference.Trim

            If XTSEnabled = True Then ' Time-dependent outputs are enabled
                ' An empty TimeFormat takes its default from the transient time-step units when
                ' they exist, or otherwise from PreferredUnits(24).
                If EmptyString(OutputData.TimeFormat) Then
                    If UnitsExist(ComponentData.TransientControl.TimeStepUnits) Then
                        CMB_TimeFormat.RENVEVIAListSetSelectedItem(ComponentData.TransientControl.TimeStepUnits, True)
                    Else
                        CMB_TimeFormat.RENVEVIAListSetSelectedItem(ComponentData.ParameterData.PreferredUnits(24), True)
                    End If
                Else
                    CMB_TimeFormat.SelectedIndex = 0 'necessary to set -1 below
                    CMB_TimeFormat.SelectedIndex = -1
                    ' A stored TimeFormat of "1" to "3" is a code for a number-format entry, and
                    ' is turned into its text by GetNumberFormatTextFromIndex. For example, "2"
                    ' selects the text for index 2. Transfer_OutputData encodes it back the same
                    ' way.
                    For i = 1 To 3
                        If OutputData.TimeFormat = ToSTR(i) Then
                            CMB_TimeFormat.RENVEVIAListSetSelectedItem(GetNumberFormatTextFromIndex(i), True)
                            Exit For
                        End If
                    Next
                    ' No numeric code matched, so the stored text is taken as the item name
                    ' itself.
                    If CMB_TimeFormat.SelectedIndex = -1 Then
                        CMB_TimeFormat.RENVEVIAListSetSelectedItem(OutputData.TimeFormat, True)
                    End If
                End If
                ' This is the final fallback to the first entry, and it needs the list to hold at
                ' least one item.
                If CMB_TimeFormat.SelectedIndex < 0 Then
                    CMB_TimeFormat.SelectedItem = CMB_TimeFormat.RENVEVIAList(0)
                End If
            End If

            ' The form edits TempDelta rather than JctDeltas, so the real deltas change only in
            ' Transfer_OutputData. Both arrays use indices 1 to N with element 0 unused, and N = 0
            ' adds nothing.
            CheckJctDeltas()
            TempNumDeltas = NumJctDeltas
            ReDim TempDelta(TempNumDeltas)
            For i = 1 To NumJctDeltas
                TempDelta(i).DeltaType = JctDeltas(i).DeltaType
                TempDelta(i).JctDeltaUnits = JctDeltas(i).JctDeltaUnits
                TempDelta(i).UpJct = JctDeltas(i).UpJct
                TempDelta(i).DownJct = JctDeltas(i).DownJct
                DelString = BuildDeltaString(i)
                ' Each list entry carries its DeltaType as its value, with the display text built
                ' by BuildDeltaString.
                LST_Deltas.RENVEVIAListAdd(DelString, TempDelta(i).DeltaType)
            Next
            ' A WinForms scroll bar can reach at most Maximum - LargeChange + 1, so the top
            ' reachable value equals the last list index. For example, with 5 items and
            ' LargeChange 3, Maximum is 4 + 2 = 6 and the reachable top is 6 - 3 + 1 = 4.
            VSC_DeltaList.Maximum = LST_Deltas.RENVEVIAList.Count - 1 + VSC_DeltaList.LargeChange - 1

            SetupScenarioColorGrid()
            ScenarioMgr.UpdateScenarioOutputOrder()
            With GRD_ScenarioColors
                For i = 1 To ScenarioMgr.NumMSOutputScenarios
                    ' The name followed by two tabs fills a three-column row with the name and two
                    ' empty cells.
                    .AddItem(ScenarioMgr.MSOutputScenarioName(i, True) & vbTab & vbTab)
                    ' RowData keeps the scenario index, which Transfer_OutputData passes back to
                    ' AddOutputScenario with the row's colour.
                    .RowData(.Rows - 1) = ScenarioMgr.MSOutputScenarioIndex(i)
                    myColor = ScenarioMgr.MSOutputScenarioColor(i)
                    ' Row i is the row just added only when the grid holds a single fixed row
                    ' before the loop, so that i equals .Rows - 1.
                    .Row = i : .Col = 1
                    ' The colour is kept as cell data because Transfer_OutputData reads it from
                    ' there; the back colour only displays it.
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, i, 1, i, 1) = myColor
                    .CellBackColor = myColor
                Next
            End With

            SizeMultiScenColorGrid()

            ' These Select blocks have no Case Else, so an unknown stored value leaves the radio
            ' buttons as they were.
            Select Case ScenarioMgr.MSOutputNameFormat
                Case ScenarioManager.outscenNameEnum.outscenNameShort
                    OPT_ScenarioNameFormat_ScenarioName.Checked = True
                Case ScenarioManager.outscenNameEnum.outscenNameFullPath
                    OPT_ScenarioNameFormat_AncestralName.Checked = True
            End Select

            Select Case ScenarioMgr.MSOutputDispCurrent
                Case ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentFirst
                    OPT_DisplayCurrentScenario_FirstInList.Checked = True
                Case ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentInOrder
                    OPT_DisplayCurrentScenario_OrderListed.Checked = True
                Case ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentBoth
                    OPT_DisplayCurrentScenario_Both.Checked = True
            End Select

            Select Case OutputData.MultiScenDisplay
                Case 0
                    OPT_DisplayType_CurrentScenario.Checked = True
                Case 1
                    OPT_DisplayType_SelectedScenarios.Checked = True
            End Select

            If ConnectBD Then
                ' Mode 1 shows the library box enabled and checked, mode 2 shows it enabled and
                ' unchecked, and mode 0 disables it. The library index goes into Tag for
                ' Transfer_OutputData.
                Call GetDBDefault(4, DefoDB, DefoDBLibrary)
                With CHK_DB
                    Select Case DefoDB
                        Case 1, 2
                            .Enabled = True
                            .Text = "&Library: " & DatabaseObj(DefoDBLibrary).Description
                            .Tag = ToSTR(DefoDBLibrary)
                            If DefoDB = 1 Then
                                .CheckState = System.Windows.Forms.CheckState.Checked
                            Else
                                .CheckState = System.Windows.Forms.CheckState.Unchecked
                            End If
                        Case 0
                            .CheckState = System.Windows.Forms.CheckState.Unchecked
                            .Enabled = False
                    End Select
                End With
                ResetDBFlag = 0 'used to set color change as database button is not clicked when form  is loaded
            End If
        End With
    End Sub

#End Region

	Private Sub LST_Deltas_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LST_Deltas.SelectedIndexChanged
		' A cleared selection (index -1) is ignored, so the scroll bar keeps its value.
		If LST_Deltas.SelectedIndex < 0 Then Exit Sub
		'make the vertical scroll bar move with list selections
		ScrollFlag = 0
        VSC_DeltaList.Value = LST_Deltas.SelectedIndex
		ScrollFlag = -1
    End Sub

    ''' <summary>
    ''' Clears the description list, then shows the description of the parameter whose number is the
    ''' selected item's Value.
    ''' </summary>
    Private Sub LST_OutputTypeParameters_Click(sender As Object, e As EventArgs) Handles LST_OutputTypeParameters.Click
        If LST_OutputTypeParameters.SelectedItem Is Nothing Then Exit Sub

        Dim OutParam As Integer

        With LST_OutputTypeParameters
            LVW_OutParamDescription.Items.Clear()

            OutParam = LST_OutputTypeParameters.SelectedItem.Value
            ShowOutputParamDiscription(OutParam)
        End With
    End Sub

	''' <summary>
	''' A double-click on a parameter acts the same as pressing the add button.
	''' </summary>
	Private Sub LST_OutputTypeParameters_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LST_OutputTypeParameters.DoubleClick
		Call BTN_AddOutputParam_Click(BTN_AddOutputParam, New EventArgs())
    End Sub

#Region "Jct Selection Routines"


    ''' <summary>
    ''' Checks each list entry by the ShowInOutput of the junction whose index is the entry's Value,
    ''' clears the selection, and shows the checked count against MaxJctIndex. Transfer_OutputData
    ''' writes the checks back.
    ''' </summary>
    Private Sub SelectJcts()
        Dim i, k As Integer

        With LST_ShowJcts
            For i = 0 To .RENVEVIAList.Count - 1
                k = LST_ShowJcts.RENVEVIAList(i).Value
                .SetItemChecked(i, JctObj(k).ShowInOutput)
            Next
            .SelectedIndex = -1
        End With

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

    End Sub

#End Region

#Region "Pipe Selection Routines"


    ''' <summary>
    ''' Does the same as SelectJcts for pipes, using PipeObj and MaxPipeIndex.
    ''' </summary>
    Private Sub SelectPipes()
        Dim i, k As Integer

        With LST_ShowPipes
            For i = 0 To .RENVEVIAList.Count - 1
                k = LST_ShowPipes.RENVEVIAList(i).Value
                .SetItemChecked(i, PipeObj(k).ShowInOutput)
            Next
            .SelectedIndex = -1
        End With
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

    End Sub

#End Region

    ''' <summary>
    ''' Writes every control back into OutputData, the pipe and junction objects, JctDeltas and
    ''' ScenarioMgr. ConnectBD also records the database-default choice.
    ''' </summary>
    Private Sub Transfer_OutputData(ConnectBD As Boolean)
        Dim i, j As Integer
        Dim myColor As System.Drawing.Color

        Dim DefoDB, DefoDBLibrary As Integer

        If ConnectBD Then
            Call GetDBDefault(4, DefoDB, DefoDBLibrary)
            With CHK_DB
                ' A disabled box leaves the stored default alone. When the box is checked, the
                ' user defaults are applied if the default was mode 2 or ResetDBFlag is -1, and
                ' the library's slot 4 is set to 1; unchecked sets it to 2. For example, a default
                ' of 2 that the user checks applies the user defaults and then saves 1.
                If .Enabled Then
                    If .CheckState = System.Windows.Forms.CheckState.Checked Then
                        If DefoDB = 2 Or ResetDBFlag = -1 Then
                            Call BTN_UserDefault_Click(BTN_UserDefault, New EventArgs())
                        End If
                        DatabaseObj(CInteger(CHK_DB.Tag, False))(4) = 1
                    Else
                        DatabaseObj(CInteger(CHK_DB.Tag, False))(4) = 2
                    End If
                End If
            End With
        End If

        With OutputData
            ' Each category passes its parameter table, a size, and its display-order and
            ' used-count fields. Steady and transient pairs share a size: 198 for pipes, 70 for
            ' junctions, 55 for pumps, 31 for valves, 16 for tanks, 90 for slurry and 25 for heat
            ' exchangers.
            Call SetOutputParamDisplayStatus(PipeOutputParams, 198, .DisplayOrderPipe, .NumPipeParamsUsed)
            Call SetOutputParamDisplayStatus(JctOutputParams, 70, .DisplayOrderJct, .NumJctParamsUsed)
            Call SetOutputParamDisplayStatus(PumpSumOutputParams, 55, .DisplayOrderPumpSum, .NumPumpSumParamsUsed)
            Call SetOutputParamDisplayStatus(ValveSumOutputParams, 31, .DisplayOrderValveSum, .NumValveSumParamsUsed)
            Call SetOutputParamDisplayStatus(TankSumOutputParams, 16, .DisplayOrderTankSum, .NumTankSumParamsUsed)
            Call SetOutputParamDisplayStatus(SlurryOutputParams, 90, .DisplayOrderSlurry, .NumSlurryParamsUsed)
            Call SetOutputParamDisplayStatus(PipeTransOutputParams, 198, .DisplayOrderPipeTrans, .NumPipeTransParamsUsed)
            Call SetOutputParamDisplayStatus(JctTransOutputParams, 70, .DisplayOrderJctTrans, .NumJctTransParamsUsed)
            Call SetOutputParamDisplayStatus(PipeHTOutputParams, 30, .DisplayOrderPipeHT, .NumPipeHTParamsUsed)
            Call SetOutputParamDisplayStatus(PumpTransSumOutputParams, 55, .DisplayOrderPumpTrans, .NumPumpTransSumParamsUsed)
            Call SetOutputParamDisplayStatus(ValveTransSumOutputParams, 31, .DisplayOrderValveTrans, .NumValveTransSumParamsUsed)
            Call SetOutputParamDisplayStatus(HexSumOutputParams, 25, .DisplayOrderHexSum, .NumHexSumParamsUsed)
            Call SetOutputParamDisplayStatus(HexTransSumOutputParams, 25, .DisplayOrderHexTrans, .NumHexTransSumParamsUsed)
            Call SetOutputParamDisplayStatus(TankTransSumOutputParams, 16, .DisplayOrderTankTrans, .NumTankTransSumParamsUsed)
            Call SetOutputParamDisplayStatus(CostReportOutputParams, 23, .DisplayOrderCostReport, .NumCostReportParamsUsed)
            Call SetOutputParamDisplayStatus(SlurryTransOutputParams, 90, .DisplayOrderSlurryTrans, .NumSlurryTransParamsUsed)
            Call SetOutputParamDisplayStatus(PipeOptOutputParams, 19, .DisplayOrderPipeOpt, .NumPipeOptParamsUsed)
        End With

        With OutputData
            ' Every flag is reset and then set only for Checked, so Unchecked or Indeterminate
            ' both give False.
            .ShowOptOnly = False
            .HighlightOpt = False
            .DontShowZeroCost = False
            .GroupPipeCosts = False
            .ShowSubTotalsOnly = False
            If CHK_ShowOptOnly.CheckState = System.Windows.Forms.CheckState.Checked Then .ShowOptOnly = True
            If CHK_HighlightOpt.CheckState = System.Windows.Forms.CheckState.Checked Then .HighlightOpt = True
            If CHK_DontShowOptZero.CheckState = System.Windows.Forms.CheckState.Checked Then .DontShowZeroCost = True
            If CHK_GroupPipeCosts.CheckState = System.Windows.Forms.CheckState.Checked Then .GroupPipeCosts = True
            If CHK_ShowSubtotals.CheckState = System.Windows.Forms.CheckState.Checked Then .ShowSubTotalsOnly = True

            .UnitStyle = CMB_UnitStyle.RENVEVIAListSelectedValue
            .SubtotalNumDecimal = CMB_NumDecPlaces_Subtotals.SelectedIndex
            .ItemsNumDecimal = CMB_NumDecPlaces_Items.SelectedIndex
            ' This is called only after UnitStyle and both decimal counts have been stored.
            Call SetUserCostReportUnits()
        End With

        With OutputData
            If CHK_ShowSolutionBal.Checked Then
                .BalanceDetail = True
            Else
                .BalanceDetail = False
            End If
            ' DetailedOptControls is written only while sizing is used, the same test that showed
            ' the box on load.
            If IsAutomatedSizingUsedAny() Then
                If CHK_ShowSizingParams.Checked Then
                    .DetailedOptControls = True
                Else
                    .DetailedOptControls = False
                End If
            End If
            ' The five valve-type flags are set to True on every transfer, whatever the form
            ' shows.
            .ShowReliefValves = True
            .ShowCheckValves = True
            .ShowControlValves = True
            .ShowRegularValves = True
            .ShowThreeWayValves = True
            If CHK_ShowJctConnectors.Checked Then
                .ShowJctConnectors = True
            Else
                .ShowJctConnectors = False
            End If
        End With

        ' Each entry's Value is an index into PipeObj or JctObj, and its check state becomes that
        ' object's ShowInOutput.
        For i = 0 To LST_ShowPipes.RENVEVIAList.Count - 1
            j = LST_ShowPipes.RENVEVIAList(i).Value
            PipeObj(j).ShowInOutput = LST_ShowPipes.GetItemChecked(i)
        Next i

        For i = 0 To LST_ShowJcts.RENVEVIAList.Count - 1
            j = LST_ShowJcts.RENVEVIAList(i).Value
            JctObj(j).ShowInOutput = LST_ShowJcts.GetItemChecked(i)
        Next i

        With OutputData
            .Digits = CInteger(CMB_Digits.Text, False)
            .OutputToPrinter = CHK_OutputToPrinter.CheckState
            .WrapHeaders = CHK_WrapHeaders.CheckState
            .OutputToFile = CHK_OutputToFile.CheckState
            .AutoTransfer = CHK_TransferToInitial.CheckState
            .XferValveState = CHK_XferVlvState.CheckState
            .SaveModel = CHK_SaveModel.CheckState
            .Exponential = CHK_UseExponent.CheckState
            .DecAlign = CMB_AlignmentOptions.SelectedIndex
            ' This reverses the load offset, so index 3 saves Limit 7, and a combo with nothing
            ' selected (-1) saves 3.
            .Limit = CMB_Limit.SelectedIndex + 4

            ' In inverse mode the stored DesignAlertBackColor is left unchanged, and only colour
            ' mode saves the colour box.
            If OPT_DesignAlertInverse.Checked Then
                .DesignAlertReverseColors = True
            Else
                .DesignAlertReverseColors = False
                .DesignAlertBackColor = TXT_DesignAlertBackColor.BackColor
            End If

            If OPT_GridHeaderBW.Checked Then
                OutputData.ShowGridsBW = True
            Else
                ' Colour mode saves the one header colour both as the header colour and as the
                ' fixed-column colour.
                OutputData.ShowGridsBW = False
                OutputData.HeaderColor = TXT_GridHeaderColor.BackColor
                OutputData.FixedColColor = TXT_GridHeaderColor.BackColor
            End If
            .ShowResultsDiagCol = CHK_ShowResultsDiagram.CheckState
            .Title = TXT_Title.Text
            .Title = Non_vbCrLf_String(.Title) 'remove CrLf
            ' The input form's general list always shows the title as its first item; it is
            ' replaced when the list has items and added when the list is empty.
            If FORMInput.LST_GeneralInput IsNot Nothing Then
                If FORMInput.LST_GeneralInput.Items.Count > 0 Then
                    FORMInput.LST_GeneralInput.Items(0) = "Title: " & .Title.Trim
                Else
                    FORMInput.LST_GeneralInput.Items.Add("Title: " & .Title.Trim)
                End If
            End If
            ' The reference is saved untrimmed, while the load trims it when it is shown.
            .OutputReference = TXT_ReferenceInfo.Text
            If XTSEnabled = True Then ' Time-dependent outputs are enabled
                ' The selected text is saved, but text matching a number-format entry is saved as
                ' its index. For example, the text for index 2 is saved as "2", which the load
                ' turns back into that text.
                .TimeFormat = CMB_TimeFormat.Text
                For i = 1 To 3
                    If .TimeFormat = GetNumberFormatTextFromIndex(i) Then
                        .TimeFormat = ToSTR(i)
                        Exit For
                    End If
                Next
            End If

            'pass the current temporary delta structure and the table into the official structure
            NumJctDeltas = TempNumDeltas
            ' The edited working copy replaces JctDeltas, keeping the same 1-based layout with
            ' element 0 unused.
            ReDim JctDeltas(NumJctDeltas)
            For i = 1 To NumJctDeltas
                JctDeltas(i).DeltaType = TempDelta(i).DeltaType
                JctDeltas(i).JctDeltaUnits = TempDelta(i).JctDeltaUnits
                JctDeltas(i).UpJct = TempDelta(i).UpJct
                JctDeltas(i).DownJct = TempDelta(i).DownJct
            Next

            ' One call with index -1, White and True comes before the per-row calls that pass
            ' False, and rows are then passed in grid order from row 1.
            Call ScenarioMgr.AddOutputScenario(-1, System.Drawing.Color.White, True)
            With GRD_ScenarioColors
                For i = 1 To .Rows - 1
                    ' A cell whose data cannot be read as a Color falls back to White.
                    Try
                        myColor = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, i, 1, i, 1)
                    Catch ex As Exception
                        myColor = System.Drawing.Color.White
                    End Try

                    Call ScenarioMgr.AddOutputScenario(.RowData(i), myColor, False)
                Next
            End With

            ' These ElseIf chains change a setting only when one of their radio buttons is
            ' checked; otherwise the stored value stays.
            If OPT_ScenarioNameFormat_ScenarioName.Checked Then
                ScenarioMgr.MSOutputNameFormat = ScenarioManager.outscenNameEnum.outscenNameShort
            ElseIf OPT_ScenarioNameFormat_AncestralName.Checked Then
                ScenarioMgr.MSOutputNameFormat = ScenarioManager.outscenNameEnum.outscenNameFullPath
            End If

            If OPT_DisplayCurrentScenario_FirstInList.Checked Then
                ScenarioMgr.MSOutputDispCurrent = ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentFirst
            ElseIf OPT_DisplayCurrentScenario_OrderListed.Checked Then
                ScenarioMgr.MSOutputDispCurrent = ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentInOrder
            ElseIf OPT_DisplayCurrentScenario_Both.Checked Then
                ScenarioMgr.MSOutputDispCurrent = ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentBoth
            End If


            ' Writes 0 for the current scenario or 1 for the selected scenarios, the same codes
            ' the load reads.
            If OPT_DisplayType_CurrentScenario.Checked Then
                OutputData.MultiScenDisplay = 0
            ElseIf OPT_DisplayType_SelectedScenarios.Checked Then
                OutputData.MultiScenDisplay = 1
            End If
        End With

    End Sub

#Region "Disable the Help Menu Tabs"

	Private Sub TAB_Output_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TAB_Output.SelectedPageChanged
		' Every page change passes the tab control to DisableTabs.
		Call DisableTabs(TAB_Output)
    End Sub

#End Region

#Region "Show Type Parameter Buttons"

    Private Sub TBS_OutputType_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TBS_OutputType.Click
        ' Resets the shown-parameter grid to row 0, loads the parameters of the output type now
        ' chosen, clears the description list, and clears the grid selection with Select(-1, -1).
        GRD_OutputTypeParamsShown.Row = 0
        WorkingOutputType = GetOutputType()
        LoadOutputTypeParams(WorkingOutputType, True)

        LVW_OutParamDescription.Items.Clear()
        GRD_OutputTypeParamsShown.Select(-1, -1)
    End Sub

#End Region

#Region "Output Type Parameter Tree Select Node Routines"


    Private Sub TVW_OutputTypeParameters_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TVW_OutputTypeParameters.AfterSelect
        ' In EXE_Mode errors are skipped, so a node whose Tag cannot be parsed leaves OutputParam
        ' as it was.
        If EXE_Mode = True Then On Error Resume Next
        Dim i, OutputParam As Integer
        Dim tagstring As String

        If TVW_OutputTypeParameters.SelectedNode Is Nothing Then Exit Sub
        With TVW_OutputTypeParameters.SelectedNode
            ' A top-level node maps to -1, which selects no list item unless an item has the value
            ' -1. A child's Tag is parsed after its first character, so a Tag of "P12" gives
            ' parameter 12.
            If .Parent Is Nothing Then
                OutputParam = -1
            Else
                tagstring = .Tag
                OutputParam = CInteger(tagstring.Substring(1), False)
            End If
        End With
        With LST_OutputTypeParameters
            ' Selects the list item whose Value matches and deselects every other item, each found
            ' by its Name.
            For i = 0 To .RENVEVIAList.Count - 1
                If .RENVEVIAList(i).Value = OutputParam Then
                    .RENVEVIAListSetSelectedItem(LST_OutputTypeParameters.RENVEVIAList(i).Name, True)
                Else
                    .SetSelected(.RENVEVIAListGetIndex(.RENVEVIAList(i).Name), False)
                End If
            Next
        End With

    End Sub

#End Region

    ''' <summary>
    ''' A double-click on a tree node acts the same as pressing the add button.
    ''' </summary>
    Private Sub TVW_OutputTypeParameters_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TVW_OutputTypeParameters.DoubleClick
        If TVW_OutputTypeParameters.SelectedNode Is Nothing Then Exit Sub
        Call BTN_AddOutputParam_Click(BTN_AddOutputParam, New EventArgs())
    End Sub

End Class
