' Moves bend junction settings from this window's controls into the form's working junction
' (FormJctObj) and, on close, copies that working junction into the model's JctObj array; it also
' validates fields and shows a live loss coefficient while the user edits. UnloadJctData drives
' the close: it runs DataOnCloseOK, handles a changed junction number, calls Transfer_Elbow_Data,
' works out the saved state, then copies FormJctObj into JctObj(CurrentJctIndex). The angle, R/d
' and base area handlers, and the base area type selection, all end in UpdateLossValue, which
' fills TXT_Loss from the upstream pipe through Calculate_K. The grid handlers check loss
' multiplier cells one at a time, and Transfer_Elbow_Data later reads the grid row by row. Option
' Compare Text makes string comparisons such as those against "None" ignore case.
Option Compare Text

Imports System.Text
Imports DevExpress.XtraEditors

Partial Friend Class Bend_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinOptimization

    '=========================================================================================
    ' Name: Transfer_Elbow_Data
    ' Description: This sub gets the data from the Elbow form and transfers it to the
    ' JctData data objects
    '=========================================================================================
    Private Sub Transfer_Elbow_Data(ChangeTag As Boolean)

        ' Built from the elbow data only when a custom name is attached, and used as input to the
        ' scenario data build below.
        Dim JctData As String
        Dim JSInstance As datasourceEnum
        Dim OptData As String
        Dim i As Integer
        Dim AllCheck As Integer
        ' Only indexes 2 to 5 are used, matching grid columns 2 to 5, so the array must have at
        ' least six slots.
        Dim ArrayValues(5) As Single  'column2 of loss multiplier array.   Must be sized correctly to match sequential search

        ' In EXE_Mode a statement that raises an error, such as a failed text conversion, is
        ' skipped and execution goes on, so that property keeps its earlier value.
        If EXE_Mode Then On Error Resume Next

        'Generic junction data stuff first
        XferCommonJctData(Me, ChangeTag)

        ' Everything down to the multiplier grid is written into the elbow part of the form's
        ' working copy, not into the model's junction.
        With FormJctObj.JElbow

            'Bend Type
            If OPT_Type_Smooth.Checked Then
                ' The option buttons are tested in this order; if none is checked, ElbowType keeps
                ' whatever value it already had.
                .ElbowType = elbowTypeEnum.elbowTypeSmooth
            ElseIf OPT_Type_Standard.Checked Then
                .ElbowType = elbowTypeEnum.elbowTypeStandard
            ElseIf OPT_Type_Mitre.Checked Then
                .ElbowType = elbowTypeEnum.elbowTypeMitre
            ElseIf OPT_Type_User.Checked Then
                .ElbowType = elbowTypeEnum.elbowTypeUserSpecified
            ElseIf OPT_Type_3K.Checked Then
                .ElbowType = elbowTypeEnum.elbowType3K
            ElseIf OPT_Type_EquivLength.Checked Then
                .ElbowType = elbowTypeEnum.elbowTypeEquivLength
            End If

            'Angle of Bend
            If OPT_Angle_90.Checked Then
                ' The 90 option forces exactly 90 degrees and ignores any text left in TXT_Angle.
                .Angle = 90.0
            Else
                .Angle = CSingle(TXT_Angle.Text, False, False)
            End If

            ' A blank R/d gets a marker value: 0 for smooth bends and -1 for every other type.
            If Not String.IsNullOrEmpty(TXT_R_D.Text) Then
                .R_D = CSingle(TXT_R_D.Text, False, False)
            Else
                If .ElbowType = elbowTypeEnum.elbowTypeSmooth Then
                    .R_D = 0
                Else
                    .R_D = -1
                End If
            End If

            ' Units are reset here so that only the equivalent length branch below can store real
            ' units.
            .EquivLengthUnits = "None"
            If .ElbowType = elbowTypeEnum.elbowType3K Then
                ' For 3-K bends each user loss value is kept only when the loss type is
                ' darby3KUser_Ktot and its box has text; otherwise -1 marks it as not given. For
                ' example, a non-user 3-K type with "0.3" in TXT_Loss still stores -1.
                .Darby3KLossType = CMB_3K.RENVEVIAListSelectedValue()

                If .Darby3KLossType = darby3KLossTypeEnum.darby3KUser_Ktot And Not String.IsNullOrEmpty(TXT_Loss.Text) Then
                    .LossValueUser = CSingle(TXT_Loss.Text, False, False)
                Else
                    .LossValueUser = -1
                End If
                If .Darby3KLossType = darby3KLossTypeEnum.darby3KUser_Ktot And Not String.IsNullOrEmpty(TXT_Loss2.Text) Then
                    .LossValueUser2 = CSingle(TXT_Loss2.Text, False, False)
                Else
                    .LossValueUser2 = -1
                End If
                If .Darby3KLossType = darby3KLossTypeEnum.darby3KUser_Ktot And Not String.IsNullOrEmpty(TXT_Loss3.Text) Then
                    .LossValueUser3 = CSingle(TXT_Loss3.Text, False, False)

                Else
                    .LossValueUser3 = -1
                End If

            Else

                ' Equivalent length reads both loss boxes whatever the loss type is, and takes
                ' units from the combo text only when an item is selected.
                If .ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                    .EquivLengthLossType = CMB_EquivalentLength.RENVEVIAListSelectedValue()
                    If CMB_EquivLengthUnits.SelectedIndex <> -1 Then
                        .EquivLengthUnits = CMB_EquivLengthUnits.Text
                    Else
                        .EquivLengthUnits = "None"
                    End If

                    If Not String.IsNullOrEmpty(TXT_Loss.Text) Then
                        .LossValueUser = CSingle(TXT_Loss.Text, False, False)
                    Else
                        .LossValueUser = -1
                    End If

                    If Not String.IsNullOrEmpty(TXT_Loss2.Text) Then
                        .LossValueUser2 = CSingle(TXT_Loss2.Text, False, False)
                    Else
                        .LossValueUser2 = -1
                    End If

                Else

                    ' A smooth bend with 0.5 <= R/d < 1, such as 0.75, stores -2 instead of the
                    ' box value. This test comes before reading TXT_Loss because UpdateLossValue
                    ' fills that box with "func(Re)" for smooth R/d below 1. R/d of 1.0 goes on to
                    ' the box.
                    If .ElbowType = elbowTypeEnum.elbowTypeSmooth And .R_D < 1 And .R_D >= 0.5 Then
                        .LossValueUser = -2 'smooth bend interpolation between 0.5 and 1
                    ElseIf Not String.IsNullOrEmpty(TXT_Loss.Text) Then
                        .LossValueUser = CSingle(TXT_Loss.Text, False, False)
                    Else
                        .LossValueUser = -1
                    End If

                End If


            End If

            'Base area
            .BaseAreaUnits = "None" 'clear units unless needed with value

            ' When no item is selected the combo yields a negative value, which is turned into
            ' type 0.
            .BaseAreaType = CMB_BaseAreaType.RENVEVIAListSelectedValue()
            If .BaseAreaType < 0 Then .BaseAreaType = 0 'if uninitialized

            ' Types 2 and above take their value and units from the user boxes. Types 4 and 5 also
            ' land here and read the box that CMB_BaseAreaType_SelectedIndexChanged cleared and
            ' disabled for them.
            If .BaseAreaType >= 2 Then
                .BaseAreaValue = CSingle(TXT_UserBaseArea.Text, False, False)
                .BaseAreaUnits = CMB_UserBaseAreaUnits.Text
            Else
                .BaseAreaValue = 0
                .BaseAreaUnits = "None" 'clear units unless needed with value
            End If

            'restricted area
            If Not String.IsNullOrEmpty(TXT_RestrictedArea.Text) Then
                ' Units are taken from the combo only together with a value; a blank area stores 0
                ' and "None".
                .RestrictedArea = CSingle(TXT_RestrictedArea.Text, False, False)
                .RestrictedAreaUnits = CMB_RestrictedAreaUnits.Text

            Else
                .RestrictedArea = 0
                .RestrictedAreaUnits = "None"
            End If

            ' The multiplier list is rebuilt from scratch: it is cleared, its units are set, then
            ' a row is added for each grid row whose column 1 diameter is numeric. Row 0 is the
            ' header, so the loop starts at 1.
            With GRD_LossMultiplier
                FormJctObj.JElbow.ClearAllLossMultipliers(False)
                FormJctObj.JElbow.LossMultipliers.XUnits = CMB_MultiplierDiameterUnits.Text

                For i = 1 To .Rows - 1
                    If IsNumeric(.TextMatrix(i, 1)) Then
                        ' A non-numeric cell in columns 2 to 5 is filled from
                        ' GetSpecialOutputFlags(3, False). Every index from 2 to 5 is overwritten
                        ' for each row, so values cannot carry over from one row to the next.
                        For AllCheck = 2 To 5
                            If IsNumeric(.TextMatrix(i, AllCheck)) Then ArrayValues(AllCheck) = CSingle(.TextMatrix(i, AllCheck), False, False) Else ArrayValues(AllCheck) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                        Next AllCheck
                        ' For example, a row "4, 1.2, blank, 0.9, x" adds diameter 4 with 1.2, the
                        ' flag value, 0.9 and the flag value.
                        FormJctObj.JElbow.AddLossMultiplier_Arrow(CSingle(.TextMatrix(i, 1), False, False), ArrayValues(2), ArrayValues(3), ArrayValues(4), ArrayValues(5))
                    End If
                Next
            End With

            TransferOptimizationData()


        End With


        ' With a custom name attached, the elbow data is built against OriginalCustomData. Outside
        ' custom junction editing, non-custom fields are stripped first. If AreAllFieldsNull then
        ' returns False, the link is dropped by setting the name to "None".
        If Not EmptyString(FormJctObj.CustomName) Then

            JctData = FormJctObj.JElbow.BuildJctTypeData(True)

            OptData = FormJctObj.JElbow.BuildJctTypeScenarioData(3, 2, JctData, 0, 2, OriginalCustomData, 0, 0, JSInstance, "", -1, 0, 0, 0)

            If Not (FormUsage = specwinUsageEnum.specwinUsageCustomJctEdit) Then OptData = FormJctObj.JElbow.RemoveNonCustomData(OptData)
            If Not AreAllFieldsNull(OptData, 0) Then FormJctObj.CustomName = "None"
        End If

        'design alerts. Clear them and then add them back in.
        With FormJctObj
            ' Alerts are rebuilt from the checked list items each time; without clearing first,
            ' alerts the user has since unchecked would stay attached.
            .ClearAllDesignAlerts()
            For Each listItem As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(listItem.Value, 2, ComponentData.objtypesEnum.objtypeJct)
            Next
        End With

    End Sub

    '=========================================================================================
    ' Name: UnloadJctData
    ' Description: sub unloads the form data into the jctData object.
    '=========================================================================================
    Private Function UnloadJctData() As Boolean
        'transfer data needed from the form before cancel check and before clean up
        UnloadJctData = True
        If EXE_Mode Then On Error Resume Next
        ' A zero result from DataOnCloseOK ends the close before this method transfers or copies
        ' anything.
        If DataOnCloseOK() = 0 Then Return False  'return if the data fails save check
        If FormUsage = specwinUsageEnum.specwinUsageNormal Then 'do not check if custom input or optimization  (and it causes problems on autoopt table going to 1 from interpolation)
            ' A changed number box only matters when a junction is current. A True result from
            ' UserCancelCheck restores the saved flag and exits with no transfer.
            If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number Then
                If cCurrentJctIndex > 0 Then
                    ' This False result carries forward. If the user goes on, the transfer and
                    ' copy still happen, the save state check below is skipped because the state
                    ' is already forced to modelNotSavedEraseOutputRequired, and the function
                    ' still returns True at the end.
                    UnloadJctData = False
                    SuppressClearOutput = False
                    If UserCancelCheck(False, False) Then
                        SuppressClearOutput = True
                        ModelSavedStateAfterClose = ModelSavedFlag
                        Return False  'exit if user canceled
                    End If
                    ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                End If
            End If
        End If

        ' The transfer runs only after every early exit above has been passed.
        Transfer_Elbow_Data(True)

        'do the save state check and behavior
        If FormUsage = specwinUsageEnum.specwinUsageNormal And UnloadJctData Then
            ' The current junction is checked against the build strings captured when the form
            ' opened. A result of -999 aborts the close before anything is copied into JctObj, and
            ' the earlier saved flag is restored.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                Return False
            End If
        End If
        ' The graphics are flagged as changed only when the image size differs and the junction is
        ' selected.
        If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then GraphicsChange = True

        ' Only the number change is recorded, and it is finalized at once as an undo set of its
        ' own.
        If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False) Then UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False)) : UndoRedoManager.FinalizeUndoSet(False) 'just record the number change

        ' From here on the model's junction holds the edited data, and the remaining steps read
        ' from JctObj.
        JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)

        ' The final spec transfer runs only for the two normal usages; custom editing and other
        ' usages stop after the copy.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            DoFinalJctSpecXfer(Me, CurrentJctIndex)
        End If


        ' The elevation is stored in ParameterData only when elevation mode is normal.
        With JctObj(CurrentJctIndex)
            'data to carry forward
            If ParameterData.ElevationSpecified = ParameterDataEnum.ElevationSpecifiedNormal Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With
        Return True
    End Function
    Private Sub CheckDesignAlertsOnTab()
        'Checks if there are design alerts selected and puts the star next to the heading on the top tab
        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim()

            ' The text is trimmed first. Image 3 marks the tab when at least one alert is checked,
            ' and -1 removes the mark when none is.
            If LST_DesignAlerts.CheckedItems.Count > 0 Then .ImageIndex = 3 Else .ImageIndex = -1
        End With
    End Sub

    '=========================================================================================
    ' Name: CMB_BaseAreaType_SelectedIndexChanged
    ' Description: What to do if the base area type is changed
    '=========================================================================================
    Private Sub CMB_BaseAreaType_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged

        If EXE_Mode Then On Error Resume Next

        With CMB_BaseAreaType
            ' With no selection the value and units are cleared, but the enabled state of the box
            ' and combo is left as it was.
            If .SelectedIndex < 0 Then
                CMB_UserBaseAreaUnits.BindStart()
                TXT_UserBaseArea.Text = ""

            Else

                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue()
                    ' Types 0, 1, 4 and 5 clear and disable the user input. Type 2 loads area
                    ' units and type 3 loads diameter units. Focus moves to the box only when it
                    ' can take focus.
                    Case 0, 1, 4, 5 'disable base area textbox
                        CMB_UserBaseAreaUnits.BindStart()
                        TXT_UserBaseArea.Text = ""
                        CMB_UserBaseAreaUnits.Enabled = False
                        EnableTextBox(TXT_UserBaseArea, False, True, False)
                    Case 2 'enable base area textbox, area units
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Load_Area_Units(CMB_UserBaseAreaUnits)
                        With TXT_UserBaseArea
                            If .Enabled And .Visible Then .Focus()
                        End With
                    Case 3 'enable base area textbox, diameter units
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Load_Diameter_Units(CMB_UserBaseAreaUnits)
                        With TXT_UserBaseArea
                            If .Enabled And .Visible Then .Focus()
                        End With
                End Select
            End If
            .BindEnd()
        End With
        ' This runs after the box and units are set, so both it and UpdateLossValue see the new
        ' base area state.
        SetBaseAreaOnSpecWindow(Me)

        'Update the loss value to the new base area
        UpdateLossValue()

        ToggleHighlightTwice()

    End Sub
    '=========================================================================================
    ' Name: TAB_Specs_SelectedIndexChanged
    ' Description: Changes the form view for the tab currently selected
    '=========================================================================================
    Private Sub TAB_Specs_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        'Put specific form changes in here depending on which tab is currently selected for view

        ChangeGraphic()

        'updates the tool strip list when the last tab is selected, which is the checklist tab
        If TAB_Specs.SelectedIndex = TAB_Specs.TabPages.Count - 1 Then UpdateStatusList()

        ' The tab marks are refreshed on every page change.
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
    End Sub
    'puts a star next to the tab header if optional data is entered
    Private Sub CheckOptionalDataOnTab()
        Dim TabStar As RENVEVIATabPage = TAB_Optional

        TabStar.Text = TAB_Optional.Text.Trim()

        ' Any text other than exactly "1" counts as entered data, so "1.0" or a blank box also
        ' shows star image 4.
        If TXT_DesignFactorJct.Text <> "1" Then
            'code to put a simple star symbol with no related box.
            TabStar.ImageIndex = 4

        Else
            TabStar.ImageIndex = -1
        End If
    End Sub

