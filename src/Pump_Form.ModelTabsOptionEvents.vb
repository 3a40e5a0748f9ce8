' Handles option-button, combo, graph and label events on the pump form's type, model, correction,
' slurry and curve tabs by enabling, relabelling, clearing or defaulting the controls they govern.
' Most handlers end with ToggleHighlightTwice. Several handlers call other handlers directly with
' a new EventArgs so that dependent controls are refreshed even when no event would fire. The
' shared LoadFlag field decides whether a handler moves focus, runs ChkCustomVal or fills default
' text. The pump object behind FormJctObj.JPump is read for its current configuration and written
' for its category and stored configurations.
Option Compare Text

#Region " Imports "

Imports DevExpress.XtraEditors
Imports EGIS.ShapeFileLib

#End Region ' Imports

Partial Friend Class Pump_Form
  Inherits System.Windows.Forms.Form

  Implements iCommonJunctionForm
  Implements iSpecWinCurveData
  Implements iCommonJunctionTransientForm

#Region " Events "

#Region " Pump Type Tab "

  Private Sub OPT_Type_CompressorMap_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Unchecking only matters when the user is moving to the pump-curve type while the stored
    ' category is still a compressor. With no stored configurations there is no prompt and the
    ' category is left unchanged here.
    If OPT_Type_CompressorMap.Checked = False Then
      If OPT_Type_PumpCurve.Checked AndAlso FormJctObj.JPump.PumpCategory = GlobalDeclarations.types.ASCompressor Then
        If FormJctObj.JPump.NumConfigs > 0 Then
          ' Button2 makes No the default answer, so pressing Enter keeps the curve data.
          Dim response As DialogResult = ShowMessage("This will clear the curve data. Do you want to continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
          If response = DialogResult.Yes Then
            FormJctObj.JPump.ClearConfigs()
            ShowConfigCombos(False)
            GRA_Curve.Series.Clear()
            GRA_Efficiency.Series.Clear()
            GRA_NPSHR.Series.Clear()
            ' The category falls back to pump only after the configurations and all three graphs
            ' have been cleared.
            FormJctObj.JPump.PumpCategory = GlobalDeclarations.types.ASPump
          Else
            ' Declining restores the compressor option and leaves the configurations, graphs and
            ' category untouched.
            OPT_Type_CompressorMap.Checked = True
            Exit Sub
          End If
        End If
      End If
    Else
      If Not LoadFlag Then
        ChkCustomVal(CMB_CustomList)
      End If

      ' The compressor category is stored before the tab is rearranged and the fixed-condition
      ' fields are cleared.
      FormJctObj.JPump.PumpCategory = GlobalDeclarations.types.ASCompressor

      ArrangePumpModelTab(True)

      ClearOptions(FRM_FixedCondition)
      FRM_CloseVelocity.AFTCheckBox.CheckState = CheckState.Unchecked
      TXT_AssignedFlowPressure.Text = ""
      TXT_NominalEfficiency.Text = ""
      TXT_NominalNPSH.Text = ""

      LBL_RPM.Enabled = True
      CMB_PumpConfig_RPM.Enabled = True
      LBL_ImpellerDia.Enabled = True
      CMB_PumpConfig_Impeller.Enabled = True
      LBL_ConfigName.Enabled = True
      LBL_ConfigNameHeader.Enabled = True

	    ' In compressor mode the speed and impeller combos are relabelled so that the second one
	    ' selects an IGV angle rather than a diameter.
	    LBL_RPM.Text = "Speed:"
	    LBL_ImpellerDia.Text = "IGV Angle:"

      LBL_Inert_PumpSpeed.Visible = True
      LBL_Inert_PumpSpeed.Text = "Rated Speed:"
      TXT_Inert_PumpSpeed.Visible = True
      LBL_Inert_RPM.Visible = True
      LBL_Inert_RPM.Text = "RPM"

      ' FRM_Speed goes through EnableControlsInContainer twice. This first call comes before
      ' ClearOptions and the Fixed default. The later call differs only in its fourth argument.
      EnableControlsInContainer(Me, FRM_Speed, True, True, True)
      LBL_Speed.Enabled = True
      ClearOptions(FRM_Speed)

      OPT_Speed_Fixed.Checked = True
      TXT_ControlSetpoint.Text = ""
      BTN_PumpConfig.Enabled = True
      UpdatePumpCurveGraph(0)

      With BTN_PumpConfig
        ' Focus and the flashing prompt are skipped while LoadFlag is set, so loading a saved
        ' compressor does not move focus.
        If .Visible And .Enabled And Not LoadFlag Then
          .Focus()
          ButtonFlash(True)
        End If
      End With

      EnableControlsInContainer(Me, FRM_Speed, True, False, True)
      EnableControlsInContainer(Me, FRM_Stagnation, True, True, True)
      SetStagnationEnabled()

      ' Variable speed is disabled after the container calls so that those calls cannot override
      ' it. Only fixed speed remains selectable for a compressor.
      OPT_Speed_Variable.Enabled = False

      FRM_Control.Enabled = False
      FRM_PipingGroup.Visible = False

      ' The highlight is toggled here only when HighlightOn is -1.
      If HighlightOn = -1 Then
        ToggleHighlightTwice()
      End If

      LoadTransientGridHeaders()

    End If

  End Sub

  Private Sub OPT_Type_VolumetricFlowFixed_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Only the newly checked state does any work. Unchecking this option leaves the labels and
    ' units as they are.
    If Not OPT_Type_VolumetricFlowFixed.Checked Then
      Return
    End If

    If Not LoadFlag Then
      ChkCustomVal(CMB_CustomList)
    End If

    'AssignedFlowPressure
    If FRM_InterstageBleedFlow.AFTChecked Then
      ' With interstage bleed checked, the label depends on the upstream-junction option. For
      ' example, a checked upstream option reads "Suction Flow Rate:" and an unchecked one reads
      ' "Discharge Flow Rate:".
      If OPT_UpstreamJct.Checked Then
        LBL_AssignedFlowPressure.Text = "Suction Flow Rate:"
      Else
        LBL_AssignedFlowPressure.Text = "Discharge Flow Rate:"
      End If
    Else
      LBL_AssignedFlowPressure.Text = "Fixed Flow Rate:"
    End If
    ' The slurry flow-type combo is shown only when the slurry mode is settling.
    CMB_FlowTypeSlurry.Visible = SlurryMode() = GlobalDeclarations.slurrymodeEnum.slurrymodeSettling
    CMB_FlowPressureUnits.Visible = True

    ' LoadFlag is forced True while the stagnation frame is disabled and the unit lists are
    ' reloaded. Handlers that test it therefore behave as they do during loading. The saved value
    ' is restored rather than False, so a load already in progress stays flagged.
    Dim OldLoadflag As Boolean = LoadFlag
    LoadFlag = True
    EnableControlsInContainer(Me, FRM_Stagnation, False, True, True)
    Load_VolumetricFlowRate_Units(CMB_FlowPressureUnits)
    Load_Percent_Units(CMB_NominalEfficiencyUnits, False)

    LoadFlag = OldLoadflag

    LoadTransientGridHeaders()

  End Sub

#End Region ' Pump Type Tab

#Region " Pump Model Tab "

  Private Sub OPT_ImpellerRatio_ActualImpeller_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' Errors are ignored only when EXE_Mode is set. Otherwise they propagate to the caller.
    If EXE_Mode Then On Error Resume Next
    EnableTextBox(TXT_ImpellerRatio, False, True)
    EnableTextBox(TXT_ImpellerTrim, True, True, False)
    LBL_ImpellerTrimUnits.Enabled = True
    ' An empty trim box is seeded from the current configuration's impeller diameter. A value
    ' already typed is kept.
    If String.IsNullOrEmpty(TXT_ImpellerTrim.Text) = True Then
      TXT_ImpellerTrim.Text = ToSTR(FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).ImpellerDia)
    End If

    If LoadFlag = False Then
      With TXT_ImpellerTrim
        If .Visible And .Enabled Then .Focus()
      End With
    End If

    ToggleHighlightTwice()

  End Sub

  Private Sub OPT_ImpellerRatio_RatioAsPercent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    If EXE_Mode Then On Error Resume Next
    EnableTextBox(TXT_ImpellerRatio, True, True, False)
    ' The 100 percent default is applied only outside loading, so an empty ratio loaded from a
    ' model stays empty.
    If String.IsNullOrEmpty(TXT_ImpellerRatio.Text) And LoadFlag = False Then
      TXT_ImpellerRatio.Text = "100"
    End If

    EnableTextBox(TXT_ImpellerTrim, False, True, True)
    LBL_ImpellerTrimUnits.Enabled = False

    If LoadFlag = False Then
      With TXT_ImpellerRatio
        If .Visible And .Enabled Then .Focus()
      End With
    End If

    ToggleHighlightTwice()

  End Sub

  Private Sub OPT_HeatAddedType_PercentOfIdeal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' None of the three heat-added handlers tests Checked, so each one runs both when its option
    ' is checked and when it is unchecked.
    If EXE_Mode Then On Error Resume Next
    'User has selected to specify a % of ideal compression heat added directly
    Load_Percent_Units(CMB_ThermalPercentageUnits)

    If LoadFlag = False Then
      With TXT_ThermalPercentage
        If .Visible And .Enabled Then .Focus()
      End With
    End If

  End Sub

  Private Sub OPT_HeatAddedType_PercentOfInefficiency_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    If EXE_Mode Then On Error Resume Next
    'User has selected to specify a % of ideal compression heat added indirectly

    Load_Percent_Units(CMB_ThermalPercentageUnits)

    If LoadFlag = False Then
      With TXT_ThermalPercentage
        If .Visible And .Enabled Then .Focus()
      End With
    End If

  End Sub

  Private Sub OPT_HeatAddedType_UserSpecified_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' Unlike the two percentage options, this one fills the shared units combo with heat-rate
    ' units instead of percent units.
    If EXE_Mode Then On Error Resume Next
    'User has selected to manually specify a heat added value.  

    Load_HeatRate_Units(CMB_ThermalPercentageUnits)

    If LoadFlag = False Then
      With TXT_ThermalPercentage
        If .Visible And .Enabled Then .Focus()
      End With
    End If

  End Sub

