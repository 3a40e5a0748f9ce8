Option Compare Text

Partial Friend Class Bend_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinOptimization

    'NOTES FOR FORMS THAT UTILIZE CONFIRM CANCEL FORM FUNCTIONALITY FOR RESTORING TO PREVIOUS CONDITION UPON USER CANCEL
    'SEARCH FOR **CONFIRM CANCEL FORM** FOR EACH AREA IN THE MODULES THAT WILL NEED TO BE UPDATED.
    'IF ANYTHING IS CHANGED FOR THIS FORM, COPY IT BACK TO THE FORM JUST AFTER THE LAST CUSTOMER POP-UP MESSAGE IN WORKSPACE.VB
    'NAME THE BUILD STRING THE SAME NAME AS THE FORM FILE WITH THE PREFIX "FULLBUILDSTRING" THEN THERE WILL BE NO CONFLICTS IN OTHER CODE.

#Region " Form Control Declarations"
#End Region

    Private Sub LBL_UpstreamPipe_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        ''************************************************************************************
        ''*  LBL_UpstreamPipe_MouseDown - Executes when mouse down event PIpe ID or Pipe index
        ''************************************************************************************
        'RightClick on a selected pipe index or pipe ID in the junction table opens a menu
        Dim HitIndex As Integer

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            'Pops up a menu on the location of the selected pipe. Allows the user to have
            'a quick view of data without cluttering the screen with bubbles.

            Try
                ' CInt throws when the label is empty or not a number. The catch then swallows it,
                ' so a right-click shows nothing.
                HitIndex = CInt(LBL_ConnectedPipe_Upstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, HitIndex, LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)

            Catch ex As Exception
                'CgWin Error - 2095 - This exception occurs when connecting to the pipe
                '                     label control and an invalid or missing pipe index is found.
                '                     This happens when the dropper is first created.

            End Try
        End If

    End Sub
    Private Sub LBL_UpstreamPipe_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Hiding on mouse-up keeps the pipe tooltip visible only while the right button is
            ' held.
            globalToolTip.Hide()
        End If

    End Sub
    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
        'RightClick on a selected pipe index or pipe ID in the junction table opens a menu
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            'Pops up a menu on the location of the selected pipe. Allows the user to have
            'a quick view of data without cluttering the screen with bubbles.
            Try
                Dim HitIndex As Integer = CInt(LBL_ConnectedPipe_Downstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)

            Catch ex As Exception
                'CgWin Error - 2095 - This exception occurs when connecting to the pipe
                '                     label control and an invalid or missing pipe index is found.
                '                     This happens when the dropper is first created.

            End Try
        End If

    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub
    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown

        ''************************************************************************************
        ''*  LBL_ConnectedPipe_mouseDown - Executes when mouse down event PIpe ID or Pipe index
        ''************************************************************************************
        'RightClick on a selected pipe index or pipe ID in the junction table opens a menu
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then

            'Pops up a menu on the location of the selected pipe. Allows the user to have
            'a quick view of data without cluttering the screen with bubbles.

            Try
                Dim HitIndex As Integer = CInt(LBL_ConnectedPipe_Upstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)

            Catch ex As Exception
                'CgWin Error - 2095 - This exception occurs when connecting to the pipe
                '                     label control and an invalid or missing pipe index is found.
                '                     This happens when the dropper is first created.

            End Try
        End If

    End Sub
    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub
    Private Sub ElbowForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Enter closes the form through OK only when the user preference asks for it.
        If GeneralPref.EnterToCloseForm Then
            AcceptButton = BTN_OK
        Else
            AcceptButton = Nothing
        End If

        SetFonts(Me)

        SuppressClearOutput = True

        'Build Strings
        FullBuildStringUponFormEntry = CStr(FormJctObj.BuildData(False, False))

        ' The second build string holds only the output-dependent data. Keeping both entry
        ' snapshots lets a later step tell an input change from one that affects output.
        OutputDependentBuildStringUponEntry = CStr(FormJctObj.BuildData(False, True))
    End Sub
    Private Sub GRD_LossMultiplier_BeforeMouseDown(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_LossMultiplier.BeforeMouseDown
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            mEditGrid.Show(CType(eventSender, Control), eventArgs.X, eventArgs.Y)
            ' Cancel stops the grid from handling the right-click itself, so only the edit menu
            ' appears.
            eventArgs.Cancel = True
        Else

        End If

    End Sub
    Private Sub GRD_LossMultiplier_SetupEditor(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.SetupEditor
        ' Add the context menu to the cell editor
        GRD_LossMultiplier.Editor.ContextMenuStrip = mEditGrid
    End Sub
    Private Sub CMB_3KSelections_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CMB_3K.SelectedIndexChanged
        Dim LossA_Angle, LossB_Angle, LossC_90 As Single
        ' The boxes are cleared first, so values from a previously chosen loss type never remain
        ' when the 3-K option is not checked.
        TXT_Loss.Text = ""
        TXT_Loss2.Text = ""
        TXT_Loss3.Text = ""

        If OPT_Type_3K.Checked Then
            Dim TypeIndex As Integer = CMB_3K.RENVEVIAListSelectedValue
            ' List value 16 leaves all three K boxes blank and makes the first one editable. Every
            ' other value fills the three K values from the lookup as read-only.
            If TypeIndex <> 16 Then
                Darby3KLossTypeValues_Elbows(TypeIndex, LossA_Angle, LossB_Angle, LossC_90)
                TXT_Loss.Text = CStr(LossA_Angle)
                TXT_Loss2.Text = CStr(LossB_Angle)
                TXT_Loss3.Text = CStr(LossC_90)
                TXT_Loss.ReadOnly = True
            Else
                TXT_Loss.Text = ""
                TXT_Loss2.Text = ""
                TXT_Loss3.Text = ""
                TXT_Loss.ReadOnly = False
            End If
        End If

        'Pipe layer color toggle
        ToggleHighlightTwice()

    End Sub
    Private Sub CMB_EquivalentLength_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CMB_EquivalentLength.SelectedIndexChanged
        Dim I_Type As Integer
        Dim LossA_K, LossB_K As Single

        TXT_Loss.Text = ""
        TXT_Loss2.Text = ""
        TXT_Loss3.Text = ""

        If OPT_Type_EquivLength.Checked = True Then

            I_Type = CMB_EquivalentLength.RENVEVIAListSelectedValue

            ' List value 3 is the user-entered equivalent length. Every other value is looked up
            ' from the table and adjusted for the upstream pipe.
            If I_Type <> 3 Then
                LBL_Loss.Text = "Equivalent Length (Table):"

                Dim TempPipeIndex As Integer

                ' No connected upstream pipe (index 0 or less) leaves both length boxes blank,
                ' because the table values need that pipe's diameter.
                TempPipeIndex = FormJctObj.GetUpstreamPipeIndex(False)

                If TempPipeIndex > 0 Then
                    'Note:   The 90 degree elbow tables use the upstream pipe inner diameter and roughness coefficient for that size pipe.
                    'In the following procedure, the actual pipe inner diameter
                    'and roughness are used to calculate the equivalent lengths.  For a roughness coefficient of 120, the table equivalent length values
                    'are correct.  For a roughness coefficient that is not 120, the calculated equivalent lengths are different than the table values.
                    'WARNING:  IF THIS CHANGES, IT MUST BE CHANGED IN THE FOLLOWING CODE AS WELL:  InitOutputData in Junction_Separator_Mod.vb
                    'This is important because the output initialization data has to be consistent with that for the Input SpecWin.

                    If PipeObj(TempPipeIndex).RoughnessType = RoughnessTypeEnum.Roughness_Table Then
                        'Use the actual roughness for the upstream pipe in adjust the equivalent lengths for roughness
                        EquivLengthLossTypeValues_Elbows(I_Type, CSng(PipeObj(TempPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * 12.0#), LossA_K, LossB_K, PipeObj(TempPipeIndex).Roughness)
                    Else
                        'Use a default roughness of 120 if the equivalent lengths are to be calculated
                        EquivLengthLossTypeValues_Elbows(I_Type, CSng(PipeObj(TempPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * 12.0#), LossA_K, LossB_K, 120)
                    End If

                    ' The table results are in feet and are scaled to the unit chosen in the units
                    ' box before display.
                    LossA_K = LossA_K * Convert_From_Feet(CMB_EquivLengthUnits.Text)
                    LossB_K = LossB_K * Convert_From_Feet(CMB_EquivLengthUnits.Text)
                    ' A negative result means no table value applies, so both boxes show the
                    ' not-applicable text.
                    If LossA_K < 0 Then
                        TXT_Loss.Text = GetSpecialOutputTextNA()
                        TXT_Loss2.Text = GetSpecialOutputTextNA()
                    Else
                        TXT_Loss.Text = ToSTR(LossA_K)
                        TXT_Loss2.Text = ToSTR(LossB_K)
                    End If
                Else    'TempPipeIndex>0
                    TXT_Loss.Text = ""
                    TXT_Loss2.Text = ""
                End If

                LBL_EquivLength_Note.Text = "Table Equivalent Length values are based on Schedule 40 Steel pipe " & _
                "diameters, and a Hazen-Williams factor of C=120. The values are adjusted for actual upstream pipe diameter " & _
                "and Hazen-Williams factor. If Hazen-Williams factors are not used, C=120 will be assumed."

                ' Table values are computed, so the box is read-only. The user branch below makes
                ' it editable again.
                TXT_Loss.ReadOnly = True

            Else

                TXT_Loss.Text = ""
                TXT_Loss2.Text = ""
                LBL_Loss.Text = "Equivalent Length (User):"
                LBL_EquivLength_Note.Text = "User Equivalent Length values are assumed to be based on the upstream pipe diameter and Hazen-Williams factor."
                TXT_Loss.ReadOnly = False
            End If

        End If

        'Pipe layer color toggle
        ToggleHighlightTwice()

    End Sub
    Private Sub BTN_3KInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_3KInfo.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Bend_3_K).OpenHelpFile()
    End Sub
    Private Sub BTN_BTN_EquivalentLengthInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EquivalentLengthInfo.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Bend_EquivLen).OpenHelpFile()
    End Sub
    Private Sub TXT_Loss_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Loss.TextChanged
        ''Equivalent Length Option - We Need to load TXT_Loss2
        If OPT_Type_EquivLength.Checked = True And CMB_EquivalentLength.SelectedIndex = 3 Then
            TXT_Loss2.Text = TXT_Loss.Text
        End If
    End Sub
    Private Sub _FRM_TabFolder_0_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles _FRM_TabFolder_0.Paint
    End Sub
    Private Sub LST_DesignAlerts_ItemCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        If eventArgs.Index < 0 Then Exit Sub
        Dim setID As Integer = CType(LST_DesignAlerts.Items(eventArgs.Index), AFTListItem).Value
        Dim daIndex As Integer
        ' ItemCheck fires before the list's check state changes, so the new state comes from
        ' NewValue. Any value other than Unchecked (0) counts as in use.
        Dim useIt As Boolean = (eventArgs.NewValue <> 0)
        ' Only an alert found by its set ID (index above zero) updates the junction. Otherwise the
        ' check mark changes on screen but the junction's alert usage is left as it was.
        daIndex = DesignAlertMgr.GetDAIndexFromSetID(setID)
        If daIndex > 0 Then JctObj(CurrentJctIndex).UpdateDesignAlertUsage(daIndex, useIt)
        CheckDesignAlertsOnTab()
    End Sub
    Private Sub LST_DesignAlerts_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        CheckDesignAlertsOnTab()
    End Sub
    Private Sub BTN_DAAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DAAll.Click
        ' ListSelect -1 checks all alerts, 0 clears all and 1 inverts the checks. The alert tab is
        ' refreshed after each.
        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub
    Private Sub BTN_DANone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DANone.Click
        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub
    Private Sub BTN_DAInvert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DAInvert.Click
        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub
    Private Sub BTN_DAManager_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DAManager.Click
        Dim daIndex As Integer
        Dim listIndex As Integer

        Dim newForm As New DesignAlertMgr_Form
        newForm.HideObjectList = True
        newForm.ShowDialog(Me)

        ' Refilling the list clears every check mark, so the loop below puts back the marks for
        ' the alerts this junction already uses.
        DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

        'Put proper check marks on list boxes
        If CurrentJctIndex > 0 Then
            For daIndex = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                listIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(daIndex))
                ' Alerts the manager removed are not found (index -1) and are skipped.
                If listIndex >= 0 Then LST_DesignAlerts.SetItemChecked(listIndex, True)
            Next
        End If
        CheckDesignAlertsOnTab()
        newForm.Dispose()
    End Sub
    Private Sub mPaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mPaste.Click
    End Sub
    Private Sub GRD_LossMultiplier_MouseWheel(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_LossMultiplier.MouseWheel
        With GRD_LossMultiplier
            ' Each wheel event scrolls five rows. The sign of Delta sets the direction.
            If eventArgs.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf eventArgs.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    Private Sub LBL_LayersInfoHelp_LinkClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub
    Private Sub CMB_EquivLengthUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_EquivLengthUnits.SelectedIndexChanged
        LBL_EquivLengthModified_Units.Text = CMB_EquivLengthUnits.Text
        ' Table lengths are recalculated so the shown numbers follow the new unit. User-entered
        ' lengths (value 3) keep their text and only the unit label changes.
        If CMB_EquivalentLength.RENVEVIAListSelectedValue <> 3 Then
            CMB_EquivalentLength_SelectedIndexChanged(eventSender, eventArgs)
        End If
    End Sub
#Region "Input Control Validation"
    ''' <summary>
    ''' Every watched input re-runs all the checks, so the tooltip errors stay current for every
    ''' field. Within each list the checks run in order, and a check that returns Nothing reports no
    ''' error.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_Elevation.TextChanged, TXT_ElevationOut.TextChanged, CHK_ElevationSame.CheckedChanged _
    , TXT_JctNumber.TextChanged, TXT_RestrictedArea.TextChanged, TXT_UserBaseArea.TextChanged, CMB_BaseAreaType.SelectedIndexChanged _
    , OPT_Type_User.CheckedChanged, OPT_Type_Smooth.CheckedChanged, TXT_Loss.TextChanged, TXT_R_D.TextChanged, TXT_Angle.TextChanged _
    , TXT_InitialPressure.TextChanged, CMB_InitialPressureUnits.SelectedIndexChanged, CMB_InitialTemperatureUnits.SelectedIndexChanged _
    , TXT_InitialTemperature.TextChanged, TXT_DesignFactorJct.TextChanged
        ' Validation is skipped while unit lists are being loaded, since the fields are not yet
        ' consistent.
        If IsLoadingUnits Then Exit Sub

        ValidateJctNum(Me, TTP_InputInvalid)

        ValidateInput(TXT_RestrictedArea, _
                New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_RestrictedArea), _
                 Function() ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, _
                TTP_InputInvalid)

        ValidateInput(TXT_Loss, _
              New List(Of Func(Of String)) From {Function() If(OPT_Type_User.Checked, ValidateRequiredInput(TXT_Loss), Nothing), _
               Function() ValidateNumericInput(TXT_Loss), _
               Function() If(TXT_Loss.Text <> "func(Re)", ValidateParameterMagnitude(TXT_Loss, "Loss Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum), Nothing)}, _
              TTP_InputInvalid)

        ValidateInput(TXT_InitialPressure, _
                      New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_InitialPressure), _
                       Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial pressure", True)}, _
                      TTP_InputInvalid)

        ValidateInput(TXT_InitialTemperature, _
                      New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_InitialTemperature), _
                       Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)}, _
                      TTP_InputInvalid)

        ValidateInput(TXT_DesignFactorJct, _
                      New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_DesignFactorJct), _
                       Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, _
                      TTP_InputInvalid)

        ' The angle limits are 0 and 90 for the non-smooth types and 0 and 180 for a smooth bend.
        ' The r/D-dependent rule in ValidateAngle is checked last.
        ValidateInput(TXT_Angle, _
                      New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_Angle), _
                       Function() If(Not OPT_Type_Smooth.Checked, ValidateParameterMagnitude(TXT_Angle, "Angle", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 90, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo), _
                                                                  ValidateParameterMagnitude(TXT_Angle, "Angle", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 180, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)), _
                       Function() ValidateAngle()}, _
                      TTP_InputInvalid)

        ValidateInput(TXT_UserBaseArea, _
                      New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_UserBaseArea), _
                       Function() If(Not TXT_UserBaseArea.Enabled, ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum), Nothing)}, _
                      TTP_InputInvalid)

        ValidateInput(TXT_Elevation, _
              New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_Elevation), _
               Function() ValidateNumericInput(TXT_Elevation)}, _
              TTP_InputInvalid)

        ' An outlet elevation is required only when it is not marked the same as the inlet
        ' elevation.
        ValidateInput(TXT_ElevationOut, _
              New List(Of Func(Of String)) From {Function() If(Not CHK_ElevationSame.Checked, ValidateRequiredInput(TXT_ElevationOut), Nothing), _
               Function() ValidateNumericInput(TXT_ElevationOut)}, _
              TTP_InputInvalid)

        ' An r/D value is required only for the smooth bend type.
        ValidateInput(TXT_R_D, _
              New List(Of Func(Of String)) From {Function() If(OPT_Type_Smooth.Checked, ValidateRequiredInput(TXT_R_D), Nothing), _
               Function() ValidateNumericInput(TXT_R_D)}, _
              TTP_InputInvalid)

        ' A base area or diameter is required only when the base area type is mitred area or user
        ' base area, and it must be greater than zero.
        ValidateInput(TXT_UserBaseArea, _
                      New List(Of Func(Of String)) From {Function() If(CMB_BaseAreaType.RENVEVIAListSelectedValue.Equals(BaseAreaTypeEnum.MitreredArea) OrElse CMB_BaseAreaType.RENVEVIAListSelectedValue.Equals(BaseAreaTypeEnum.UserBaseArea), ValidateRequiredInput(TXT_UserBaseArea), Nothing), _
                       Function() ValidateNumericInput(TXT_UserBaseArea), _
                       Function() ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, _
                      TTP_InputInvalid)

    End Sub
    Friend Function ValidateAngle() As String
        ' This rule applies only to a smooth bend, and only when both the angle and r/D boxes are
        ' enabled and filled. In every other case it returns Nothing, which means no error.
        If TXT_Angle.Enabled And TXT_R_D.Enabled And OPT_Type_Smooth.Checked Then
            ' When r/D is below 1, only angles from 15 to 90 degrees are accepted. For example,
            ' with r/D 0.5, an angle of 10 or 120 is rejected and 45 passes.
            If Not String.IsNullOrWhiteSpace(TXT_R_D.Text) And Not String.IsNullOrWhiteSpace(TXT_Angle.Text) And CSingle(TXT_R_D.Text, False, False) < 1 Then
                If CSingle(TXT_Angle.Text, False, False) < 15 Then
                    Dim messageText As String = "Angles less than 15 degrees are not accepted for r/D ratios less than 1."
                    Return messageText
                ElseIf CSingle(TXT_Angle.Text, False, False) > 90 Then
                    Dim messageText As String = "Angles greater than 90 degrees are not accepted for r/D ratios less than 1. " & _
   "Please enter a new angle that is less than 90."
                    Return messageText
                End If
            End If

        End If
        Return Nothing
    End Function
#End Region

End Class