#Region "Listing events call"
    Private Sub LST_Undefined_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            ' Any selection is cleared at once while the list has items, so the list only displays
            ' its entries.
            If .RENVEVIAList.Count > 0 Then .SelectedIndex = -1
        End With
    End Sub

#End Region

#Region "Input Calculation Events Calls"

    Private Sub TXT_Angle_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles TXT_Angle.Leave
        Dim PipeIndex As Integer
        Dim Text As String
        Dim AngleError As Boolean = True

        If EXE_Mode Then On Error Resume Next


        Err.Clear()

        ' A blank angle skips both the checks and the loss update.
        If Not String.IsNullOrWhiteSpace(TXT_Angle.Text) Then
            ' The checks run in order: negative angles for any type, then above 90 for mitre, then
            ' above 180 for smooth. For example, 120 fails for mitre but passes for standard,
            ' user, 3-K and equivalent length.
            If CSingle(TXT_Angle.Text, False, False) < 0 Then
                Text = "Angles less than 0 degrees are not physically meaningful. Please enter a new angle that is greater than 0."
            ElseIf CSingle(TXT_Angle.Text, False, False) > 90 And OPT_Type_Mitre.Checked Then
                Text = "Angles over 90 degrees are not accepted for mitre bends. Please enter a new angle that is less than 90."
            ElseIf CSingle(TXT_Angle.Text, False, False) > 180 And OPT_Type_Smooth.Checked Then
                Text = "Angles over 180 degrees are not physically meaningful. Please enter a new angle that is less than 180."
            Else

                AngleError = False

            End If
            If AngleError Then
                ShowMessage(Text, 0, 48, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                ' Only a negative angle is rewritten, to its absolute value; for example, -45
                ' becomes 45. Any too-large angle is left as typed and selected for correction.
                If CSingle(TXT_Angle.Text, False, False) < 0 Then TXT_Angle.Text = ToSTR(-CSingle(TXT_Angle.Text, False, False)) 'updates angle
                TAB_Specs.SelectedIndex = 0 'moves the tab to the specs information tab
                TXT_Angle.Focus() 'moves the focus and highlights the beginning area of the
                TXT_Angle.SelectionStart = 0
                TXT_Angle.SelectionLength = TXT_Angle.Text.Length
                CloseFormFlag = False
            Else
                If Not EmptyString(LBL_ConnectedPipe_Upstream.Text) Then PipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))
                ' A valid angle refreshes the displayed loss coefficient.
                UpdateLossValue()
            End If

        End If
    End Sub

    '=========================================================================================
    ' Name: TXT_Loss_KeyPress, TXT_Loss2_KeyDown, TXT_Loss3_KeyDown
    ' Description: checks to see if a key press is allowable in the text
    '=========================================================================================

    Private Sub TXT_Loss_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles TXT_Loss.KeyPress
        Dim KeyAscii As Integer = Convert.ToInt32(eventArgs.KeyChar)

        Dim Text As String
        If Not String.IsNullOrEmpty(Text) Then
            ShowMessage(Text, 0, 48, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Convert.ToChar(KeyAscii)

        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub TXT_Loss2_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_Loss2.KeyDown
        Dim Text As String

        Dim KeyCode As Integer = CInt(e.KeyCode)
        Dim Shift As Integer = CInt(e.KeyData) \ &H10000

        ' ChkCustomVal is skipped while the form is loading.
        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

        If OPT_Type_Smooth.Checked Or OPT_Type_Standard.Checked Or OPT_Type_Mitre.Checked Then
            ' Key codes 46 and 45 are Delete and Insert. Only these keys raise the message; other
            ' keys are not blocked by this handler.
            If KeyCode = 46 Or KeyCode = 45 Then
                Text = "Standard bend losses cannot be modified. To enter a custom loss coefficient select the User Specified type bend."
            End If

        ElseIf OPT_Type_User.Checked Then

        ElseIf OPT_Type_3K.Checked Then
            If KeyCode = 46 Or KeyCode = 45 Then
                Text = "3-K bend losses cannot be modified. To enter custom loss coefficients select the User Defined 3-K type."
            End If

        ElseIf OPT_Type_EquivLength.Checked Then

        End If

        If Not String.IsNullOrEmpty(Text) Then
            ShowMessage(Text, 0, 48, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            KeyCode = 0
            ' Suppressing the key press stops the key from reaching the box after the message is
            ' shown.
            e.SuppressKeyPress = True
        End If

    End Sub

    Private Sub TXT_Loss3_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_Loss3.KeyDown
        Dim Text As String

        Dim KeyCode As Integer = CInt(e.KeyCode)
        Dim Shift As Integer = CInt(e.KeyData) \ &H10000

        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

        If OPT_Type_Smooth.Checked Or OPT_Type_Standard.Checked Or OPT_Type_Mitre.Checked Then
            If KeyCode = 46 Or KeyCode = 45 Then
                Text = "Standard bend losses cannot be modified. To enter a custom loss coefficient select the User Specified type bend."
            End If

        ElseIf OPT_Type_User.Checked Then

        ElseIf OPT_Type_3K.Checked Then
            If KeyCode = 46 Or KeyCode = 45 Then
                Text = "3-K bend losses cannot be modified. To enter custom loss coefficients select the User Defined 3-K type."
            End If

        ElseIf OPT_Type_EquivLength.Checked Then
            ' Unlike TXT_Loss2, this box also blocks Delete and Insert for equivalent length
            ' bends.
            If KeyCode = 46 Or KeyCode = 45 Then
                Text = "Equivalent Length bend losses cannot be modified. To enter custom loss coefficients select the User Defined type."
            End If

        End If

        If Not String.IsNullOrEmpty(Text) Then
            ShowMessage(Text, 0, 48, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            KeyCode = 0
            e.SuppressKeyPress = True
        End If

    End Sub

    Private Sub TXT_R_D_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles TXT_R_D.Leave

        Dim Text As String

        If EXE_Mode Then On Error Resume Next

        Err.Clear()

        ' The loss box is cleared on every leave, including a blank R/d, so an old value is never
        ' shown; only the valid branch refills it.
        TXT_Loss.Text = ""

        If Not String.IsNullOrWhiteSpace(TXT_R_D.Text) Then
            ' Values below 0.5 are rejected. A negative entry is also sign-flipped, for example -2
            ' becomes 2, and is left selected for review.
            If CSingle(TXT_R_D.Text, False, False) < 0.5 Then
                Text = "R/d ratios less than 0.5 are not physically meaningful. Please enter a new r/d ratio that is 0.5 or greater."
                ShowMessage(Text, 0, 48, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                If CSingle(TXT_R_D.Text, False, False) < 0 Then TXT_R_D.Text = ToSTR(-CSingle(TXT_R_D.Text, False, False)) 'updates r_d ratio
                TAB_Specs.SelectedIndex = 0 'moves the tab to the specs information tab
                TXT_R_D.Focus() 'moves the focus and highlights the beginning area of the
                TXT_R_D.SelectionStart = 0
                TXT_R_D.SelectionLength = TXT_R_D.Text.Length
                CloseFormFlag = False
            Else
                UpdateLossValue()
                ' Values above 20 are accepted. The loss is computed first and the extrapolation
                ' warning follows; for example, 25 shows a loss and then warns.
                If CSingle(TXT_R_D.Text, False, False) > 20 Then
                    Text = New StringBuilder("R/d ratios greater than 20 are outside the data range used by ").Append(AFTAppName).Append(". The value returned was extrapolated.").ToString
                    ShowMessage(Text, 0, 48, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                End If
            End If
        End If


    End Sub

    'Event handler to detect when the base area is changed and to update the loss value in the textbox.

    Private Sub TXT_UserBaseArea_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles TXT_UserBaseArea.Leave
        UpdateLossValue()
    End Sub

    Private Sub UpdateLossValue()
        Dim PipeIndex As Integer
        Dim Lossvalue As Single

        ' User-specified bends keep whatever the user typed, so nothing is recalculated.
        If OPT_Type_User.Checked Then Return   ' input boxes are visible

        TXT_Loss.Text = ""

        ' PipeIndex stays 0 when no upstream pipe is listed, which leaves the loss box blank.
        If Not EmptyString(LBL_ConnectedPipe_Upstream.Text) Then PipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))

        Lossvalue = -1
        If PipeIndex > 0 Then
            ' For smooth bends a blank R/d leaves the box blank, and R/d below 1 (for example
            ' 0.75) shows "func(Re)" instead of a number.
            If OPT_Type_Smooth.Checked And String.IsNullOrWhiteSpace(TXT_R_D.Text) Then
                TXT_Loss.Text = ""
            ElseIf OPT_Type_Smooth.Checked And CSingle(TXT_R_D.Text, False, False) < 1 Then
                TXT_Loss.Text = "func(Re)"
            Else
                ' Calculate_K runs only when the upstream pipe's ID units exist. A negative
                ' result, or no units, leaves the box blank; a result of 0.25 is shown formatted.
                If UnitsExist(PipeObj(PipeIndex).IDUnits) Then
                    Lossvalue = Calculate_K(PipeIndex)
                End If
                If Lossvalue >= 0 Then
                    TXT_Loss.Text = FormatStandard(Lossvalue, True)
                Else
                    TXT_Loss.Text = ""
                End If
            End If
        End If

    End Sub

#End Region

#Region "LossMultiplier"

    Private Sub BTN_EditLossGrid_Click(Sender As Object, eventArgs As System.EventArgs) Handles BTN_EditLossGrid.Click
        mAddTime.Visible = False
        ' The edit menu opens directly below the button, offset by the button's height.
        mEditGrid.Show(CType(Sender, Control), 0, CType(Sender, System.Windows.Forms.Button).Height) ' this sets the position of the ctxtmenu for editing the grid
    End Sub

    Private Sub mEditGrid_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
    End Sub

    Private Sub GRD_LossMultiplier_AfterEdit(eventSender As System.Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.AfterEdit
        ' The stored focus row and column are reset to 0 once a cell edit finishes.
        RowOnFocus = 0 : ColOnFocus = 0
    End Sub

    Private Sub GRD_LossMultiplier_BeforeEdit(eventSender As System.Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.BeforeEdit
    End Sub

    Private Sub GRD_LossMultiplier_KeyDownEdit(eventSender As System.Object, eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_LossMultiplier.KeyDownEdit
        'intercepts pasting a 2 row copied value  - because flex grid only copies one point if 2 rows used
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.V Then
            BTN_EditLossGrid.Focus()
            SpecWindowPasteMultipliers(GRD_LossMultiplier, False)

        End If

    End Sub

    Private Sub GRD_LossMultiplier_ValidateEdit(eventSender As System.Object, eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_LossMultiplier.ValidateEdit
        Dim HoldingValue As Single
        Dim ErrMSG As String
        Dim DisplayFailure As Boolean

        With GRD_LossMultiplier

            ' An empty cell is accepted without any checks.
            If Not String.IsNullOrEmpty(.EditText) Then

                'all entries need to be numbers
                If Not Single.TryParse(.EditText, HoldingValue) Then
                    ErrMSG = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(ErrMSG, 0, 48, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    eventArgs.Cancel = True
                    Exit Sub
                Else

                    DisplayFailure = False
                    ' The text is copied into TXT_Check so that CheckParameterMagnitude can check
                    ' it as a text box value.
                    TXT_Check.Text = .EditText

                    ' Column 1 is checked as a diameter, and columns 2 and 4 as multipliers.
                    ' Columns 3 and 5 use their header text as the parameter name.
                    Select Case eventArgs.Col

                        Case 1
                            CheckParameterMagnitude(TXT_Check, "Diameter", 0, 0, 0, 2, DisplayFailure, False, True, "")

                        Case 2, 4
                            CheckParameterMagnitude(TXT_Check, "Multiplier", 0, 0, 0, 2, DisplayFailure, False, True, "")

                        Case 3
                            CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 3), 0, 0, 0, 2, DisplayFailure, False, True, "")

                        Case 5
                            CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 5), 0, 1, 0, 2, DisplayFailure, False, True, "")

                    End Select
                    ' A failure reported by CheckParameterMagnitude cancels the edit, so the cell
                    ' keeps its old value.
                    If DisplayFailure Then
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
            eventArgs.Cancel = False
        End With
    End Sub

#End Region

    Private Sub BTN_GetNominalID_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_GetNominalID.Click
        GetNominalID(Me)
    End Sub

End Class