#End Region 'Pump Model Tab

#Region " Base Pump Curve Corrections Tab "

  Private Sub OPT_HeadCorrection_AssumeFlowAtBEP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_HeadCorrection_AssumeFlowAtBEP.CheckedChanged

    If Not OPT_HeadCorrection_AssumeFlowAtBEP.Checked Then
      Return
    End If

    ' Both BEP flow options are cleared and their frame disabled. The rated-speed label and box
    ' are then re-enabled, because the container call would otherwise leave them off.
    OPT_BEPFlow_Calculated.Checked = False
    OPT_BEPFlow_UserSpecified.Checked = False
    EnableControlsInContainer(Me, FRM_BEPFlow, False, False, True)
    LBL_RatedPumpSpeedRPM.Enabled = True
    EnableTextBox(TXT_RatedPumpSpeedRPM, True, False, False)
    ToggleHighlightTwice()

  End Sub

  Private Sub OPT_HeadCorrection_BaseCorrectionOnBEP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_HeadCorrection_BaseCorrectionOnBEP.CheckedChanged

  End Sub

  Private Sub OPT_HeadCorrection_WarmanDerating_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_HeadCorrection_WarmanDerating.CheckedChanged

    If Not OPT_HeadCorrection_WarmanDerating.Checked Then
      Return
    End If

    'Regardless of BEPFlowType, EFM3.2 is required to get BEPFlow if calc or default selected
    Dim EffDataExists As Boolean
    With FormJctObj.JPump
      ' A CurrentConfig of 0 is treated as having no efficiency data, so PumpConfig is not read
      ' for it.
      If .CurrentConfig <> 0 Then
        EffDataExists = .PumpConfig(.CurrentConfig).EfficiencyDataExists
      Else
        EffDataExists = False
      End If
      ' A pump with efficiency data and a viscosity basis other than curve switches to basing the
      ' correction on BEP. The assume-flow option is disabled in that case.
      If EffDataExists And GetOption(FRM_Type) = GlobalDeclarations.types.ASPump And Not GetOption(FRM_Viscosity) = GlobalDeclarations.basisenum.basisCurve Then
        OPT_HeadCorrection_AssumeFlowAtBEP.Enabled = False
        OPT_HeadCorrection_BaseCorrectionOnBEP.Checked = True
        ' The BEP-calculated handler is invoked directly, whether or not that option is checked,
        ' so that its control setup runs.
        OPT_BEPFlow_Calculated_CheckedChanged(OPT_BEPFlow_Calculated, New System.EventArgs)
      Else
        ' In the other case the BEP flow frame and the rated-speed box are disabled, and Warman
        ' stays the selected correction.
        OPT_HeadCorrection_WarmanDerating.Checked = True
        EnableControlsInContainer(Me, FRM_BEPFlow, False)
        LBL_RatedPumpSpeedRPM.Enabled = False
        EnableTextBox(TXT_RatedPumpSpeedRPM, False, True, True)
      End If
    End With
    ToggleHighlightTwice()

  End Sub

