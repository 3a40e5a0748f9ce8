' Moves what the user entered on the orifice window into a working junction object, then into the
' model's junction list, and keeps the window's controls consistent while editing. UnloadJctData
' is the close path: it checks the close data and may ask before a changed junction number clears
' output. It then calls Transfer_Orifice_Data to fill FormJctObj, copies FormJctObj into
' JctObj(CurrentJctIndex) and updates raw data references. TXT_FlowArea_Leave checks the entered
' area against the connected pipe areas and calls UpdateLossValue to refresh the computed loss.
' State such as LoadFlag, TempRawDataOverwrite, HighlightOn and the upstream and downstream pipe
' areas is shared across these routines on the form.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1Ribbon
Imports Northwoods.Go
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard

Partial Friend Class Orifice_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinOptimization, iSpecWinCurveData, iFillingDraining

    ''' <summary>
    ''' Puts image 4 on the Optional tab when the design factor text is not "1" or the
    ''' filling/draining vent box is checked, and clears it (-1) otherwise; this is a text
    ''' comparison, so "1.0" still counts as changed.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()

        With TAB_Optional
            .Text = TAB_Optional.Text.Trim
            If TXT_DesignFactorJct.Text <> "1" Then
                .ImageIndex = 4
            ElseIf CHK_FillingDrainingVentProperties.Checked Then
                .ImageIndex = 4
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills the pipe labels through SetPipeLabels. For an exit orifice it then overrides the
    ''' downstream label with "None" and greys it out; otherwise it re-enables both downstream
    ''' labels.
    ''' </summary>
    Private Sub SetConnectedPipeLabels()

        If EXE_Mode Then On Error Resume Next

        SetPipeLabels(Me, True)
        If CHK_ExitOrifice.CheckState = System.Windows.Forms.CheckState.Checked Then
            LBL_ConnectedPipe_Downstream.Text = "None"
            LBL_ConnectedPipe_Downstream.Enabled = False
            LBL_DownstreamPipe.Enabled = False
        Else
            LBL_ConnectedPipe_Downstream.Enabled = True
            LBL_DownstreamPipe.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Blanks the junction number, disables jumping and sets both connected pipe labels to "None".
    ''' Transfer_Orifice_Data and the double-click handlers test for that "None" text.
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

    ''' <summary>
    ''' Sends F2 through OrificeForm_KeyDown twice, so whatever F2 toggles ends in its starting
    ''' state after being applied again. It is skipped while LoadFlag is set.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        If Not LoadFlag Then
            OrificeForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
            OrificeForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        End If
    End Sub


    ''' <summary>
    ''' Copies every orifice input from the controls into FormJctObj.JOrifice, not into the model
    ''' junction. UnloadJctData calls it with ChangeTag True before FormJctObj is copied into
    ''' JctObj. Common junction fields go first through XferCommonJctData, then orifice-specific
    ''' fields, optimization data, raw data and design alerts.
    ''' </summary>
    Private Sub Transfer_Orifice_Data(ByVal ChangeTag As Boolean)

        Dim DataSourceType As datasourceEnum
        ' Slots 2 to 5 hold one grid row's columns 2 to 5, so column numbers index the array
        ' directly; slots 0 and 1 are unused.
        Dim Data(5) As Single
        Dim Col As Integer
        Dim Row As Integer

        ' In EXE_Mode, a CSingle that fails on non-numeric text skips only that assignment and
        ' leaves the field's earlier value in place.
        If EXE_Mode Then On Error Resume Next

        Call XferCommonJctData(Me, ChangeTag)

        With FormJctObj.JOrifice
            'Exit Orifice
            If LBL_ConnectedPipe_Upstream.Text = "None" And CHK_ExitOrifice.CheckState = System.Windows.Forms.CheckState.Checked Then
                'Do nothing
            ElseIf LBL_ConnectedPipe_Upstream.Text = "None" Or (LBL_ConnectedPipe_Downstream.Text = "None" And CHK_ExitOrifice.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
            ElseIf CHK_ExitOrifice.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Reached only when an upstream pipe is shown and the exit box is checked. Cases
                ' with no upstream pipe, or a non-exit orifice with no downstream pipe, hit an
                ' earlier empty branch and leave connections alone.
                FormJctObj.SetConnectedPipes(True, False)
            End If

            'Orifice Type
            If OPT_OrificeType_Sharp.Checked Then
                ' Codes 0, 1 and 2 stand for sharp, round and user type. If none of the buttons is
                ' checked, the old OrificeType stays.
                .OrificeType = 0
            ElseIf OPT_OrificeType_Round.Checked Then
                .OrificeType = 1
            ElseIf OPT_OrificeType_User.Checked Then
                .OrificeType = 2
            End If

            'Losses
            If OPT_Loss_Cd.Checked Then
                ' The loss codes are not consecutive: resistance curve is 3 and inline Cd is 14.
                ' With no option checked, the old LossType is kept.
                .LossType = 0
            ElseIf OPT_Loss_KConstant.Checked Then
                .LossType = 1
            ElseIf OPT_Loss_ResistanceCurve.Checked Then
                .LossType = 3
            ElseIf OPT_Loss_Cd_Inline.Checked Then
                .LossType = 14
            End If

            ' For loss types 2 and 3, the user value is forced to zero and TXT_Loss is ignored;
            ' every other type takes TXT_Loss as a single.
            Select Case .LossType
                Case 2, 3
                    .LossValueUser = 0.0#
                Case Else
                    .LossValueUser = CSingle(TXT_Loss.Text)
            End Select

            'Flow Area
            If OPT_FlowAreaType_Area.Checked Then
                .FlowAreaType = 0
            ElseIf OPT_FlowAreaType_Diameter.Checked Then
                .FlowAreaType = 1
            End If

            ' A blank area is stored as 0 with units "None" and is not parsed, so the units combo
            ' is ignored in that case.
            If Not String.IsNullOrEmpty(TXT_FlowArea.Text) Then
                .FlowArea = CSingle(TXT_FlowArea.Text)
                .FlowAreaUnits = CMB_FlowAreaUnits.Text
            Else
                .FlowArea = 0.0#
                .FlowAreaUnits = "None"
            End If

            'R/D
            If Not String.IsNullOrEmpty(TXT_R_D.Text) Then
                .R_D = CSingle(TXT_R_D.Text)
            Else
                ' -1 marks a missing R/D. UpdateLossValue likewise needs TXT_R_D filled before it
                ' computes K for a round orifice.
                .R_D = -1
            End If

            'Exit Orifice
            If CHK_ExitOrifice.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' An exit orifice uses ExitType -1 and back pressure type 1. A blank back pressure
                ' keeps the earlier BackPressure number but sets its units to "None".
                .ExitType = -1
                .BackPressureType = 1
                If Not String.IsNullOrEmpty(TXT_BackPressure.Text) Then
                    .BackPressure = CSingle(TXT_BackPressure.Text)
                    .BackPressureUnits = CMB_BackPressureUnits.Text
                Else
                    .BackPressureUnits = "None"
                End If
                ' Back temperature is read only when heat transfer is modeled; otherwise the
                ' stored temperature fields are left as they were.
                If IsHeatTransferModeled() Then
                    If Not String.IsNullOrEmpty(TXT_BackTemperature.Text) Then
                        .BackTemperature = CSingle(TXT_BackTemperature.Text)
                        .BackTemperatureUnits = CMB_BackTemperatureUnits.Text
                    Else
                        .BackTemperatureUnits = "None"
                    End If
                End If
            Else
                ' A non-exit orifice resets all back pressure and temperature fields to 0 and
                ' "None", so values typed before the box was unchecked are discarded.
                .ExitType = 0
                .BackPressureType = 1
                .BackPressure = 0
                .BackPressureUnits = "None"
                .BackTemperature = 0
                .BackTemperatureUnits = "None"
            End If

            'Base Area
            .BaseAreaUnits = "None"
            ' A negative selected value is clamped to 0. Types 2 and above take the user base area
            ' and its units, while 0 and 1 store 0 with "None".
            .BaseAreaType = CMB_BaseAreaType.RENVEVIAListSelectedValue
            If .BaseAreaType < 0 Then .BaseAreaType = 0
            If .BaseAreaType >= 2 Then
                .BaseAreaValue = CSingle(TXT_UserBaseArea.Text)
                .BaseAreaUnits = CMB_UserBaseAreaUnits.Text
            Else
                .BaseAreaValue = 0.0#
                .BaseAreaUnits = "None"
            End If

            'Restricted Area
            If Not String.IsNullOrEmpty(TXT_RestrictedArea.Text) Then
                .RestrictedArea = CSingle(TXT_RestrictedArea.Text)
                .RestrictedAreaUnits = CMB_RestrictedAreaUnits.Text
            Else
                .RestrictedArea = 0.0#
                .RestrictedAreaUnits = "None"
            End If

            'Loss Multipliers
            With GRD_LossMultiplier
                ' Existing multipliers are cleared first so that rows deleted from the grid do not
                ' survive. Row 0 of the grid is skipped.
                FormJctObj.JOrifice.ClearAllLossMultipliers(False)
                FormJctObj.JOrifice.LossMultipliers.XUnits = CMB_MultiplierDiameterUnits.Text
                For Row = 1 To .Rows - 1
                    ' A row is kept only when column 1 is numeric; that value becomes the first
                    ' argument to AddLossMultiplier_Arrow, in the units from
                    ' CMB_MultiplierDiameterUnits.
                    If IsNumeric(.TextMatrix(Row, 1)) Then
                        For Col = 2 To 5
                            If IsNumeric(.TextMatrix(Row, Col)) Then
                                Data(Col) = CSingle(.TextMatrix(Row, Col))
                            Else
                                ' A non-numeric cell in columns 2 to 5 gets the value of
                                ' GetSpecialOutputFlags(3, False), passed through ToSTR and
                                ' CSingle, and the row is still added.
                                Data(Col) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)))
                            End If
                        Next Col
                        Call FormJctObj.JOrifice.AddLossMultiplier_Arrow(CSingle(.TextMatrix(Row, 1)), Data(2), Data(3), Data(4), Data(5)) 'Match order of fields
                    End If
                Next Row
            End With

        End With

        'Transfer optimization data
        Call TransferOptimizationData()

        'Raw Data
        If Not TempRawDataObj Is Nothing And TempRawDataOverwrite > 0 Then
            ' A pending raw data choice (TempRawDataOverwrite above 0) is applied, and the
            ' junction's file name becomes the data set's RefKey. Value 3 also pushes the data to
            ' every reference through RawDataManager.
            Call SetRawData(TempRawDataObj, TempRawDataOverwrite)
            If TempRawDataOverwrite = 3 Then
                Call RawDataManager.UpdateDataForAllReferences(FormJctObj, 1, FormJctObj.RawDataFileName, TempRawDataObj.RefKey, 0)
            End If
            FormJctObj.RawDataFileName = TempRawDataObj.RefKey
        Else
            ' Without a pending choice, a non-empty FormJctObj file name that differs from the
            ' model junction's sets TempRawDataOverwrite to 4. UnloadJctData treats 4 like 1 when
            ' it updates scenarios and references.
            If FormJctObj.RawDataFileName <> JctObj(CurrentJctIndex).RawDataFileName And Not EmptyString(FormJctObj.RawDataFileName) Then
                TempRawDataOverwrite = 4 'Associate existing data set with this link
            End If
        End If


        ' A named custom junction keeps its name only if CompareData, built against
        ' OriginalCustomData, passes AreAllFieldsNull; any non-null field resets CustomName to
        ' "None".
        If Not EmptyString(FormJctObj.CustomName) Then
            Dim CustomCalcData As String
            Dim CompareData As String
            CustomCalcData = FormJctObj.JOrifice.BuildJctTypeData(True)
            CompareData = FormJctObj.JOrifice.BuildJctTypeScenarioData(3, 2, CustomCalcData, 0, 2, OriginalCustomData, 0, 0, DataSourceType, "", -1, 0, 0, 0)

            ' In every usage except custom junction editing, non-custom fields are removed before
            ' the check, so only custom fields can clear the name.
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then
                CompareData = FormJctObj.JOrifice.RemoveNonCustomData(CompareData)
            End If
            If Not AreAllFieldsNull(CompareData, 0) Then
                FormJctObj.CustomName = "None"
            End If
        End If

        'Design alerts
        With FormJctObj
            'Put the checked design alerts into the current junction object
            .ClearAllDesignAlerts() 'Clear previous set
            ' Alerts are rebuilt from the checked items after the clear, so unchecked alerts drop
            ' out. Each one is added with its Value, 2 and objtypeJct.
            For Each LI As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(LI.Value, 2, objtypesEnum.objtypeJct)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Returns True only after the data is copied into JctObj(CurrentJctIndex); every early Exit
    ''' Function returns False with the model junction unchanged. The junction number check and
    ''' Transfer_Orifice_Data run before CopyMeFrom. The old RawDataFileName and the image size
    ''' comparison must be read before CopyMeFrom.
    ''' </summary>
    Private Function UnloadJctData() As Boolean

        Dim RawDataFileName As String
        ' One flag per parent junction, passed to UpdateScenarioJct when raw data changes.
        Dim ModifiedScenarioFlags(ScenarioMgr.NumParentJcts) As Boolean
        ' Stays True unless the junction number changed; when it is False, the build string
        ' save-state check is skipped.
        Dim CopyToAllScenarios As Boolean = True

        If EXE_Mode Then On Error Resume Next

        'NOTE:  This form handles the transfer of data between FormJctObj and JctObj
        '       differently than other forms.  JctObj gets a temporary copy of FormJctObj
        '       so that FormJctObj still exists BUT JctObj and FormJctObj are NOT the same
        '       after this sub completes.

        If DataOnCloseOK() = 0 Then Exit Function

        'Check for model output clear
        If FormUsage = specwinUsageEnum.specwinUsageNormal Then

            'Check for change in junction number
            If CInteger(cTXT_JctNumber.Text) <> FormJctObj.Number AndAlso cCurrentJctIndex > 0 Then
                ' A changed number on a junction with index above 0 asks UserCancelCheck.
                ' Cancelling restores SuppressClearOutput and the saved flag and aborts the close;
                ' otherwise the output is marked as requiring erasure.
                CopyToAllScenarios = False
                SuppressClearOutput = False
                If UserCancelCheck(False, False) Then
                    SuppressClearOutput = True
                    ModelSavedStateAfterClose = ModelSavedFlag
                    Exit Function
                Else
                    ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                End If
            End If

        End If

        'Transfer data to temporary FormJctObj
        Call Transfer_Orifice_Data(True)

        If FormUsage = specwinUsageEnum.specwinUsageNormal And CopyToAllScenarios Then


            ' Compares the build strings captured on form entry with the current data to get the
            ' model's save state. -999 signals a build string error and aborts with the previous
            ' saved flag.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                Exit Function 'BuildString error encountered
            End If
        End If

        'Add tag change data to undo redo
        If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text) Then
            ' The number change is recorded, with FormJctObj.Number as the old value and the text
            ' box as the new one, and the undo set is finalized before the copy.
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text))
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        With JctObj(CurrentJctIndex)

            'Save existing raw data reference for rawdata checking later
            RawDataFileName = .RawDataFileName 'We need to save the value here because .CopyMeFrom will overwrite it

            'Remove rawdata references from existing junction object that no longer apply in the future
            If .RawDataFileName <> FormJctObj.RawDataFileName And Not EmptyString(.RawDataFileName) Then
                ' The old data set reference is removed for this junction number in the current
                ' scenario when the form now points to another data set or to none.
                RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
            End If

            ' GraphicsChange is raised only for a selected junction whose image size changed, and
            ' it is checked while JctObj still holds its old size.
            If (FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize) And JctObj(CurrentJctIndex).Selected Then GraphicsChange = True

            Call .CopyMeFrom(FormJctObj, 2)

        End With

        ' DoFinalJctSpecXfer runs only in the normal and normal-no-jump usages.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            Call DoFinalJctSpecXfer(Me, CurrentJctIndex)
        End If

        With JctObj(CurrentJctIndex)
            ' When ElevationSpecified is 2, this junction's elevation and units are kept in
            ' ParameterData as the last values.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With

        'Raw data checking
        If EmptyString(JctObj(CurrentJctIndex).RawDataFileName) And Not EmptyString(RawDataFileName) Then TempRawDataOverwrite = 4 'Editing or clearing rawdata ref only affects the current junction
        ' Values 1 and 4 refresh this junction in the current scenario's data and move raw data
        ' references from the old file name to the new one; a cleared reference forces 4 just
        ' before this check.
        If TempRawDataOverwrite = 1 Or TempRawDataOverwrite = 4 Then
            'Set modified data on other scenarios
            With ScenarioMgr
                Call .Scenario(.CurrentNumber).UpdateScenarioJct(CurrentJctIndex, ModifiedScenarioFlags, False)
            End With
            'Update Data Set References
            Call RawDataManager.ChangeRawDataRefsOnDataSetChange(JctObj(CurrentJctIndex).Number, 1, RawDataFileName, JctObj(CurrentJctIndex).RawDataFileName)
        End If

        UnloadJctData = True
    End Function

    ''' <summary>
    ''' Shows image 3 on the Design Alerts tab whenever at least one alert is checked, and no image
    ''' otherwise.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()

        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim
            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With

    End Sub

    ''' <summary>
    ''' Checks the flow area when focus leaves the box. It must parse and be positive, and once
    ''' converted to square feet it can be no larger than any connected pipe area above zero. Valid
    ''' input updates the ratio labels, dimensions and loss; any failed check jumps to InputError.
    ''' </summary>
    Private Sub TXT_FlowArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim flowarea As Single
        Dim tempvar As Single
        Dim ErrMsg As String

        If EXE_Mode Then On Error Resume Next

        ' A blank area on a standard orifice sets the loss to "0"; on a user orifice a blank area
        ' leaves the loss alone.
        If String.IsNullOrEmpty(TXT_FlowArea.Text) And OPT_OrificeType_User.Checked = False Then
            TXT_Loss.Text = "0" 'should be able to delete again
        ElseIf Not String.IsNullOrEmpty(TXT_FlowArea.Text) Then
            tempvar = CSingle(TXT_FlowArea.Text)
            ' Err is only meaningful here in EXE_Mode; otherwise a failed CSingle throws out of
            ' the handler.
            If Err.Number <> 0 Then
                ErrMsg = "Only real numbers are allowed for orifice flow areas. Please enter a new flow area."
                GoTo InputError
            End If

            ' Rewrites the text through ToSTR before the sign and size checks read it back.
            TXT_FlowArea.Text = ToSTR(CSingle(TXT_FlowArea.Text))

            If CSingle(TXT_FlowArea.Text) <= 0.0# Then
                ErrMsg = "Negative or zero orifice flow areas are not physically meaningful. Please enter a flow area that has a positive value."
                GoTo InputError
            End If

            If OPT_FlowAreaType_Area.Checked Then
                ' Area input is multiplied by the square-feet factor of the chosen units.
                flowarea = Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * CSingle(TXT_FlowArea.Text)
            ElseIf OPT_FlowAreaType_Diameter.Checked Then
                ' Diameter input becomes πd²/4 with d converted to feet. Example: a diameter of 2
                ' in units with a foot factor of 1/12 gives (1/144)·4·π/4 ≈ 0.0218 ft².
                flowarea = Convert_To_Feet(CMB_FlowAreaUnits.Text) ^ 2 * CSingle(TXT_FlowArea.Text) ^ 2 * 3.1415927 / 4
            End If

            ' A pipe area of 0 or less skips that side's check and ratio. Example: a 0.02 ft²
            ' orifice with a 0.05 ft² upstream pipe shows 0.40000.
            If UpstreamPipeArea > 0 Then
                If flowarea > UpstreamPipeArea Then
                    ErrMsg = "Orifice area cannot be larger than the upstream pipe area."
                    LBL_AreaRatioUpstream.Text = "0.00000"
                    GoTo InputError
                Else
                    LBL_AreaRatioUpstream.Text = Format(flowarea / UpstreamPipeArea, "0.00000")
                End If
            End If
            If DownstreamPipeArea > 0 Then
                If flowarea > DownstreamPipeArea Then
                    ErrMsg = "Orifice area cannot be larger than the downstream pipe area."
                    LBL_AreaRatioDownstream.Text = "0.00000"
                    GoTo InputError
                Else
                    LBL_AreaRatioDownstream.Text = Format(flowarea / DownstreamPipeArea, "0.00000")
                End If
            End If

            FindAreaDimensions()
            UpdateLossValue()
        End If
        Exit Sub


InputError:
        ' Shared by every failed check. After the message, a standard orifice's loss is blanked
        ' and the area box is refocused with its text selected.
        ShowMessage(ErrMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
        If Not OPT_OrificeType_User.Checked Then
            TXT_Loss.Text = ""
        End If
        With TXT_FlowArea
            ' Only a negative number is kept, with its sign flipped; zero and oversized areas are
            ' cleared.
            If CSingle(.Text) < 0.0# Then
                .Text = ToSTR(-CSingle(.Text))
            Else
                .Text = ""
            End If
            Call FindAreaDimensions()
            If .Enabled And .Visible Then .Focus()
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With
        ' CloseFormFlag is cleared on every rejected area and never on valid input.
        CloseFormFlag = False

    End Sub

    ''' <summary>
    ''' Delete and Insert are refused with a message unless the orifice type is user-specified,
    ''' because standard losses come from UpdateLossValue. SuppressKeyPress stops the key; zeroing
    ''' KeyCode only changes the local copy.
    ''' </summary>
    Private Sub TXT_Loss_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TXT_Loss.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Outside loading, every key press first runs ChkCustomVal on the custom list.
        If Not LoadFlag Then Call ChkCustomVal(CMB_CustomList)

        If Not OPT_OrificeType_User.Checked And (KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Insert) Then
            Dim ErrMsg As String = "Standard losses cannot be modified. To enter a custom loss coefficient select the User Specified type orifice."
            ShowMessage(ErrMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
            KeyCode = 0
            eventArgs.SuppressKeyPress = True
        End If

    End Sub

    ''' <summary>
    ''' Marks the key as handled only when its character code is 0; the round trip through Convert
    ''' leaves KeyChar unchanged.
    ''' </summary>
    Private Sub TXT_Loss_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TXT_Loss.KeyPress
        Dim KeyAscii As Integer = Convert.ToInt32(eventArgs.KeyChar)
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' For sharp or round orifices, fills TXT_Loss with Calculate_K. It needs an upstream pipe area
    ''' above zero and, for round orifices, an R/D entry; otherwise, or if K is negative, the box is
    ''' blanked. User and other types are left untouched.
    ''' </summary>
    Private Sub UpdateLossValue()

        If OPT_OrificeType_Sharp.Checked Or OPT_OrificeType_Round.Checked Then
            Dim tempvar As Single = -1.0#
            If UpstreamPipeArea > 0 And OPT_OrificeType_Sharp.Checked Then
                tempvar = Calculate_K()
            ElseIf UpstreamPipeArea > 0 And OPT_OrificeType_Round.Checked And Not String.IsNullOrEmpty(TXT_R_D.Text) Then
                tempvar = Calculate_K()
            End If

            If tempvar >= 0 Then
                TXT_Loss.Text = FormatStandard(tempvar, True)
            Else
                TXT_Loss.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Leaving the user base area box recomputes the standard loss value.
    ''' </summary>
    Private Sub TXT_UserBaseArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_UserBaseArea.Leave

        Call UpdateLossValue()

    End Sub

    ''' <summary>
    ''' A connected pipe label holds the pipe number, which PipeIndexFromTag turns into an index
    ''' before the Jump button's handler runs; "None" does nothing.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text))
        Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Same as the downstream label, for the upstream pipe.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text))
        Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub



    ''' <summary>
    ''' Select-all, invert and clear pass ListSelect codes -1, 1 and 0. Each then refreshes the
    ''' Sizing tab indicator with arguments picked by the cost option and the selected constraint
    ''' count.
    ''' </summary>
    Private Sub BTN_SelectConstraint_All_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectConstraint_All.Click
        Call ListSelect(-1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' Same as select-all, with ListSelect code 1.
    ''' </summary>
    Private Sub BTN_SelectConstraint_Invert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectConstraint_Invert.Click
        Call ListSelect(1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' Same as select-all, with ListSelect code 0.
    ''' </summary>
    Private Sub BTN_SelectConstraint_None_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectConstraint_None.Click
        Call ListSelect(0, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' IsLoadingUnits is True only while unit set 0 (head) reloads into the combo; inputs are then
    ''' revalidated.
    ''' </summary>
    Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked Then
            IsLoadingUnits = True
            Call LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            Call ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' Same as the head option, but loads unit set 1 for pressure.
    ''' </summary>
    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked Then
            IsLoadingUnits = True
            Call LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            Call ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' Acts only for the button being checked, not the one being cleared. Outside loading, it
    ''' checks the custom list and sets a polynomial curve fit, then arranges the loss controls for
    ''' mode 0.
    ''' </summary>
    Private Sub OPT_Loss_Cd_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Loss_Cd.CheckedChanged
        If EXE_Mode Then On Error Resume Next

        If Not OPT_Loss_Cd.Checked Then Exit Sub

        If Not LoadFlag Then
            Call ChkCustomVal(CMB_CustomList)
        End If

        If Not LoadFlag Then
            FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
        End If

        Call LossControlArrangement(Me, 0)

        LBL_Loss.Text = "Cd:"

        ' With automated sizing used, page 0 is selected and pages 1 and 2 are hidden; otherwise
        ' the whole curve tab control is hidden.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
            TAB_Curve.TabPages(1).Visible = False
            TAB_Curve.TabPages(2).Visible = False
        Else
            TAB_Curve.Visible = False
        End If

        ' Relabels the loss multiplier grid headers for Cd.
        Call SpecWindowLoadMultiplierHeaders(Me, True, "Cd", True, False, False, 0)

        With TXT_Loss
            If .Enabled And .Visible Then .Focus()
        End With

        ' When HighlightOn is -1, the double F2 is sent again after the controls were rearranged.
        If HighlightOn = -1 Then Call ToggleHighlightTwice()

    End Sub

End Class
