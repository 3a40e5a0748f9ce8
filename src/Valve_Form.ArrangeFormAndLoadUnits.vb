' Lays out the valve form's controls and fills its unit and custom-data combo boxes. ArrangeForm
' hides, moves and resizes controls based on global settings: whether transient support
' (XTSEnabled) is on, whether automated sizing is used, the cost calculation mode and the
' complexity level. ArrangeOptionalLossesPanel shows the control group for mode 1, 2 or 3 in the
' restricted and optional losses panel and sizes that panel to fit. Load_Units and
' Load_CustomValves fill the combo boxes, and SetValveHandbookPrimaryType turns a loss index into
' a valve subtype selection.
Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform
    Implements iSpecWinOptimization
    Implements iFillingDraining

    ''' <summary>
    ''' Declared WithEvents so event handlers can attach to it with Handles; Load_Units fills it
    ''' with diameter units.
    ''' </summary>
    Private WithEvents CMB_MultiplierDiameterUnits As CodeBase.UnitComboBox

    ''' <summary>
    ''' Any Mode other than 1, 2 or 3 leaves every optional-loss control hidden, because everything
    ''' is hidden first and no case runs.
    ''' </summary>
    Private Sub ArrangeOptionalLossesPanel(ByVal Mode As Integer)
        ' Each case sets an ExpandedHeight of 70, 128 or 97, and all of them stay under this 135
        ' limit.
        PNL_RestrictedAndOptionalLosses.HeightMax = 135
        ' Hiding every control first stops controls shown for an earlier mode from staying visible
        ' after the mode changes.
        SetOptionalLossesControlsInvisible()

        Select Case Mode

            Case 1
                LBL_RestrictedArea.Text = "Restricted Area:"
                LBL_RestrictedArea.Visible = True
                TXT_RestrictedArea.Visible = True
                CMB_RestrictedAreaUnits.Visible = True
                BTN_RestrictedHelp.Visible = True
                PNL_RestrictedAndOptionalLosses.ExpandedHeight = 70
                ' Height is changed only while the panel is expanded, so a collapsed panel keeps
                ' its current height.
                If Me.PNL_RestrictedAndOptionalLosses.IsExpanded = True Then Me.PNL_RestrictedAndOptionalLosses.Height = 70

            Case 2
                ' The label reads "Restricted Area:" when GetAppNumber returns 1 or 9 and "Sonic
                ' CdA:" otherwise. Or does not short-circuit, so GetAppNumber is called twice
                ' here.
                If GetAppNumber("") = 1 Or GetAppNumber("") = 9 Then
                    LBL_RestrictedArea.Text = "Restricted Area:"
                Else
                    LBL_RestrictedArea.Text = "Sonic CdA:"
                End If

                LBL_RestrictedArea.Visible = True
                TXT_RestrictedArea.Visible = True
                CMB_RestrictedAreaUnits.Visible = True
                BTN_RestrictedHelp.Visible = True
                LBL_LossesDivider.Visible = True
                LBL_BasisSource.Visible = True
                CMB_BaseAreaType.Visible = True
                LBL_BasisAreaVal.Visible = True
                BTN_BasisAreaHelp.Visible = True
                TXT_UserBaseArea.Visible = True
                CMB_UserBaseAreaUnits.Visible = True
                ' 128 leaves room for two groups: the restricted-area row and, below the divider,
                ' the basis-area rows.
                PNL_RestrictedAndOptionalLosses.ExpandedHeight = 128
                If Me.PNL_RestrictedAndOptionalLosses.IsExpanded = True Then Me.PNL_RestrictedAndOptionalLosses.Height = 128
            Case 3


                ' move components:
                LBL_FL.Location = New Point(48, 41)
                ' The fixed points put FL and FD on one row near y=39 and the ID row near y=66,
                ' and the 97-pixel height set below fits both rows.
                TXT_FL.Location = New Point(87, 39)

                LBL_FD.Location = New Point(172, 41)
                TXT_FD.Location = New Point(205, 39)

                BTN_FLFDHelp.Location = New Point(279, 39)

                LBL_ID.Location = New Point(19, 69)
                TXT_ID.Location = New Point(87, 67)
                CMB_IDUnits.Location = New Point(174, 66)
                BTN_ValveIDHelp.Location = New Point(278, 66)

                LBL_FL.Visible = True
                TXT_FL.Visible = True

                LBL_FD.Visible = True
                TXT_FD.Visible = True
                BTN_FLFDHelp.Visible = True

                LBL_ID.Visible = True
                TXT_ID.Visible = True
                CMB_IDUnits.Visible = True
                BTN_ValveIDHelp.Visible = True


                PNL_RestrictedAndOptionalLosses.ExpandedHeight = 97
                If Me.PNL_RestrictedAndOptionalLosses.IsExpanded = True Then Me.PNL_RestrictedAndOptionalLosses.Height = 97
        End Select
    End Sub
    ''' <summary>
    ''' Every size and position change here is added to the current value. Each call therefore
    ''' shifts the controls again, for example another 54 pixels of width when XTSEnabled is on.
    ''' </summary>
    Private Sub ArrangeForm()
        Call SetFormStyles(Me, 0)

        Call LoadEquivLengthUnitBox()

        ' Only one elevation value is shown. Its text box and unit combo are moved left, and the
        ' frame shrinks to 51.
        LBL_ElevationIn.Visible = False
        LBL_ElevationOut.Visible = False
        TXT_ElevationOut.Visible = False
        CHK_ElevationSame.Visible = False
        TXT_Elevation.Left = 18
        CMB_ElevationUnits.Left = 85
        FRM_Elevation.Height = 51


        'Set up Back Pressure form. Set back pressure to be input as pressure only.
        OPT_BackPressureType_Head.Visible = False
        OPT_BackPressureType_Pressure.Visible = False
        OPT_BackPressureType_Pressure.Checked = True

        ' Moving the pressure and temperature rows up by the same 25 pixels fills the gap left by
        ' the hidden type options and keeps the spacing between the rows.
        LBL_BackPressure.Top = LBL_BackPressure.Top - 25
        TXT_BackPressure.Top = TXT_BackPressure.Top - 25
        CMB_BackPressureUnits.Top = CMB_BackPressureUnits.Top - 25

        LBL_BackTemperature.Top = LBL_BackTemperature.Top - 25
        TXT_BackTemperature.Top = TXT_BackTemperature.Top - 25
        CMB_BackTemperatureUnits.Top = CMB_BackTemperatureUnits.Top - 25

        OPT_InitialPressure_Head.Visible = False
        OPT_InitialPressure_Pressure.Visible = False

        FRM_FillingDrainingVentProperties.Visible = False
        LBL_FillingDrainingTransientWarning.Visible = False


        TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
        TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green
        TAB_TransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
        TAB_TransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green
        TAB_TransBehavior_Graph.TabVisible = False


        If GlobalDeclarations.XTSEnabled = False Then
            TAB_Transient.TabVisible = False
        End If

        If GlobalDeclarations.XTSEnabled = True Then
            ' The frame, the tab control and both grids grow by 54 pixels, and so does the form.
            ' The XtSource frame also moves right by 54, but the clear button moves by only 27.
            FRM_TransientData.Width += 54
            TAB_TransientData.Width += 54
            With GRD_TransientData_FirstTransient
                .Width += 54
            End With
            With GRD_TransientData_SecondTransient
                .Width += 54
            End With

            FRM_XtSource.Visible = True

            ' This checks the loss options at the time ArrangeForm runs: the Xt source frame is
            ' enabled when Cv-constant or Kv-constant is checked.
            If OPT_Loss_CvConstant.Checked = True Or OPT_Loss_KvConstant.Checked = True Then
                FRM_XtSource.Enabled = True
            Else
                FRM_XtSource.Enabled = False
            End If

            FRM_XtSource.Location = New System.Drawing.Point(FRM_XtSource.Location.X + 54, FRM_XtSource.Location.Y)
            BTN_ClearText.Location = New System.Drawing.Point(BTN_ClearText.Location.X + 27, BTN_ClearText.Location.Y)

            Me.Width += 54

        End If



        'Fix up Sizing tab if not using automated sizing at all.
        If Not IsAutomatedSizingUsedAny() Then
            ' In full-cost mode the sizing tab stays visible but is relabeled as a cost-only tab.
            ' In any other mode it is hidden.
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then

                TAB_Sizing.Text = "Cost"
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                OPT_IncludeCost_All.Visible = False

                'Constraints to Cost Report
                FRM_Sizing.Height -= 20
                FRM_Sizing.Text = "Cost Report"

            Else
                TAB_Sizing.TabVisible = False
            End If

            TAB_Curve_LossMultipliers.TabVisible = False

            LST_Constraints.Visible = False
            LBL_Constraints.Visible = False

            BTN_SizingSummary.Visible = False
            BTN_Constraints.Visible = False
            BTN_SelectConstraint_All.Visible = False
            BTN_SelectConstraint_None.Visible = False
            BTN_SelectConstraint_Invert.Visible = False

            LBL_CostDBDesc.Top += 8
            LST_CostsInfo.Top += 8
            LST_CostsInfo.Height = 212
            ' The button sits 6 pixels below the resized list. For example, if the list's new top
            ' is 40, the button's top is 40+212+6=258.
            BTN_SetJctCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 6

        Else
            TAB_Sizing.TabVisible = False
        End If

        ' Sets a single tab stop at 50 in the cost list.
        Call SetTabStopsInRENVEVIAListBox(LST_CostsInfo, {50})

        ' At complexity 100 or above, this hides the sizing tab even if the cost branch above left
        ' it visible. It also hides the initial temperature controls and nudges the pressure
        ' controls down by 5.
        If ComplexityLevel >= 100 Then
            TAB_DesignAlerts.TabVisible = False
            TAB_Sizing.TabVisible = False
            LBL_InitialTemperature.Visible = False
            TXT_InitialTemperature.Visible = False
            CMB_InitialTemperatureUnits.Visible = False
            TXT_InitialPressure.Top += 5
            CMB_InitialPressureUnits.Top += 5
            FRM_InitialPressure.Height = FRM_Display.Height
            FRM_Design.Visible = False
        End If


        ' Whatever tabs were hidden above, the first spec tab is selected.
        TAB_Specs.SelectedIndex = 0

    End Sub
    Private Sub Load_CustomValves()

        ' Errors are ignored only in EXE_Mode. In any other mode an error from LoadCustomData
        ' reaches the caller.
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        LoadCustomData(CMB_CustomList, 8)
    End Sub
    Private Sub Load_Units()
        ' In EXE_Mode a failure in one unit loader does not stop the loaders after it, including
        ' LoadAutoFillgrid.
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        Load_Area_Units(CMB_RestrictedAreaUnits)
        Load_Temperature_Units(CMB_InitialTemperatureUnits)
        Load_Diameter_Units(CMB_MultiplierDiameterUnits)
        LoadUnitsInCombo(CMB_FlowAreaUnits, 1)
        Load_Diameter_Units(CMB_IDUnits)

        LoadAutoFillgrid()

    End Sub

    ''' <summary>
    ''' Maps loss indices 141–331 onto subtype indices 0–8. For example, 200 lies in 174–220 and
    ''' selects index 2, and 311 alone selects 6. An index outside 141–331 leaves the current
    ''' selection unchanged.
    ''' </summary>
    Private Sub SetValveHandbookPrimaryType(ByVal LossIndex As Integer)
        Select Case True
            Case (LossIndex >= 141 And LossIndex <= 153)
                CMB_ValveSubtype.SelectedIndex = 0
            Case (LossIndex >= 154 And LossIndex <= 173)
                CMB_ValveSubtype.SelectedIndex = 1
            Case (LossIndex >= 174 And LossIndex <= 220)
                CMB_ValveSubtype.SelectedIndex = 2
            Case (LossIndex >= 221 And LossIndex <= 234)
                CMB_ValveSubtype.SelectedIndex = 3
            Case (LossIndex >= 235 And LossIndex <= 285)
                CMB_ValveSubtype.SelectedIndex = 4
            Case (LossIndex >= 286 And LossIndex <= 310)
                CMB_ValveSubtype.SelectedIndex = 5
            Case (LossIndex = 311)
                CMB_ValveSubtype.SelectedIndex = 6
            Case (LossIndex >= 312 And LossIndex <= 329)
                CMB_ValveSubtype.SelectedIndex = 7
            Case (LossIndex >= 330 And LossIndex <= 331)
                CMB_ValveSubtype.SelectedIndex = 8

        End Select
    End Sub

End Class