#End Region 'Base Pump Curve Corrections Tab

#Region " Slurry Tab "

  ''' <summary>
  ''' This handler does not test Checked. It is also called explicitly from
  ''' CMB_DeratingMethod_SelectedIndexChanged.
  ''' </summary>
  Private Sub OPT_EffDerating_EffSameAsHead_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    EnableTextBox(TXT_EffDerating, False, True, True)
    ToggleHighlightTwice()
  End Sub

  Private Sub OPT_EffDerating_UserSpecified_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_EffDerating_UserSpecified.CheckedChanged
    ' Checked is not tested here either, so the derating box is enabled on both checking and
    ' unchecking.
    EnableTextBox(TXT_EffDerating, True, False, False)
    With TXT_EffDerating
      If .Visible And .Enabled Then .Focus()
    End With
    ToggleHighlightTwice()
  End Sub

  Private Sub CMB_DeratingMethod_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Each case sets up the derating-data, efficiency-derating and user-factor frames for one
    ' method. A value that matches none of the five cases leaves the controls unchanged apart from
    ' the highlight toggle.
    Select Case CMB_DeratingMethod.SelectedValue
      Case GlobalDeclarations.SlurryDerateMethodEnum.SlurryDerateMethodNone
        EnableControlsInContainer(Me, FRM_DeratingData, False, False, True)
        ClearOptions(FRM_DeratingData)
        EnableControlsInContainer(Me, FRM_EffDerating, False, False, True)
        EnableControlsInContainer(Me, FRM_UserDeratingFactors, False, False, True)
        ' Setting Checked to True when the option is already checked raises no CheckedChanged
        ' event. The handler is therefore called explicitly so that the efficiency box is always
        ' disabled.
        OPT_EffDerating_EffSameAsHead.Checked = True
        OPT_EffDerating_EffSameAsHead_CheckedChanged(OPT_EffDerating_EffSameAsHead, New System.EventArgs)
        LBL_4CMViscosityCorrectionNote.Visible = False
        BTN_Help_4CMEfficiencyDerating.Visible = False
      Case GlobalDeclarations.SlurryDerateMethodEnum.SlurryDerateMethodHI
        EnableControlsInContainer(Me, FRM_DeratingData, True, True, False)
        EnableControlsInContainer(Me, FRM_UserDeratingFactors, False, False, True)
        LBL_DeratePercentFines.Enabled = True
        LBL_DeratePercentFinesUnits.Enabled = True
        ' Only the HI method uses percent fines, and it resets the field to "0" each time HI is
        ' chosen.
        EnableTextBox(TXT_DeratePercentFines, True, False, False)
        TXT_DeratePercentFines.Text = "0"
        ' Linking the impeller size to the pump curve is allowed only for a centrifugal pump that
        ' is not in sizing mode. In every other case the option is forced to Specify.
        If OPT_Category_Centrifugal.Checked And Not OPT_Type_Sizing.Checked Then
          OPT_DeratingImpellerLink_LinkToPumpCurve.Enabled = True
        Else
          OPT_DeratingImpellerLink_LinkToPumpCurve.Enabled = False
          OPT_DeratingImpellerLink_Specify.Checked = True
        End If
        ' GetOption is called with -1 as its second argument. When it returns a negative value,
        ' linking to the pump curve becomes the default.
        If GetOption(FRM_DeratingData, -1) < 0 Then
          OPT_DeratingImpellerLink_LinkToPumpCurve.Checked = True
        End If
        EnableControlsInContainer(Me, FRM_EffDerating, True, True, False)
        OPT_EffDerating_EffSameAsHead.Checked = True
        OPT_EffDerating_EffSameAsHead_CheckedChanged(OPT_EffDerating_EffSameAsHead, New System.EventArgs)
        LBL_4CMViscosityCorrectionNote.Visible = False
        BTN_Help_4CMEfficiencyDerating.Visible = False
      Case GlobalDeclarations.SlurryDerateMethodEnum.SlurryDerateMethod4CMHI
        EnableControlsInContainer(Me, FRM_DeratingData, True, True, False)
        EnableControlsInContainer(Me, FRM_UserDeratingFactors, False, False, True)
        LBL_DeratePercentFines.Enabled = False
        LBL_DeratePercentFinesUnits.Enabled = False
        EnableTextBox(TXT_DeratePercentFines, False, True, True)
        If OPT_Category_Centrifugal.Checked And Not OPT_Type_Sizing.Checked Then
          OPT_DeratingImpellerLink_LinkToPumpCurve.Enabled = True
        Else
          OPT_DeratingImpellerLink_LinkToPumpCurve.Enabled = False
          OPT_DeratingImpellerLink_Specify.Checked = True
        End If
        If GetOption(FRM_DeratingData, -1) < 0 Then
          OPT_DeratingImpellerLink_LinkToPumpCurve.Checked = True
        End If
        ' For 4CMHI the efficiency-derating choice is not reset to Same As Head, so the user's
        ' earlier choice survives. The viscosity note and its help button are shown only for this
        ' method.
        EnableControlsInContainer(Me, FRM_EffDerating, True, True, False)
        LBL_4CMViscosityCorrectionNote.Visible = True
        BTN_Help_4CMEfficiencyDerating.Visible = True
      Case GlobalDeclarations.SlurryDerateMethodEnum.SlurryDerateMethodWarman
        EnableControlsInContainer(Me, FRM_DeratingData, True, True, False)
        EnableControlsInContainer(Me, FRM_UserDeratingFactors, False, False, True)
        LBL_DeratePercentFines.Enabled = False
        LBL_DeratePercentFinesUnits.Enabled = False
        EnableTextBox(TXT_DeratePercentFines, False, True, True)
        If OPT_Category_Centrifugal.Checked And Not OPT_Type_Sizing.Checked Then
          OPT_DeratingImpellerLink_LinkToPumpCurve.Enabled = True
        Else
          OPT_DeratingImpellerLink_LinkToPumpCurve.Enabled = False
          OPT_DeratingImpellerLink_Specify.Checked = True
        End If
        If GetOption(FRM_DeratingData, -1) < 0 Then
          OPT_DeratingImpellerLink_LinkToPumpCurve.Checked = True
        End If
        EnableControlsInContainer(Me, FRM_EffDerating, True, True, False)
        OPT_EffDerating_EffSameAsHead.Checked = True
        OPT_EffDerating_EffSameAsHead_CheckedChanged(OPT_EffDerating_EffSameAsHead, New System.EventArgs)
        LBL_4CMViscosityCorrectionNote.Visible = False
        BTN_Help_4CMEfficiencyDerating.Visible = False
      Case GlobalDeclarations.SlurryDerateMethodEnum.SlurryDerateMethodUser
        ' The user method clears and disables the derating data and efficiency frames and enables
        ' only the user factors frame.
        EnableControlsInContainer(Me, FRM_DeratingData, False, False, True)
        ClearOptions(FRM_DeratingData)
        EnableControlsInContainer(Me, FRM_EffDerating, False, False, True)
        EnableControlsInContainer(Me, FRM_UserDeratingFactors, True, True, False)
        LBL_4CMViscosityCorrectionNote.Visible = False
        BTN_Help_4CMEfficiencyDerating.Visible = False
    End Select
    ToggleHighlightTwice()

  End Sub

  Private Sub UpdateLinkedSlurryDeratingFields()
    ' The impeller size box is disabled while it is linked to the pump curve.
    EnableTextBox(TXT_DerateImpellerSize, False, False, True)
    ' AndAlso stops ImpellerDia from being read when the current configuration is Nothing. A
    ' diameter of zero or less counts as undefined.
    If Not FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig) Is Nothing AndAlso FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).ImpellerDia > 0 Then
      HideControlUndefinedIcon(TXT_DerateImpellerSize)
      TXT_DerateImpellerSize.Text = FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).ImpellerDia.ToString
      ' The units combo is set to the index of the configuration's diameter units, so the copied
      ' number is shown in the units it was stored in.
      CMB_DerateImpellerSizeUnits.SelectedIndex = CMB_DerateImpellerSizeUnits.RENVEVIAListGetIndex(FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).ImpellerDiaUnits)
    Else
      ' Without a usable diameter the box is blanked. An undefined icon then points the user
      ' towards a multi-configuration pump curve.
      TXT_DerateImpellerSize.Text = ""
      ShowControlUndefinedIcon(TXT_DerateImpellerSize, Windows.Forms.ArrowDirection.Right, ToolTip1, "Use a pump curve with the multiple configurations option")
    End If
    ' The units combo is disabled on both paths, so linked sizes cannot be re-united by hand.
    CMB_DerateImpellerSizeUnits.Enabled = False
  End Sub

  Private Sub OPT_DeratingImpellerLink_LinkToPumpCurve_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DeratingImpellerLink_LinkToPumpCurve.CheckedChanged
    ' Only the newly checked state copies from the curve. Unchecking leaves the box for Specify to
    ' handle.
    If Not OPT_DeratingImpellerLink_LinkToPumpCurve.Checked Then Return
    UpdateLinkedSlurryDeratingFields()
    ToggleHighlightTwice()
  End Sub

  Private Sub OPT_DeratingImpellerLink_Specify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DeratingImpellerLink_Specify.CheckedChanged
    If Not OPT_DeratingImpellerLink_Specify.Checked Then Return
    LBL_DerateImpellerSize.Enabled = True
    EnableTextBox(TXT_DerateImpellerSize, True, False, False)
    CMB_DerateImpellerSizeUnits.Enabled = True
    ' The undefined icon that the linked path may have shown is removed once the user can type a
    ' size.
    HideControlUndefinedIcon(TXT_DerateImpellerSize)
    With TXT_DerateImpellerSize
      If .Visible And .Enabled Then .Focus()
    End With
    ToggleHighlightTwice()
  End Sub

