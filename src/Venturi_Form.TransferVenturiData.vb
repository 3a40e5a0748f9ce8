' Moves venturi junction data between the spec window's controls and the junction objects, and
' keeps the tab icons and dependent controls up to date as the user edits. New_JctLoad fills
' FormJctObj from JctObj(CurrentJctIndex), or from JctObj(0) for a global edit, and then fills the
' controls. Transfer_Venturi_Data copies the control values back into FormJctObj.JVenturi.
' UnloadJctData validates the form, runs that transfer and copies FormJctObj into
' JctObj(CurrentJctIndex). LoadFlag is True during loading, and ToggleHighlightTwice does nothing
' while it is set. Option Compare Text makes string comparisons such as "None" or raw data file
' names case-insensitive.
Option Compare Text

Partial Friend Class Venturi_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes the Sizing tab indicator from the cost option and the number of selected
    ''' constraints. The cost options map to the pairs (-1,0), (0,1) and (1,2). If no cost option is
    ''' checked, nothing is refreshed.
    ''' </summary>
    Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Constraints.SelectedIndexChanged

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

    Private Sub UpdateStatusList()

        ' Errors are skipped only in EXE_Mode; otherwise they propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        ' The status list is built from FormJctObj, so the controls must be copied into it first.
        ' The False is forwarded to XferCommonJctData as ChangeTag.
        Transfer_Venturi_Data(False)
        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub

    Private Sub New_JctLoad()
        If EXE_Mode Then On Error Resume Next
        BTN_Cancel.Enabled = True
        LoadFlag = True

        If CurrentJctIndex = 0 Then 'Global edit - reset all previous data
            SetGlblEdt()

            ' Custom junction review and global edit copy the whole of JctObj(0); every other
            ' usage copies only the icon index and rotation.
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                'Just update the icon data
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex
                    .IconRotation = JctObj(0).IconRotation
                End With
            End If

            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            End If

        Else 'Individual junction edit - Load Form data
            ' Connected pipes are refreshed on the stored junction before the copy, so FormJctObj
            ' receives the current connections.
            JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            ' The parent index is stored negated, so junction index 7 is stored as -7.
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
        End If

        Load_Units()

        'Call again in case the ID is on the edited data
        LoadCustomData(CMB_CustomList, 13)
        LoadJctsIntoCombo(CMB_SameAs, 13, False, FormJctObj.Number, False, False, True, False)
        LoadUserBaseAreaTypes(CMB_BaseAreaType, 0, False)

        ' For a global edit CurrentJctIndex is 0, so JctObj(0).Number is looked up. A positive
        ' result adds "Parent Junction Data" at the top of CMB_SameAs with idx as its value, and
        ' clearing the selection leaves no item chosen.
        Dim idx As Integer = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        If idx > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", idx)
            CMB_SameAs.SelectedIndex = -1
        End If

        Load_VenturiData()

        ' Review usages and read-only scenarios lock the form. NormalNoJump only disables the jump
        ' button.
        If (FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview) Then
            SetupReadOnly()
        ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            SetupReadOnly()
        ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            BTN_Jump.Enabled = False
        End If


        ' The graph tab opens only when there are no loss multiplier points and that tab is
        ' visible; otherwise the loss multiplier grid opens.
        If FormJctObj.JVenturi.LossMultipliers.NumDataPoints = 0 And TAB_Curve_Graph.TabVisible Then
            TAB_Curve.SelectedTab = TAB_Curve_Graph
        Else
            TAB_Curve.SelectedTab = TAB_Curve_LossMultipliers
        End If
        HighlightOn = CheckHighlight()
        ' HighlightOn is computed first, and then one simulated F2 press is sent through the key
        ' handler.
        Call VenturiForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

        LoadFlag = False

        'set the elevation to the last one that was used
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then
            ' The last used elevation is filled in only when loading left the elevation box empty.
            SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Sub
        Stop
        Resume Next

    End Sub

    Private Sub SetConnectedPipeLabels()
        SetPipeLabels(Me, True)
    End Sub


    ''' <summary>
    ''' Used for global edits. It blanks the junction number, shows "None" for both pipes and
    ''' disables those controls. The double-click handlers below rely on the "None" text to ignore
    ''' clicks.
    ''' </summary>
    Private Sub SetGlblEdt()
        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False
        LBL_UpstreamPipe.Enabled = False
        LBL_DownstreamPipe.Enabled = False
        LBL_ConnectedPipe_Upstream.Text = "None"
        LBL_ConnectedPipe_Upstream.Enabled = False
        LBL_ConnectedPipe_Downstream.Text = "None"
        LBL_ConnectedPipe_Downstream.Enabled = False

    End Sub

    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        ' While the workspace is still opening the spec window, the handler only pumps messages
        ' and returns, so the status list and tab icons are not refreshed.
        DisableTabs(TAB_Specs)

        If FORMWorkspace.OpeningSpecWindow Then System.Windows.Forms.Application.DoEvents() : Exit Sub

        ' The status list is rebuilt only when its tab is selected, because the rebuild runs a
        ' full data transfer.
        If TAB_Status.IsSelected Then UpdateStatusList()

        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

    End Sub


    ''' <summary>
    ''' Shows a yellow checkbox on the Optional tab whenever the design factor text is not exactly
    ''' "1". This is a text comparison, so "1.0" or an empty box also gets the icon.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()
        Dim TestTabPage As RENVEVIATabPage
        Dim LowLimit, HighLimit As Integer
        Dim lowlimitstr, highlimitstr As String

        TestTabPage = TAB_Optional
        TestTabPage.Text = TAB_Optional.Text.Trim
        If TXT_DesignFactorJct.Text <> "1" Then
            TestTabPage.ImageIndex = AFTImageListIndexEnum.iatButton_YellowCheckbox
        Else
            TestTabPage.ImageIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Two F2 presses leave the highlight toggle where it started. The pair is skipped while
    ''' LoadFlag is set.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        If Not LoadFlag Then
            Call VenturiForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
            Call VenturiForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        End If
    End Sub


    ''' <summary>
    ''' Copies the venturi controls, loss multiplier grid, optimization data, raw data choice,
    ''' custom name check and design alerts into FormJctObj. The common junction fields are copied
    ''' first through XferCommonJctData.
    ''' </summary>
    Private Sub Transfer_Venturi_Data(ByVal ChangeTag As Boolean)
        Dim NewDataSource As datasourceEnum
        Dim IncrementalJctString As String
        Dim LossDataTag As String
        Dim LossData(5) As Single
        Dim FlowRow, ProposedCol As Integer

        If EXE_Mode Then On Error Resume Next

        Call XferCommonJctData(Me, ChangeTag)
        With FormJctObj.JVenturi

            'Select Case LossMethod selected
            If OPT_Loss_Cd.Checked Then .LossType = VentoriLossMethodEnum.lmVentCurveCoeff
            ' The checks are not exclusive, so the last checked option wins. If no option is
            ' checked, LossType keeps its previous value.
            If OPT_Loss_KConstant.Checked Then .LossType = VentoriLossMethodEnum.lmVentEnterKconstant
            If OPT_Loss_ResistanceCurve.Checked Then .LossType = VentoriLossMethodEnum.lmVentLossMultiplier


            ' Only the Cd and K-constant methods keep a user loss value; the loss multiplier
            ' method stores 0.
            Select Case .LossType

                Case VentoriLossMethodEnum.lmVentCurveCoeff, VentoriLossMethodEnum.lmVentEnterKconstant
                    .LossValueUser = CSingle(TXT_Loss.Text, False, False)

                Case Else
                    .LossValueUser = 0
            End Select

            'Force to None
            If Not String.IsNullOrEmpty(TXT_FlowArea.Text) Then
                .FlowArea = CSingle(TXT_FlowArea.Text, False, False)
                .FlowAreaUnits = CMB_FlowAreaUnits.Text
            Else
                .FlowArea = 0
                .FlowAreaUnits = "None"
            End If

            .BaseAreaUnits = "None"
            ' A negative combo value, such as when nothing is selected, is clamped to 0. Only
            ' types 2 and above read the user area and its units.
            .BaseAreaType = CInt(CMB_BaseAreaType.RENVEVIAListSelectedValue)
            If .BaseAreaType < 0 Then .BaseAreaType = 0
            If .BaseAreaType >= 2 Then
                .BaseAreaValue = CSingle(TXT_UserBaseArea.Text, False, False)
                .BaseAreaUnits = CMB_UserBaseAreaUnits.Text
            Else
                .BaseAreaValue = 0
                .BaseAreaUnits = "None"
            End If

            ' An empty restricted area is stored as 0 with "None" units.
            If Not String.IsNullOrEmpty(TXT_RestrictedArea.Text) Then
                .RestrictedArea = CSingle(TXT_RestrictedArea.Text, False, False)
                .RestrictedAreaUnits = CMB_RestrictedAreaUnits.Text
            Else
                .RestrictedArea = 0
                .RestrictedAreaUnits = "None"
            End If

            ' Row 0 of the grid is skipped. Column 1 holds the diameter and columns 2 to 5 fill
            ' LossData(2) to LossData(5); indices 0 and 1 of LossData are unused.
            With GRD_LossMultiplier

                'Clear all old points
                FormJctObj.JVenturi.ClearAllLossMultipliers(False)
                ' Existing points are cleared before the rebuild, so rows removed from the grid
                ' also disappear from the object.
                FormJctObj.JVenturi.LossMultipliers.XUnits = CMB_MultiplierDiameterUnits.Text

                For FlowRow = 1 To .Rows - 1

                    'Transfer only where diameter entered
                    If IsNumeric(.TextMatrix(FlowRow, 1)) Then
                        For ProposedCol = 2 To 5
                            If IsNumeric(.TextMatrix(FlowRow, ProposedCol)) Then
                                LossData(ProposedCol) = CSingle(.TextMatrix(FlowRow, ProposedCol), False, False)
                            Else
                                ' A non-numeric cell takes the value from
                                ' Common_Mod.GetSpecialOutputFlags(3, False), converted to a
                                ' string and then to a Single.
                                LossData(ProposedCol) = CSingle(ToSTR(Common_Mod.GetSpecialOutputFlags(3, False)), False, False)
                            End If
                        Next ProposedCol

                        FormJctObj.JVenturi.AddLossMultiplier_Arrow(CSingle(.TextMatrix(FlowRow, 1), False, False), LossData(2), LossData(3), LossData(4), LossData(5))
                    End If

                Next FlowRow
            End With

        End With

        'Finally, transfer optimization data
        Call TransferOptimizationData()

        If Not (TempRawDataObj Is Nothing) And TempRawDataOverwrite > 0 Then
            SetRawData(TempRawDataObj, TempRawDataOverwrite)

            If TempRawDataOverwrite = 3 Then
                RawDataManager.UpdateDataForAllReferences(FormJctObj, 1, FormJctObj.RawDataFileName, TempRawDataObj.RefKey, 0)
            End If

            FormJctObj.RawDataFileName = TempRawDataObj.RefKey
        Else
            'Update tag
            If FormJctObj.RawDataFileName <> JctObj(CurrentJctIndex).RawDataFileName And Not EmptyString(FormJctObj.RawDataFileName) Then TempRawDataOverwrite = 4
        End If

        ' With a custom name set, the scenario data string is built; the non-custom fields are
        ' removed unless this is a custom junction edit. If any remaining field is not null,
        ' CustomName is reset to "None".
        If Not EmptyString(FormJctObj.CustomName) Then

            'Descriptive data
            IncrementalJctString = FormJctObj.JVenturi.BuildJctTypeData(True)

            'Scenario data
            LossDataTag = FormJctObj.JVenturi.BuildJctTypeScenarioData(3, 2, IncrementalJctString, 0, 2, OriginalCustomData, 0, 0, NewDataSource, "", -1, 0, 0, 0)

            If Not (FormUsage = specwinUsageEnum.specwinUsageCustomJctEdit) Then _
            LossDataTag = FormJctObj.JVenturi.RemoveNonCustomData(LossDataTag)

            If Not AreAllFieldsNull(LossDataTag, 0) Then
                FormJctObj.CustomName = "None"
            End If
        End If

        With FormJctObj
            ' Design alerts are cleared and rebuilt from the checked items on every transfer.
            .ClearAllDesignAlerts()
            For Each selection As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(selection.Value, 2, objtypesEnum.objtypeJct)
            Next
        End With


    End Sub

    ''' <summary>
    ''' Returns False and leaves the stored junction unchanged in three cases: DataOnCloseOK returns
    ''' 0, the user cancels the number-change prompt, or the save-state check returns -999.
    ''' Otherwise it commits FormJctObj to JctObj(CurrentJctIndex) and returns True.
    ''' </summary>
    Private Function UnloadJctData() As Boolean

        Dim JctOriginalRawDataFileName As String
        ' Holds NumParentJcts + 1 entries, all False by default, and is passed unchanged to
        ' UpdateScenarioJct.
        Dim ParentsJctSelections(ScenarioMgr.NumParentJcts) As Boolean
        Dim CheckMods As Boolean = True

        If EXE_Mode Then On Error Resume Next

        'Check for data in all fields

        If DataOnCloseOK() = 0 Then
            UnloadJctData = False
            Exit Function
        End If

        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number AndAlso cCurrentJctIndex > 0 Then
                CheckMods = False
                SuppressClearOutput = False
                If UserCancelCheck(False, False) Then
                    SuppressClearOutput = True
                    ModelSavedStateAfterClose = ModelSavedFlag
                    Return False
                Else
                    ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                End If

            End If
        End If

        Call Transfer_Venturi_Data(True)

        If FormUsage = specwinUsageEnum.specwinUsageNormal And CheckMods Then
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            ' -999 from the check is treated as a cancel, and the previous saved flag is restored.
            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                Return False
            End If
        End If


        ' GraphicsChange is raised only when the image size changed on a selected junction.
        If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then GraphicsChange = True


        If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False) Then
            ' Records the old and new junction numbers as an undo action and closes the undo set.
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        With JctObj(CurrentJctIndex)

            JctOriginalRawDataFileName = .RawDataFileName

            ' The old reference is dropped only when the file changed and the old name was not
            ' empty.
            If .RawDataFileName <> FormJctObj.RawDataFileName And Not EmptyString(.RawDataFileName) Then
                RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
            End If


            .CopyMeFrom(FormJctObj, 2)

        End With

        ' The final spec transfer runs only for the two normal usages.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            DoFinalJctSpecXfer(Me, CurrentJctIndex)
        End If

        With JctObj(CurrentJctIndex)
            ' The elevation is remembered only when elevations are not tagged;
            ' SetLastElevationData reads it at the next load.
            If ParameterData.ElevationSpecified = elevSpecEnum.elevSpecNotTagged Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If


        End With

        'Reset raw data references if updating
        If EmptyString(JctObj(CurrentJctIndex).RawDataFileName) And Not EmptyString(JctOriginalRawDataFileName) Then TempRawDataOverwrite = 4

        ' Modes 1 and 4 update the scenario's copy of the junction and move raw data references
        ' from the original file name to the current one.
        If TempRawDataOverwrite = 1 Or TempRawDataOverwrite = 4 Then
            ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).UpdateScenarioJct(CurrentJctIndex, ParentsJctSelections, False)

            'Reset reference
            With JctObj(CurrentJctIndex)
                RawDataManager.ChangeRawDataRefsOnDataSetChange(.Number, 1, JctOriginalRawDataFileName, .RawDataFileName)
            End With

        End If

        UnloadJctData = True


    End Function

    ''' <summary>
    ''' Shows a red X on the Design Alerts tab when any alert is checked.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()

        Dim TestTabPage As RENVEVIATabPage

        TestTabPage = TAB_DesignAlerts
        TestTabPage.Text = TAB_DesignAlerts.Text.Trim
        If LST_DesignAlerts.CheckedItems.Count > 0 Then
            TestTabPage.ImageIndex = AFTImageListIndexEnum.iatRedX
        Else
            TestTabPage.ImageIndex = -1
        End If
    End Sub


    ''' <summary>
    ''' Sets up the user base area input to match the chosen base area type, then refreshes the
    ''' window's base area display through SetBaseAreaOnSpecWindow. No selection, and the types that
    ''' take no user value, clear and disable the input.
    ''' </summary>
    Private Sub CMB_BaseAreaType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged

        If EXE_Mode Then On Error Resume Next

        If CMB_BaseAreaType.SelectedIndex < 0 Then
            CMB_UserBaseAreaUnits.BindStart()
            TXT_UserBaseArea.Text = ""
        Else
            Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
                Case CommonSheetUserBaseAreaTypesEnum.uba_None, CommonSheetUserBaseAreaTypesEnum.uba_CalcFromArea, CommonSheetUserBaseAreaTypesEnum.uba_FlowArea, CommonSheetUserBaseAreaTypesEnum.uba_CalcFromDia
                    CMB_UserBaseAreaUnits.BindStart()
                    TXT_UserBaseArea.Text = ""
                    CMB_UserBaseAreaUnits.Enabled = False
                    EnableTextBox(TXT_UserBaseArea, False, True, False)

                ' For an area type, area units are loaded. A non-empty flow area and its unit
                ' index are copied in as the starting value.
                Case CommonSheetUserBaseAreaTypesEnum.uba_Area
                    CMB_UserBaseAreaUnits.Enabled = True
                    EnableTextBox(TXT_UserBaseArea, True, True, False)
                    Call Load_Area_Units(CMB_UserBaseAreaUnits)

                    If Not String.IsNullOrEmpty(TXT_FlowArea.Text) Then
                        TXT_UserBaseArea.Text = TXT_FlowArea.Text
                        CMB_UserBaseAreaUnits.SelectedIndex = CMB_FlowAreaUnits.SelectedIndex
                    End If

                ' For a diameter type, diameter units are loaded and focus moves to the value box
                ' when it can take focus.
                Case CommonSheetUserBaseAreaTypesEnum.uba_Diameter
                    CMB_UserBaseAreaUnits.Enabled = True
                    EnableTextBox(TXT_UserBaseArea, True, True, False)
                    Call Load_Diameter_Units(CMB_UserBaseAreaUnits)

                    With TXT_UserBaseArea
                        If .Enabled And .Visible Then .Focus()
                    End With
            End Select

        End If

        CMB_UserBaseAreaUnits.BindEnd()

        Call SetBaseAreaOnSpecWindow(Me)


    End Sub

    ''' <summary>
    ''' Validates the flow area when focus leaves its box. The text is rewritten in normalized form,
    ''' so "2.50" becomes "2.5", and values at or below 0 are rejected. The value is converted to
    ''' square feet and compared with UpstreamPipeArea. For example, 0.5 ft² against a 2 ft² pipe
    ''' shows "0.25000". Any exception is shown in a message.
    ''' </summary>
    Private Sub TXT_FlowArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_FlowArea.Leave

        Dim TempStr As String
        Dim Flow_Area, VenturiArea As Single

        Try

            'Need to check that area is less than area of pipe upstream
            'and relate it to critical area
            If Not String.IsNullOrEmpty(TXT_FlowArea.Text) Then

                If Not Single.TryParse(TXT_FlowArea.Text, Flow_Area) Then
                    TempStr = "Only real numbers are allowed for venturi flow areas. Please enter a new flow area."
                    TXT_FlowArea_Leave_Error(TempStr, Flow_Area)
                    Exit Sub
                End If

                TXT_FlowArea.Text = Flow_Area.ToString

                If Flow_Area <= 0 Then

                    TempStr = "Negative or zero venturi flow areas are not physically meaningful. Please enter a flow area that has a positive value."
                    LBL_AreaRatioUpstream.Text = "0.00000"
                    TXT_FlowArea_Leave_Error(TempStr, Flow_Area)
                    Exit Sub
                End If

                VenturiArea = Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * Flow_Area

                ' The area check and ratio run only when an upstream pipe area is known; otherwise
                ' the ratio label is left unchanged.
                If UpstreamPipeArea > 0 Then

                    If VenturiArea > UpstreamPipeArea Then
                        TempStr = "Venturi area cannot be larger than the upstream pipe area."
                        TXT_FlowArea_Leave_Error(TempStr, Flow_Area)
                        Exit Sub
                    Else
                        LBL_AreaRatioUpstream.Text = Strings.Format(VenturiArea / UpstreamPipeArea, "0.00000")
                    End If

                End If

                ' Reached only after every check above has passed.
                FindAreaDimensions()

            End If


        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the message, refocuses the flow area box, selects all of its text and sets
    ''' CloseFormFlag to False. After a failed parse TryParse leaves the value at 0, so the box is
    ''' cleared.
    ''' </summary>
    Private Sub TXT_FlowArea_Leave_Error(ByRef msg As String, ByRef TestSingle As Single)
        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        With TXT_FlowArea
            If TestSingle < 0 Then
                .Text = -TestSingle.ToString
            Else
                .Text = ""
            End If
            .Focus()
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With
        CloseFormFlag = False
    End Sub

    ''' <summary>
    ''' The three selection buttons change the constraint list and then apply the same Sizing tab
    ''' refresh as the list's own handler.
    ''' </summary>
    Private Sub BTN_SelectConstraint_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_All.Click
        ListSelect(-1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    Private Sub BTN_SelectConstraint_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_Invert.Click
        ListSelect(1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    Private Sub BTN_SelectConstraint_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_None.Click
        ListSelect(0, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub


    ''' <summary>
    ''' The label text is a pipe number, converted to a pipe index for the jump. "None" labels are
    ''' ignored.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub

        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text, False))

        BTN_Jump_Click(BTN_Jump, New EventArgs())
    End Sub

    ''' <summary>
    ''' Same as the downstream label, using the upstream pipe number.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub

        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))

        BTN_Jump_Click(BTN_Jump, New EventArgs())
    End Sub

End Class
