Partial Friend Class ReliefValve_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iSpecWinCurveData
	Implements iSpecWinOptimization
	Implements iFillingDraining

#Region "Configuration Routines"
    ''' <summary>
    ''' Brings the inputs on the form in line with the current valve type, pressure mode, option
    ''' boxes and opening and closing types. It also changes some choices itself. It clears and
    ''' disables any apply-rate box that does not fit. It forces closing by pressure when opening is
    ''' by pressure. It checks a default loss model when none of the enabled ones is checked. Unit
    ''' lists are refilled only when LoadUnits is True; calls passing False leave the lists as they
    ''' are.
    ''' </summary>
    Private Sub ConfigureReliefValveControls(Optional ByVal LoadUnits As Boolean = False)
        'UPGRADE_WARNING: Couldn't resolve default property of object OPT_ValveType_Internal.Checked_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If OPT_ValveType_Internal.Checked Then
            ' The exit pressure frame follows the valve type. The internal type passes False as
            ' the first flag and every other type passes True, each with its own trailing flags.
            Call CommonControls.EnableControlsInContainer(Me, FRM_ExitPressure, False, False, True)
        Else
            Call CommonControls.EnableControlsInContainer(Me, FRM_ExitPressure, True, False, False)
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object CHK_RemoteSensing.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If Not CHK_RemoteSensing.Checked Then
            ' There is no branch for a checked box, so this routine only ever passes False for the
            ' remote sensing frame. Checking the box leaves the frame as it was.
            Call CommonControls.EnableControlsInContainer(Me, FRM_RemoteSensing, False, False, True)
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object CHK_ConstantBackpressure.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If CHK_ConstantBackpressure.Checked Then
            ' With constant backpressure the labels carry no dH or dP suffix. Labels are rewritten
            ' on every call, whatever LoadUnits is.
            LBL_PressureControl.Text = "Set Pressure:"
            LBL_OverPressure.Text = "Overpressure:"
            LBL_BlowdownPressure.Text = "Blowdown Pressure:"
            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_PressureControlType_Head.Checked_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If LoadUnits Then
                ' Head mode takes length units whether or not the backpressure is constant. Only
                ' pressure mode differs: it takes Load_Pressure_Units here and
                ' Load_PressureDifferential_Units in the other branch.
                If OPT_PressureControlType_Head.Checked Then
                    Call Load_Length_Units(CMB_PressureUnits)
                    Call Load_Length_Units(CMB_OverpressureUnits)
                    Call Load_Length_Units(CMB_BlowdownPressureUnits)
                Else
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_PressureControlType_Pressure.Checked_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If OPT_PressureControlType_Pressure.Checked Then
                        ' When neither head nor pressure mode is checked, no unit list is loaded.
                        Call Load_Pressure_Units(CMB_PressureUnits)
                        Call Load_Pressure_Units(CMB_OverpressureUnits)
                        Call Load_Pressure_Units(CMB_BlowdownPressureUnits)
                    End If
                End If
            End If
        Else
            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_PressureControlType_Head.Checked_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If OPT_PressureControlType_Head.Checked Then
                ' Head mode gets the dH labels. Any other state gets the dP labels, including the
                ' case where neither mode is checked.
                LBL_PressureControl.Text = "Set Pressure (dH):"
                LBL_OverPressure.Text = "Overpressure (dH):"
                LBL_BlowdownPressure.Text = "Blowdown Pressure (dH):"
            Else
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_PressureControlType_Pressure.Checked_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                LBL_PressureControl.Text = "Set Pressure (dP):"
                LBL_OverPressure.Text = "Overpressure (dP):"
                LBL_BlowdownPressure.Text = "Blowdown Pressure (dP):"
            End If
            ' Same rule as the constant case, except pressure mode loads differential units.
            ' Length units go with head mode, and nothing loads when neither mode is checked.
            If LoadUnits Then
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_PressureControlType_Head.Checked_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If OPT_PressureControlType_Head.Checked Then
                    Call Load_Length_Units(CMB_PressureUnits)
                    Call Load_Length_Units(CMB_OverpressureUnits)
                    Call Load_Length_Units(CMB_BlowdownPressureUnits)
                Else
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_PressureControlType_Pressure.Checked_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If OPT_PressureControlType_Pressure.Checked Then
                        Call Load_PressureDifferential_Units(CMB_PressureUnits)
                        Call Load_PressureDifferential_Units(CMB_OverpressureUnits)
                        Call Load_PressureDifferential_Units(CMB_BlowdownPressureUnits)
                    End If
                End If
            End If
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object OPT_OpenType_Pressure.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Pressure.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If Not OPT_OpenType_Pressure.Checked And Not OPT_CloseType_Pressure.Checked Then
            ' The rate limits frame gets True as its second flag when the opening or the closing
            ' type is pressure, and False otherwise.
            Call CommonControls.EnableControlsInContainer(Me, FRM_RateLimits, True, False, True)
        Else
            Call CommonControls.EnableControlsInContainer(Me, FRM_RateLimits, True, True, True)
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object OPT_OpenType_Pressure.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If Not OPT_OpenType_Pressure.Checked Then
            'UPGRADE_WARNING: Couldn't resolve default property of object CHK_ApplyOpeningRate.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            CHK_ApplyOpeningRate.Checked = False
            ' The box was cleared just above, so a disabled opening-rate box is never left ticked.
            CHK_ApplyOpeningRate.Enabled = False
        Else
            CHK_ApplyOpeningRate.Enabled = True
        End If
        'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Pressure.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If Not OPT_CloseType_Pressure.Checked Then
            'UPGRADE_WARNING: Couldn't resolve default property of object CHK_ApplyClosingRate.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            CHK_ApplyClosingRate.Checked = False
            ' The box was cleared just above, so a disabled closing-rate box is never left ticked.
            CHK_ApplyClosingRate.Enabled = False
        Else
            CHK_ApplyClosingRate.Enabled = True
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object OPT_OpenType_Time.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If Not OPT_OpenType_Time.Checked And Not OPT_CloseType_Time.Checked Then
            ' The time data note shows when either the opening or the closing type is time.
            LBL_TimeDataNote.Visible = False
        Else
            LBL_TimeDataNote.Visible = True
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object OPT_OpenType_Snap.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If OPT_OpenType_Snap.Checked Then
            ' Snap opening makes snap, time and never closing selectable again after pressure
            ' opening disabled them. OPT_CloseType_Pressure.Enabled is not touched here and keeps
            ' its last value. If no closing type is checked, none of the branches below runs, and
            ' the pressure and loss inputs keep their earlier state.
            OPT_CloseType_Snap.Enabled = True
            OPT_CloseType_Time.Enabled = True
            OPT_CloseType_Never.Enabled = True

            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Snap.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If OPT_CloseType_Snap.Checked Then
                ' Each closing branch sets three groups. Blowdown inputs are on for every closing
                ' type except never. Overpressure inputs are on only for closing by pressure. The
                ' constant loss models are offered for snap, time and never closing, and the
                ' variable models for pressure closing; whichever group is enabled, the other is
                ' disabled.
                LBL_BlowdownPressure.Enabled = True
                ' The marker colour tracks its input: blue while blowdown is enabled and the
                ' system control colour while it is disabled. The overpressure marker uses red in
                ' the same way.
                PIC_Blowdown.BackColor = System.Drawing.Color.Blue
                TXT_BlowdownPressure.Enabled = True
                CMB_BlowdownPressureUnits.Enabled = True
                LBL_OverPressure.Enabled = False
                PIC_Overpressure.BackColor = System.Drawing.SystemColors.Control
                TXT_Overpressure.Enabled = False
                CMB_OverpressureUnits.Enabled = False
                LBL_BlowdownPressure.Enabled = True
                TXT_BlowdownPressure.Enabled = True
                TXT_BlowdownPressure.BackColor = System.Drawing.Color.White
                'UPGRADE_WARNING: Couldn't resolve default property of object CMB_BlowdownPressureUnits.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CMB_BlowdownPressureUnits.Enabled = True
                OPT_Loss_CvConstant.Enabled = True
                OPT_Loss_KvConstant.Enabled = True
                OPT_Loss_KConstant.Enabled = True
                OPT_Loss_CdAConstant.Enabled = True
                OPT_Loss_ResistanceCurve.Enabled = True
                OPT_Loss_CvVariable.Enabled = False
                OPT_Loss_KvVariable.Enabled = False
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_ResistanceCurve.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CdAConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call CommonControls.EnableControlsInContainer(Me, FRM_VariableLossData, False, False, True)
                ' Runs when none of the enabled constant models is checked, for example when a
                ' variable model is still checked from pressure closing: Cv constant is checked as
                ' the default. When a constant model is already checked, FRM_Loss and TAB_Curve
                ' are left as they were.
                If OPT_Loss_CvConstant.Checked = False And OPT_Loss_KvConstant.Checked = False And OPT_Loss_KConstant.Checked = False And OPT_Loss_ResistanceCurve.Checked = False And OPT_Loss_CdAConstant.Checked = False Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_Loss.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    FRM_Loss.Visible = True
                    ' TAB_Curve is hidden only on this default path. The automated sizing block
                    ' near the end can show it again.
                    CType(TAB_Curve, System.Windows.Forms.Control).Visible = False
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    OPT_Loss_CvConstant.Checked = True
                End If

                'Transient Data
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_OpeningTransient.TabVisible = True
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_ClosingTransient.TabVisible = True
                ' Transient tabs and frames follow which side is timed. With both sides timed,
                ' both tabs show. With one side timed, only that side's tab shows. Both frames get
                ' True as the first flag only when a side is timed. With no timed side, as here,
                ' both tabs stay visible and the frames get False. In every branch the selected
                ' tab is one left visible.
                TAB_TransientData.SelectedTab = TAB_TransientData_OpeningTransient
                Call CommonControls.EnableControlsInContainer(Me, FRM_ApplyTransient, False, False, True)
                Call CommonControls.EnableControlsInContainer(Me, FRM_TransientData, False, False, True)

                ' Called last in the branch, after the loss options and pressure inputs are set,
                ' so anything it reads sees this branch's final state.
                Call SetLossVsPressureImage()

                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Time.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf OPT_CloseType_Time.Checked Then
                ' Same pressure and loss inputs as snap closing; only the transient setup below
                ' differs.
                LBL_BlowdownPressure.Enabled = True
                PIC_Blowdown.BackColor = System.Drawing.Color.Blue
                TXT_BlowdownPressure.Enabled = True
                TXT_BlowdownPressure.BackColor = System.Drawing.Color.White
                'UPGRADE_WARNING: Couldn't resolve default property of object CMB_BlowdownPressureUnits.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CMB_BlowdownPressureUnits.Enabled = True
                LBL_OverPressure.Enabled = False
                PIC_Overpressure.BackColor = System.Drawing.SystemColors.Control
                TXT_Overpressure.Enabled = False
                CMB_OverpressureUnits.Enabled = False
                OPT_Loss_CvConstant.Enabled = True
                OPT_Loss_KvConstant.Enabled = True
                OPT_Loss_KConstant.Enabled = True
                OPT_Loss_CdAConstant.Enabled = True
                OPT_Loss_ResistanceCurve.Enabled = True
                OPT_Loss_CvVariable.Enabled = False
                OPT_Loss_KvVariable.Enabled = False
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_ResistanceCurve.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CdAConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call CommonControls.EnableControlsInContainer(Me, FRM_VariableLossData, False, False, True)
                ' Same Cv constant default as in the snap closing branch.
                If OPT_Loss_CvConstant.Checked = False And OPT_Loss_KvConstant.Checked = False And OPT_Loss_KConstant.Checked = False And OPT_Loss_ResistanceCurve.Checked = False And OPT_Loss_CdAConstant.Checked = False Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_Loss.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    FRM_Loss.Visible = True
                    CType(TAB_Curve, System.Windows.Forms.Control).Visible = False
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    OPT_Loss_CvConstant.Checked = True
                End If

                'Transient Data
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_OpeningTransient.TabVisible = False
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_ClosingTransient.TabVisible = True
                ' Only the closing side is timed here. The closing tab is the only one shown and
                ' is selected, and both transient frames get True.
                TAB_TransientData.SelectedTab = TAB_TransientData_ClosingTransient
                Call CommonControls.EnableControlsInContainer(Me, FRM_ApplyTransient, True, False, True)
                Call CommonControls.EnableControlsInContainer(Me, FRM_TransientData, True, False, True)

                Call SetLossVsPressureImage()

                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Pressure.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf OPT_CloseType_Pressure.Checked Then
                ' Closing by pressure is the only closing type that turns on overpressure and
                ' limits the loss choice to the variable models.
                LBL_BlowdownPressure.Enabled = True
                PIC_Blowdown.BackColor = System.Drawing.Color.Blue
                TXT_BlowdownPressure.Enabled = True
                TXT_BlowdownPressure.BackColor = System.Drawing.Color.White
                'UPGRADE_WARNING: Couldn't resolve default property of object CMB_BlowdownPressureUnits.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CMB_BlowdownPressureUnits.Enabled = True
                LBL_OverPressure.Enabled = True
                PIC_Overpressure.BackColor = System.Drawing.Color.Red
                TXT_Overpressure.Enabled = True
                CMB_OverpressureUnits.Enabled = True
                OPT_Loss_CvConstant.Enabled = False
                OPT_Loss_KvConstant.Enabled = False
                OPT_Loss_KConstant.Enabled = False
                OPT_Loss_CdAConstant.Enabled = False
                OPT_Loss_ResistanceCurve.Enabled = False
                OPT_Loss_CvVariable.Enabled = True
                OPT_Loss_KvVariable.Enabled = True
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvVariable.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvVariable.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call CommonControls.EnableControlsInContainer(Me, FRM_VariableLossData, True, False, False)
                ' Runs when neither variable model is checked: Cv variable is checked as the
                ' default. FRM_Loss is hidden, and TAB_Curve shows only when linear loss is not
                ' selected. When a variable model is already checked, both are left as they were.
                If OPT_Loss_CvVariable.Checked = False And OPT_Loss_KvVariable.Checked = False Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_Loss.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    FRM_Loss.Visible = False
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_LinearLoss.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If OPT_LinearLoss.Checked Then
                        CType(TAB_Curve, System.Windows.Forms.Control).Visible = False
                    Else
                        CType(TAB_Curve, System.Windows.Forms.Control).Visible = True
                    End If
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvVariable.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    OPT_Loss_CvVariable.Checked = True
                End If

                'Transient Data
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_OpeningTransient.TabVisible = True
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_ClosingTransient.TabVisible = True
                ' Snap opening with pressure closing has no timed side, so both tabs stay visible
                ' and the frames get False.
                TAB_TransientData.SelectedTab = TAB_TransientData_OpeningTransient
                Call CommonControls.EnableControlsInContainer(Me, FRM_ApplyTransient, False, False, True)
                Call CommonControls.EnableControlsInContainer(Me, FRM_TransientData, False, False, True)

                Call SetLossVsPressureImage()

                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Never.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf OPT_CloseType_Never.Checked Then
                ' Never closing turns off both blowdown and overpressure, and only the constant
                ' loss models remain selectable.
                LBL_BlowdownPressure.Enabled = False
                PIC_Blowdown.BackColor = System.Drawing.SystemColors.Control
                TXT_BlowdownPressure.Enabled = False
                'UPGRADE_WARNING: Couldn't resolve default property of object CMB_BlowdownPressureUnits.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CMB_BlowdownPressureUnits.Enabled = False
                LBL_OverPressure.Enabled = False
                PIC_Overpressure.BackColor = System.Drawing.SystemColors.Control
                TXT_Overpressure.Enabled = False
                CMB_OverpressureUnits.Enabled = False
                OPT_Loss_CvConstant.Enabled = True
                OPT_Loss_KvConstant.Enabled = True
                OPT_Loss_KConstant.Enabled = True
                OPT_Loss_CdAConstant.Enabled = True
                OPT_Loss_ResistanceCurve.Enabled = True
                OPT_Loss_CvVariable.Enabled = False
                OPT_Loss_KvVariable.Enabled = False
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_ResistanceCurve.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CdAConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call CommonControls.EnableControlsInContainer(Me, FRM_VariableLossData, False, False, True)
                If OPT_Loss_CvConstant.Checked = False And OPT_Loss_KvConstant.Checked = False And OPT_Loss_KConstant.Checked = False And OPT_Loss_ResistanceCurve.Checked = False And OPT_Loss_CdAConstant.Checked = False Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_Loss.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    FRM_Loss.Visible = True
                    CType(TAB_Curve, System.Windows.Forms.Control).Visible = False
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    OPT_Loss_CvConstant.Checked = True
                End If

                'Transient Data
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_OpeningTransient.TabVisible = True
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_ClosingTransient.TabVisible = True
                ' No timed side here either, so both tabs stay visible and the frames get False.
                TAB_TransientData.SelectedTab = TAB_TransientData_OpeningTransient
                Call CommonControls.EnableControlsInContainer(Me, FRM_ApplyTransient, False, False, True)
                Call CommonControls.EnableControlsInContainer(Me, FRM_TransientData, False, False, True)

                Call SetLossVsPressureImage()
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_OpenType_Time.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ElseIf OPT_OpenType_Time.Checked Then
            ' Time opening makes the same closing choices selectable as snap opening.
            ' OPT_CloseType_Pressure.Enabled is again left as it is.
            OPT_CloseType_Snap.Enabled = True
            OPT_CloseType_Time.Enabled = True
            OPT_CloseType_Never.Enabled = True

            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Snap.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If OPT_CloseType_Snap.Checked Then
                LBL_BlowdownPressure.Enabled = True
                PIC_Blowdown.BackColor = System.Drawing.Color.Blue
                TXT_BlowdownPressure.Enabled = True
                TXT_BlowdownPressure.BackColor = System.Drawing.Color.White
                'UPGRADE_WARNING: Couldn't resolve default property of object CMB_BlowdownPressureUnits.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CMB_BlowdownPressureUnits.Enabled = True
                LBL_OverPressure.Enabled = False
                PIC_Overpressure.BackColor = System.Drawing.SystemColors.Control
                TXT_Overpressure.Enabled = False
                CMB_OverpressureUnits.Enabled = False
                OPT_Loss_CvConstant.Enabled = True
                OPT_Loss_KvConstant.Enabled = True
                OPT_Loss_KConstant.Enabled = True
                OPT_Loss_CdAConstant.Enabled = True
                OPT_Loss_ResistanceCurve.Enabled = True
                OPT_Loss_CvVariable.Enabled = False
                OPT_Loss_KvVariable.Enabled = False
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_ResistanceCurve.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CdAConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call CommonControls.EnableControlsInContainer(Me, FRM_VariableLossData, False, False, True)
                If OPT_Loss_CvConstant.Checked = False And OPT_Loss_KvConstant.Checked = False And OPT_Loss_KConstant.Checked = False And OPT_Loss_ResistanceCurve.Checked = False And OPT_Loss_CdAConstant.Checked = False Then
                    FRM_Loss.Visible = True
                    CType(TAB_Curve, System.Windows.Forms.Control).Visible = False
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    OPT_Loss_CvConstant.Checked = True
                End If

                'Transient Data
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_OpeningTransient.TabVisible = True
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_ClosingTransient.TabVisible = False
                ' Only the opening side is timed. The closing tab is hidden and both frames get
                ' True.
                TAB_TransientData.SelectedTab = TAB_TransientData_OpeningTransient
                Call CommonControls.EnableControlsInContainer(Me, FRM_ApplyTransient, True, False, True)
                Call CommonControls.EnableControlsInContainer(Me, FRM_TransientData, True, False, True)

                Call SetLossVsPressureImage()

                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Time.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf OPT_CloseType_Time.Checked Then
                LBL_BlowdownPressure.Enabled = True
                PIC_Blowdown.BackColor = System.Drawing.Color.Blue
                TXT_BlowdownPressure.Enabled = True
                TXT_BlowdownPressure.BackColor = System.Drawing.Color.White
                'UPGRADE_WARNING: Couldn't resolve default property of object CMB_BlowdownPressureUnits.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CMB_BlowdownPressureUnits.Enabled = True
                LBL_OverPressure.Enabled = False
                PIC_Overpressure.BackColor = System.Drawing.SystemColors.Control
                TXT_Overpressure.Enabled = False
                CMB_OverpressureUnits.Enabled = False
                OPT_Loss_CvConstant.Enabled = True
                OPT_Loss_KvConstant.Enabled = True
                OPT_Loss_KConstant.Enabled = True
                OPT_Loss_CdAConstant.Enabled = True
                OPT_Loss_ResistanceCurve.Enabled = True
                OPT_Loss_CvVariable.Enabled = False
                OPT_Loss_KvVariable.Enabled = False
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_ResistanceCurve.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CdAConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call CommonControls.EnableControlsInContainer(Me, FRM_VariableLossData, False, False, True)
                If OPT_Loss_CvConstant.Checked = False And OPT_Loss_KvConstant.Checked = False And OPT_Loss_KConstant.Checked = False And OPT_Loss_ResistanceCurve.Checked = False And OPT_Loss_CdAConstant.Checked = False Then
                    FRM_Loss.Visible = True
                    CType(TAB_Curve, System.Windows.Forms.Control).Visible = False
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    OPT_Loss_CvConstant.Checked = True
                End If

                'Transient Data
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_OpeningTransient.TabVisible = True
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_ClosingTransient.TabVisible = True
                ' Both sides are timed, so both tabs show, the opening tab is selected first and
                ' both frames get True.
                TAB_TransientData.SelectedTab = TAB_TransientData_OpeningTransient
                Call CommonControls.EnableControlsInContainer(Me, FRM_ApplyTransient, True, False, True)
                Call CommonControls.EnableControlsInContainer(Me, FRM_TransientData, True, False, True)

                Call SetLossVsPressureImage()

                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Pressure.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf OPT_CloseType_Pressure.Checked Then
                LBL_BlowdownPressure.Enabled = True
                PIC_Blowdown.BackColor = System.Drawing.Color.Blue
                TXT_BlowdownPressure.Enabled = True
                TXT_BlowdownPressure.BackColor = System.Drawing.Color.White
                'UPGRADE_WARNING: Couldn't resolve default property of object CMB_BlowdownPressureUnits.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CMB_BlowdownPressureUnits.Enabled = True
                LBL_OverPressure.Enabled = True
                PIC_Overpressure.BackColor = System.Drawing.Color.Red
                TXT_Overpressure.Enabled = True
                CMB_OverpressureUnits.Enabled = True
                OPT_Loss_CvConstant.Enabled = False
                OPT_Loss_KvConstant.Enabled = False
                OPT_Loss_KConstant.Enabled = False
                OPT_Loss_CdAConstant.Enabled = False
                OPT_Loss_ResistanceCurve.Enabled = False
                OPT_Loss_CvVariable.Enabled = True
                OPT_Loss_KvVariable.Enabled = True
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvVariable.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvVariable.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call CommonControls.EnableControlsInContainer(Me, FRM_VariableLossData, True, False, False)
                If OPT_Loss_CvVariable.Checked = False And OPT_Loss_KvVariable.Checked = False Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_Loss.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    FRM_Loss.Visible = False
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_LinearLoss.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If OPT_LinearLoss.Checked Then
                        CType(TAB_Curve, System.Windows.Forms.Control).Visible = False
                    Else
                        CType(TAB_Curve, System.Windows.Forms.Control).Visible = True
                    End If
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvVariable.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    OPT_Loss_CvVariable.Checked = True
                End If

                'Transient Data
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_OpeningTransient.TabVisible = True
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_ClosingTransient.TabVisible = False
                ' Time opening with pressure closing times only the opening side. The closing tab
                ' is hidden and both frames get True.
                TAB_TransientData.SelectedTab = TAB_TransientData_OpeningTransient
                Call CommonControls.EnableControlsInContainer(Me, FRM_ApplyTransient, True, False, True)
                Call CommonControls.EnableControlsInContainer(Me, FRM_TransientData, True, False, True)

                Call SetLossVsPressureImage()

                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_CloseType_Never.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf OPT_CloseType_Never.Checked Then
                LBL_BlowdownPressure.Enabled = False
                PIC_Blowdown.BackColor = System.Drawing.SystemColors.Control
                TXT_BlowdownPressure.Enabled = False
                'UPGRADE_WARNING: Couldn't resolve default property of object CMB_BlowdownPressureUnits.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CMB_BlowdownPressureUnits.Enabled = False
                LBL_OverPressure.Enabled = False
                PIC_Overpressure.BackColor = System.Drawing.SystemColors.Control
                TXT_Overpressure.Enabled = False
                CMB_OverpressureUnits.Enabled = False
                OPT_Loss_CvConstant.Enabled = True
                OPT_Loss_KvConstant.Enabled = True
                OPT_Loss_KConstant.Enabled = True
                OPT_Loss_CdAConstant.Enabled = True
                OPT_Loss_ResistanceCurve.Enabled = True
                OPT_Loss_CvVariable.Enabled = False
                OPT_Loss_KvVariable.Enabled = False
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_ResistanceCurve.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CdAConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call CommonControls.EnableControlsInContainer(Me, FRM_VariableLossData, False, False, True)
                If OPT_Loss_CvConstant.Checked = False And OPT_Loss_KvConstant.Checked = False And OPT_Loss_KConstant.Checked = False And OPT_Loss_ResistanceCurve.Checked = False And OPT_Loss_CdAConstant.Checked = False Then
                    FRM_Loss.Visible = True
                    CType(TAB_Curve, System.Windows.Forms.Control).Visible = False
                    'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    OPT_Loss_CvConstant.Checked = True
                End If

                'Transient Data
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_OpeningTransient.TabVisible = True
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_ClosingTransient.TabVisible = True
                TAB_TransientData.SelectedTab = TAB_TransientData_OpeningTransient
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_OpeningTransient.TabVisible = True
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                TAB_TransientData_ClosingTransient.TabVisible = False
                ' The later assignments set the final state. For never closing only the opening
                ' tab stays visible, and both frames get True.
                TAB_TransientData.SelectedTab = TAB_TransientData_OpeningTransient
                Call CommonControls.EnableControlsInContainer(Me, FRM_ApplyTransient, True, False, True)
                Call CommonControls.EnableControlsInContainer(Me, FRM_TransientData, True, False, True)

                Call SetLossVsPressureImage()
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_OpenType_Pressure.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ElseIf OPT_OpenType_Pressure.Checked Then
            ' Opening by pressure forces closing by pressure. Snap, time and never closing are
            ' disabled and the pressure option is checked.
            OPT_CloseType_Snap.Enabled = False
            OPT_CloseType_Time.Enabled = False
            OPT_CloseType_Pressure.Enabled = True
            OPT_CloseType_Never.Enabled = False
            OPT_CloseType_Pressure.Checked = True
            ' With pressure opening both overpressure and blowdown inputs are on, and only the
            ' variable loss models can be picked.
            LBL_OverPressure.Enabled = True
            PIC_Overpressure.BackColor = System.Drawing.Color.Red
            TXT_Overpressure.Enabled = True
            CMB_OverpressureUnits.Enabled = True
            LBL_BlowdownPressure.Enabled = True
            PIC_Blowdown.BackColor = System.Drawing.Color.Blue
            TXT_BlowdownPressure.Enabled = True
            TXT_BlowdownPressure.BackColor = System.Drawing.Color.White
            'UPGRADE_WARNING: Couldn't resolve default property of object CMB_BlowdownPressureUnits.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            CMB_BlowdownPressureUnits.Enabled = True
            OPT_Loss_CvConstant.Enabled = False
            OPT_Loss_KvConstant.Enabled = False
            OPT_Loss_KConstant.Enabled = False
            OPT_Loss_CdAConstant.Enabled = False
            OPT_Loss_ResistanceCurve.Enabled = False
            OPT_Loss_ResistanceCurve.Enabled = False
            OPT_Loss_CvVariable.Enabled = True
            OPT_Loss_KvVariable.Enabled = True
            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvVariable.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvVariable.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Call CommonControls.EnableControlsInContainer(Me, FRM_VariableLossData, True, False, False)
            ' Same Cv variable default as in pressure closing: FRM_Loss is hidden and TAB_Curve
            ' shows unless linear loss is selected.
            If OPT_Loss_CvVariable.Checked = False And OPT_Loss_KvVariable.Checked = False Then
                'UPGRADE_WARNING: Couldn't resolve default property of object FRM_Loss.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                FRM_Loss.Visible = False
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_LinearLoss.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If OPT_LinearLoss.Checked Then
                    CType(TAB_Curve, System.Windows.Forms.Control).Visible = False
                Else
                    CType(TAB_Curve, System.Windows.Forms.Control).Visible = True
                End If
                'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvVariable.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                OPT_Loss_CvVariable.Checked = True
            End If

            'Transient Data
            'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_OpeningTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            TAB_TransientData_OpeningTransient.TabVisible = True
            'UPGRADE_WARNING: Couldn't resolve default property of object TAB_TransientData_ClosingTransient.TabVisible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            TAB_TransientData_ClosingTransient.TabVisible = True
            ' Pressure opening has no timed side, so both tabs stay visible and the frames get
            ' False.
            TAB_TransientData.SelectedTab = TAB_TransientData_OpeningTransient
            Call CommonControls.EnableControlsInContainer(Me, FRM_ApplyTransient, False, False, True)
            Call CommonControls.EnableControlsInContainer(Me, FRM_TransientData, False, False, True)

            Call SetLossVsPressureImage()
        End If

        ' Must run after the branches above so it overrides their TAB_Curve visibility. With
        ' automated sizing in use and a constant loss model checked, the curve tab is enabled and
        ' shown, even where the default path just hid it. With a variable model checked, nothing
        ' changes here.
        If GlobalDeclarations.IsAutomatedSizingUsedAny Then
            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KvConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_CdAConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_KConstant.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object OPT_Loss_ResistanceCurve.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If OPT_Loss_CvConstant.Checked Or OPT_Loss_KvConstant.Checked Or OPT_Loss_CdAConstant.Checked Or OPT_Loss_KConstant.Checked Or OPT_Loss_ResistanceCurve.Checked Then
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_Curve.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CType(TAB_Curve, System.Windows.Forms.Control).Enabled = True
                'UPGRADE_WARNING: Couldn't resolve default property of object TAB_Curve.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CType(TAB_Curve, System.Windows.Forms.Control).Visible = True
            End If
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object OPT_LinearLoss.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If OPT_LinearLoss.Checked Then BTN_Constants.Enabled = False

        ' Called after every option state above is settled.
        Call LoadTransientGridHeaders()

        'UPGRADE_WARNING: Couldn't resolve default property of object LST_Profiles.RENVEVIAListSelectedValue(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If Not LST_Profiles.RENVEVIAListSelectedValue = 0 Then Call LST_Profiles_SelectedIndexChanged(LST_Profiles, New System.EventArgs())

        ' Runs last, after every enable, colour and visibility change above. When highlighting is
        ' off, nothing is toggled.
        If HighlightOn Then
            Call ToggleHighlightTwice()
        End If
    End Sub
#End Region
End Class