#End Region ' Slurry Tab

#Region " Pump Curve Tabs "

  Private Sub GRA_Curve_DoubleClick(sender As Object, e As EventArgs)
    ' A double-click on a graph redraws it through the matching update button's handler, but only
    ' while that button is enabled.
    If BTN_UpdateGraph_Pump.Enabled Then BTN_UpdateGraph_Pump_Click(BTN_UpdateGraph_Pump, New EventArgs)
  End Sub

  Private Sub GRA_Efficiency_DoubleClick(sender As Object, e As EventArgs)
    If BTN_UpdateGraph_Efficiency.Enabled Then BTN_UpdateGraph_Efficiency_Click(BTN_UpdateGraph_Efficiency, New EventArgs)
  End Sub

  Private Sub GRA_NPSHR_DoubleClick(sender As Object, e As EventArgs)
    If BTN_UpdateGraph_NPSHR.Enabled Then BTN_UpdateGraph_NPSHR_Click(BTN_UpdateGraph_NPSHR, New EventArgs)
  End Sub

  Private Sub LBL_DownstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
    ' Only the right button shows the pipe tooltip. The MouseUp handler hides it again when that
    ' button is released.
    If e.Button <> Windows.Forms.MouseButtons.Right Then
      Exit Sub
    End If

    Dim DownstreamId As Integer
    Try
      ' The pipe number is parsed from the connected-pipe label, not from the label that was
      ' clicked. Any exception, for example from empty or non-numeric text, is swallowed and no
      ' tooltip appears.
      DownstreamId = CInt(LBL_ConnectedPipe_Downstream.Text)
      globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, DownstreamId, LBL_ConnectedPipe_Downstream, GlobalDeclarations.PopUpConstants.popupSelectData, False)
    Catch ex As Exception
    End Try
  End Sub

  Private Sub LBL_DownstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
    If e.Button <> Windows.Forms.MouseButtons.Right Then
      Exit Sub
    End If

    ' The shared global tooltip is hidden whichever pipe tooltip was shown.
    globalToolTip.Hide()
  End Sub

  Private Sub LBL_UpstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
    If e.Button <> Windows.Forms.MouseButtons.Right Then
      Exit Sub
    End If

    Dim UpstreamId As Integer
    Try
      ' The upstream handler mirrors the downstream one, reading the upstream connected-pipe
      ' label.
      UpstreamId = CInt(LBL_ConnectedPipe_Upstream.Text)
      globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, UpstreamId, LBL_ConnectedPipe_Upstream, GlobalDeclarations.PopUpConstants.popupSelectData, False)
    Catch ex As Exception
    End Try
  End Sub

  Private Sub LBL_UpstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
    If e.Button <> Windows.Forms.MouseButtons.Right Then
      Exit Sub
    End If

    globalToolTip.Hide()
  End Sub

  ''' <summary>
  ''' Right-clicking the connected-pipe label itself shows the same tooltip as right-clicking the
  ''' downstream pipe label.
  ''' </summary>
  Private Sub LBL_ConnectedPipe_Downstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
    If e.Button <> Windows.Forms.MouseButtons.Right Then
      Exit Sub
    End If

    Dim DownstreamId As Integer
    Try
      DownstreamId = CInt(LBL_ConnectedPipe_Downstream.Text)
      ' The label text is converted again inside the call, so both conversions must succeed before
      ' the tooltip is shown.
      globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, GlobalDeclarations.PopUpConstants.popupSelectData, False)
    Catch ex As Exception
    End Try
  End Sub

  Private Sub LBL_ConnectedPipe_Downstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
    If e.Button <> Windows.Forms.MouseButtons.Right Then
      Exit Sub
    End If

    globalToolTip.Hide()
  End Sub

#End Region

#End Region

End Class
