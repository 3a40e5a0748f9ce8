' Positions a filling/draining interface along the pipe drawing, keeps the interface labels and
' unit lists in step with the chosen location type, switches the form between ordinary pipe and
' junction-connector modes, and lays out the fittings section as either a K-factor list or an
' equivalent-length grid. The radio and combo handlers for filling/draining all end in
' UpdatePipeFillingInterface, so any change to phase order, location type or value redraws the
' interface. ComputeInterfaceImageLocation and GetMaximumFillingDrainingInterfaceLocation use the
' same unit families (22 percent, 0 length, 2 volume) that UpdateFillingInterfaceLabels loads into
' the units combo. Option Compare Text makes string comparisons here, such as the "0" length test,
' case-insensitive.
Option Compare Text
Imports System.Math

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

    'InterfaceLocation is set to the origin or end point if the user specifies a location outside the pipe.
    Private Sub ComputeInterfaceImageLocation(ByRef InterfaceLocation As Point,
                                              ByVal Origin As Point,
                                              ByVal EndPipePoint As Point)
        ' X is recomputed only when the interface option is selected; otherwise the point passed
        ' in is kept and only clamped below, and any case whose inputs fail to parse also leaves X
        ' unchanged.
        If OPT_FillingDraining_Interface.Checked Then
            Select Case CMB_FillingDraining_InterfaceLocationType.SelectedValue
                Case fillingInterfaceTypeEnum.fillingInterfaceTypePercentFull
                    ' The percentage times its unit's decimal factor gives the filled fraction of
                    ' the drawn span; for example, if the value converts to 0.4 and the pipe is
                    ' drawn from X 100 to X 300, X becomes 100 + Round(200 * 0.4) = 180.
                    If IsNumeric(TXT_FillingDraining_InterfaceLocation.Text) And IsUnitsInFamily(22, CMB_FillingDraining_InterfaceLocationUnits.Text) Then
                        InterfaceLocation.X = Origin.X + Round((EndPipePoint.X - Origin.X) * CDbl(TXT_FillingDraining_InterfaceLocation.Text) * Convert_To_Decimal(CMB_FillingDraining_InterfaceLocationUnits.Text))
                    End If
                Case fillingInterfaceTypeEnum.fillingInterfaceTypeLength
                    If IsNumeric(TXT_FillingDraining_InterfaceLocation.Text) And IsNumeric(TXT_Length.Text) And IsUnitsInFamily(0, CMB_FillingDraining_InterfaceLocationUnits.Text) Then
                        ' A zero total length is skipped so the division below cannot be by zero,
                        ' leaving X as it was.
                        If CDbl(TXT_Length.Text) * Convert_To_Feet(CMB_Length.Text) <> 0 Then
                            ' Interface length over pipe length, both in feet, gives the fraction;
                            ' for a 100 ft pipe, a 25 ft interface and a 200-pixel span, X moves
                            ' 50 pixels past the origin.
                            InterfaceLocation.X = Origin.X + Round((EndPipePoint.X - Origin.X) * CDbl(TXT_FillingDraining_InterfaceLocation.Text) * Convert_To_Feet(CMB_FillingDraining_InterfaceLocationUnits.Text) / (CDbl(TXT_Length.Text) * Convert_To_Feet(CMB_Length.Text)))
                        End If
                    End If
                Case fillingInterfaceTypeEnum.fillingInterfaceTypeVolume
                    If IsNumeric(TXT_FillingDraining_InterfaceLocation.Text) And IsNumeric(TXT_Length.Text) And IsNumeric(TXT_InnerDiameter.Text) And IsUnitsInFamily(2, CMB_FillingDraining_InterfaceLocationUnits.Text) Then
                        ' Only the length is tested for zero here; the diameter enters the divisor
                        ' through the squared term.
                        If CDbl(TXT_Length.Text) * Convert_To_Feet(CMB_Length.Text) <> 0 Then
                            ' Dividing the interface volume by L * PI * D^2 / 4, the full pipe
                            ' volume in cubic feet, gives the fraction; with L = 100 ft and D = 1
                            ' ft the pipe holds about 78.54 ft³, so 39.27 ft³ puts the interface
                            ' at the midpoint.
                            InterfaceLocation.X = Origin.X + Round((EndPipePoint.X - Origin.X) * CDbl(TXT_FillingDraining_InterfaceLocation.Text) * Convert_To_Feet_Cubed(CMB_FillingDraining_InterfaceLocationUnits.Text) * 4 / (CDbl(TXT_Length.Text) * Convert_To_Feet(CMB_Length.Text) * PI * (CDbl(TXT_InnerDiameter.Text) * Convert_To_Feet(CMB_InnerDiameterUnits.Text)) ^ 2))
                        End If
                    End If
            End Select
        End If

        ' Values past either end snap to the whole end point, Y included, so the interface is
        ' never drawn outside the pipe.
        If InterfaceLocation.X > EndPipePoint.X Then
            InterfaceLocation = EndPipePoint
        ElseIf InterfaceLocation.X < Origin.X Then
            InterfaceLocation = Origin
        End If

    End Sub

    ''' <summary>
    ''' Switches the form between junction-connector mode, where length and the loss, heat, alert,
    ''' optional and fluid tabs do not apply, and normal pipe mode, restoring material-based data
    ''' when leaving connector mode.
    ''' </summary>
    Private Sub CHK_IsJctConnector_CheckedChanged(sender As Object, e As EventArgs)

        If CHK_IsJctConnector.Checked Then  ' If we click is a jct connector, set equal to true, and make some tabs invisible

            FormPipeObj.isJctConnector = True
            LBL_JctConnectorInfo.Visible = True

            TAB_FittingsAndLosses.TabVisible = False
            TAB_HeatTransfer.TabVisible = False
            TAB_DesignAlerts.TabVisible = False
            TAB_Optional.TabVisible = False
            TAB_FluidProperties.TabVisible = False
            FRM_Wavespeed.Visible = False
            FRM_Friction.Visible = False
            LBL_DisableInfo_FrictionModel.Visible = False
            CHK_Scaling.Visible = False
            TXT_ScalingFactor.Visible = False
            LBL_Scaling2.Visible = False
            ' In connector mode, whether the pipe appears in model data and output follows the
            ' global ShowJctConnectors preferences instead of being forced on.
            If ComponentData.MDPref.ShowJctConnectors Then
                FormPipeObj.ShowInModelData = True
            Else
                FormPipeObj.ShowInModelData = False
            End If

            If ComponentData.OutputData.ShowJctConnectors Then
                FormPipeObj.ShowInOutput = True
            Else
                FormPipeObj.ShowInOutput = False
            End If
            ' The length is cleared and locked because a connector has no length of its own.
            TXT_Length.Text = ""
            TXT_Length.Enabled = False
            CMB_Length.Enabled = False

        Else    'If we uncheck box, restore the length and the tabs


            ' Restoration runs only if the stored pipe at CurrentPipeIndex was a connector, so
            ' unchecking a box that was just checked on this form does not redo material loading.
            If PipeObj(CurrentPipeIndex).isJctConnector Then
                ' The snapshot is taken before the material handler runs so that whatever
                ' CopyMeFromMST carries can be copied back over the handler's changes afterwards.
                Dim TempPipeObj As New Pipe_Cls
                'Copy form pipe object over to tempsteelpipe object
                TempPipeObj.CopyMeFromMST(FormPipeObj, False)
                'checked changed event called after material is changed
                CMB_Material_SelectedIndexChanged(sender, e)
                'Now copy the MSTDirty back into the formpipeobject
                FormPipeObj.CopyMeFromMST(TempPipeObj, False)

                'If we are using a custom friction object, switch back to that now
                FormPipeObj.RoughnessType = TempPipeObj.RoughnessType

                ' Reloads the material and friction controls from FormPipeObj after the copy-back
                ' and roughness restore, so the form shows the restored data.
                LoadMSTandFrictionData(FormPipeObj, True, 0)

            End If

            FormPipeObj.isJctConnector = False
            LBL_JctConnectorInfo.Visible = False

            ' FluidProperties and FRM_Wavespeed, hidden when entering connector mode, are not
            ' re-shown in this branch.
            TAB_FittingsAndLosses.TabVisible = True
            TAB_HeatTransfer.TabVisible = True
            TAB_DesignAlerts.TabVisible = True
            TAB_Optional.TabVisible = True

            FRM_Friction.Visible = True
            ' The disabled-friction note is shown only when the friction frame itself is disabled.
            If Not FRM_Friction.Enabled Then LBL_DisableInfo_FrictionModel.Visible = True

            CHK_Scaling.Visible = True
            TXT_ScalingFactor.Visible = True
            LBL_Scaling2.Visible = True

            ' Outside connector mode the pipe always appears in model data and output, regardless
            ' of the connector preferences.
            FormPipeObj.ShowInModelData = True
            FormPipeObj.ShowInOutput = True

            ' A zero total length is shown as an empty box rather than "0".
            If FormPipeObj.LengthTotal.ToString() = "0" Then
                TXT_Length.Text = ""
            Else
                TXT_Length.Text = FormPipeObj.LengthTotal.ToString()
            End If
            TXT_Length.Enabled = True
            CMB_Length.Enabled = True


        End If

        ' When highlighting is active it is toggled twice, so it is re-run over the controls whose
        ' visibility just changed.
        If HighlightOn Then ToggleHighlightTwice()

    End Sub

    Private Sub FRM_TemperatureOverride_CheckedChanged()
        If HighlightOn Then ToggleHighlightTwice()
    End Sub

    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        ' Opens the help entry for layers settings that have moved.
        HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub

#Region "Pipe Fittings"
    Private Sub TGL_ShowEquivLengths_Toggled(sender As Object, e As EventArgs)
        ' Re-lays out the fittings section each time the K-factor/equivalent-length toggle
        ' changes.
        ArrangeFittings()
    End Sub


#End Region

#Region "PipeFillingDraining"
    ''' <summary>
    ''' Selecting the interface option enables its frame and fills in defaults for anything unset:
    ''' liquid-gas order, the first location type and ambient-pressure/liquid-temperature initial
    ''' gas, then redraws.
    ''' </summary>
    Private Sub OPT_Interface_CheckedChanged(sender As Object, e As EventArgs)

        If OPT_FillingDraining_Interface.Checked Then
            EnableControlsInContainer(Me, FRM_FillingDraining_InterfaceSettings, True, False, True)

            If Not (OPT_FillingDraining_LiquidGasInterface.Checked Or OPT_FillingDraining_GasLiquidInterface.Checked) Then
                OPT_FillingDraining_LiquidGasInterface.Checked = True
            End If

            If CMB_FillingDraining_InterfaceLocationType.SelectedIndex = -1 Then
                ' RENVEVIAListGetIndex(0) supplies the index used as the default location type
                ' when none is selected.
                CMB_FillingDraining_InterfaceLocationType.SelectedIndex = (CMB_FillingDraining_InterfaceLocationType.RENVEVIAListGetIndex(0))
            End If

            UpdatePipeFillingInterface()
            FRM_FillingDraining_InitialGasConditions.Visible = True
            If Not OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.Checked And Not OPT_FillingDraining_InitialGasPressure_UserSpecified.Checked Then
                OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.Checked = True
            End If

            If Not OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.Checked And Not OPT_FillingDraining_InitialGasTemperature_UserSpecified.Checked Then
                OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.Checked = True
            End If
        Else
            ' Unchecking only disables the interface frame; the initial gas frame keeps the
            ' visibility it had.
            EnableControlsInContainer(Me, FRM_FillingDraining_InterfaceSettings, False, False, True)
        End If
    End Sub


    Private Sub OPT_LiquidFull_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_FillingDraining_LiquidFull.Checked Then
            UpdatePipeFillingInterface()
            ' A liquid-full pipe has no initial gas, so its conditions frame is hidden.
            FRM_FillingDraining_InitialGasConditions.Visible = False
        End If
    End Sub

    Private Sub OPT_GasFull_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_FillingDraining_GasFull.Checked Then
            UpdatePipeFillingInterface()
            FRM_FillingDraining_InitialGasConditions.Visible = True
            ' Defaults are set only when neither radio in a pair is checked, so earlier user
            ' choices survive switching between options.
            If Not OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.Checked And Not OPT_FillingDraining_InitialGasPressure_UserSpecified.Checked Then
                OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.Checked = True
            End If

            If Not OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.Checked And Not OPT_FillingDraining_InitialGasTemperature_UserSpecified.Checked Then
                OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.Checked = True
            End If

        End If
    End Sub

    Private Sub OPT_LiquidGas_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FillingDraining_LiquidGasInterface.CheckedChanged
        ' This handler and OPT_FillingDraining_LiquidGasInterface_CheckedChanged are both attached
        ' to the same event, so one change runs both.
        If OPT_FillingDraining_LiquidGasInterface.Checked Then UpdatePipeFillingInterface()
    End Sub

    Private Sub OPT_GasLiquid_CheckedChanged(sender As Object, e As EventArgs)

        ' Acts only on the checked side, since CheckedChanged also fires on the radio being
        ' cleared.
        If OPT_FillingDraining_GasLiquidInterface.Checked Then UpdatePipeFillingInterface()

    End Sub

    Private Sub CMB_FillingDraining_InterfaceLocationType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_FillingDraining_InterfaceLocationType.SelectedIndexChanged
        ' Labels and the unit list are refreshed first so the redraw reads the value with units of
        ' the new family.
        UpdateFillingInterfaceLabels()
        UpdatePipeFillingInterface()
    End Sub

    Private Sub OPT_FillingDraining_LiquidGasInterface_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FillingDraining_LiquidGasInterface.CheckedChanged
        ' Passes False so the unit list and its selection are kept and only the Liquid/Gas prefix
        ' of the label changes; this runs on both check and uncheck.
        UpdateFillingInterfaceLabels(False)
        UpdatePipeFillingInterface()
    End Sub

    'Changes the Filling Interface Location labels...ie from Length: to Volume:
    'Assumes that a Filling Interface Location type is selected!
    Private Sub UpdateFillingInterfaceLabels(Optional ByVal ReloadUnits As Boolean = True)
        ' str starts as Nothing; if neither order radio is checked, concatenation treats it as
        ' empty and the label is just the type suffix.
        Dim str As String

        If OPT_FillingDraining_LiquidGasInterface.Checked Then
            str = "Liquid "
        ElseIf OPT_FillingDraining_GasLiquidInterface.Checked Then
            str = "Gas "
        End If

        ' With no type selected no case matches, and the label is only the prefix.
        Select Case CMB_FillingDraining_InterfaceLocationType.SelectedValue
            Case fillingInterfaceTypeEnum.fillingInterfaceTypePercentFull
                ' Reloading the units combo with family 22, 0 or 2 keeps the selected unit
                ' consistent with the checks made when positioning the interface and computing its
                ' maximum.
                If ReloadUnits Then LoadUnitsInCombo(CMB_FillingDraining_InterfaceLocationUnits, 22)
                str = str & "Percentage:"
            Case fillingInterfaceTypeEnum.fillingInterfaceTypeLength
                If ReloadUnits Then LoadUnitsInCombo(CMB_FillingDraining_InterfaceLocationUnits, 0)
                str = str & "Length:"
            Case fillingInterfaceTypeEnum.fillingInterfaceTypeVolume
                If ReloadUnits Then LoadUnitsInCombo(CMB_FillingDraining_InterfaceLocationUnits, 2)
                str = str & "Volume:"
        End Select
        LBL_FillingDraining_InterfaceLocation.Text = str
    End Sub
#End Region


    'Rearranges the fittings section to account for the user selecting to show all equivalent lengths, or just show the K factors
    Private Sub ArrangeFittings()

        Dim ShowEquivalentLengthsEnabled As Boolean = False
        Dim FathomCommand As String = ""
        ' The equivalent-length toggle and its two labels are offered only when GetAppNumber
        ' returns 1.
        If GetAppNumber(FathomCommand) = 1 Then
            ShowEquivalentLengthsEnabled = True
        End If

        If ShowEquivalentLengthsEnabled Then
            LBL_UseKFactors.Visible = True
            LBL_UseKFactors.Location = New Point(20, 18)
            TGL_ShowEquivLengths.Visible = True
            TGL_ShowEquivLengths.Location = New Point(LBL_UseKFactors.Right + 5, LBL_UseKFactors.Top - 3)
            LBL_UseEquivalentLengths.Visible = True
            LBL_UseEquivalentLengths.Location = New Point(TGL_ShowEquivLengths.Right + 5, LBL_UseKFactors.Top)
        Else
            LBL_UseKFactors.Visible = False
            ' When the toggle row is hidden the K-factor label is moved to Y 0, and every other
            ' control is placed relative to it, so the section shifts up.
            LBL_UseKFactors.Location = New Point(20, 0)
            TGL_ShowEquivLengths.Visible = False
            LBL_UseEquivalentLengths.Visible = False
        End If
        ' The toggle's IsOn state picks the layout even when the toggle itself is hidden; in both
        ' layouts the title sits 20 pixels under the toggle row and the list or grid hangs from
        ' the title.
        If TGL_ShowEquivLengths.IsOn Then
            LBL_ComponentTitle.Text = "Fitting Equivalent Lengths:"
            LBL_ComponentTitle.Location = New Point(LBL_UseKFactors.Left, LBL_UseKFactors.Bottom + 20)

            LST_Summary.Visible = False
            GRD_Equivalent_Lengths.Visible = True
            GRD_Equivalent_Lengths.Location = New Point(LBL_ComponentTitle.Left, LBL_ComponentTitle.Bottom)
            ' The grid is set up after being positioned, with the K-factor column titles hidden
            ' below.
            SetupPipeEquivLengthGrid()

            LBL_KTitle.Visible = False
            LBL_TotalKTitle.Visible = False
            LBL_QuantityTitle.Visible = False

            CMB_EquivLengthUnits.Visible = True
            ' The units combo is right-aligned with the grid on the toggle row, and its label is
            ' placed to its left.
            CMB_EquivLengthUnits.Location = New Point(GRD_Equivalent_Lengths.Right - CMB_EquivLengthUnits.Width, LBL_UseKFactors.Top - 4)

            LBL_EquivLengthUnits.Visible = True
            LBL_EquivLengthUnits.Location = New Point(CMB_EquivLengthUnits.Left - LBL_EquivLengthUnits.Width - 5, LBL_UseKFactors.Top)

            BTN_ClearAllEquivLength.Visible = True
            BTN_ClearAllEquivLength.Location = New Point(GRD_Equivalent_Lengths.Left, GRD_Equivalent_Lengths.Bottom + 10)

            FRM_Abbreviations.Visible = False

            TXT_TotalK.Visible = False
            TXT_EquivLength_Total.Visible = True
            TXT_EquivLength_Total.Location = New Point(GRD_Equivalent_Lengths.Right - TXT_EquivLength_Total.Width, GRD_Equivalent_Lengths.Bottom + 10)
            ' The computed totals are passed False to EnableTextBox here, while TXT_TotalK in the
            ' K-factor layout gets True.
            EnableTextBox(TXT_EquivLength_Total, False, False, False)

            LBL_TotalHeader.Text = "Total Fitting Equivalent Length:"
            LBL_TotalHeader.Visible = True
            LBL_TotalHeader.Location = New Point(TXT_EquivLength_Total.Left - LBL_TotalHeader.Width - 5, TXT_EquivLength_Total.Top + 5)

            LBL_EquivLength_Units.Visible = True
            ' Each unit label copies the combo text; CMB_EquivLengthUnits_SelectedIndexChanged
            ' keeps all three in step afterwards.
            LBL_EquivLength_Units.Text = CMB_EquivLengthUnits.Text
            LBL_EquivLength_Units.Location = New Point(TXT_EquivLength_Total.Right + 5, LBL_TotalHeader.Top)


            BTN_Losses.Visible = False 'This is the Change button for the K Factors
            TXT_EquivLength_User.Visible = True
            ' Total, user and adjusted-total boxes stack under the grid with 5-pixel gaps, each
            ' label to the left and unit label to the right.
            TXT_EquivLength_User.Location = New Point(TXT_EquivLength_Total.Left, TXT_EquivLength_Total.Bottom + 5)
            LBL_EquivLength_User.Visible = True
            LBL_EquivLength_User.Location = New Point(TXT_EquivLength_User.Left - LBL_EquivLength_User.Width - 5, TXT_EquivLength_User.Top + 5)
            LBL_EquivLength_User_Units.Visible = True
            LBL_EquivLength_User_Units.Text = CMB_EquivLengthUnits.Text
            LBL_EquivLength_User_Units.Location = New Point(TXT_EquivLength_User.Right + 5, LBL_EquivLength_User.Top)

            TXT_EquivLength_TotalAdj.Visible = True
            TXT_EquivLength_TotalAdj.Location = New Point(TXT_EquivLength_Total.Left, TXT_EquivLength_User.Bottom + 5)
            EnableTextBox(TXT_EquivLength_TotalAdj, False, False, False)

            LBL_EquivLength_TotalAdj.Visible = True
            LBL_EquivLength_TotalAdj.Location = New Point(TXT_EquivLength_TotalAdj.Left - LBL_EquivLength_TotalAdj.Width - 5, TXT_EquivLength_TotalAdj.Top + 5)
            LBL_EquivLength_TotalAdj_Units.Visible = True
            LBL_EquivLength_TotalAdj_Units.Text = CMB_EquivLengthUnits.Text
            LBL_EquivLength_TotalAdj_Units.Location = New Point(TXT_EquivLength_TotalAdj.Right + 5, LBL_EquivLength_TotalAdj.Top)
        Else

            ' The doubled ampersand shows a literal "&", because a single one marks a mnemonic, as
            ' in "Total &K Factor:" below, where K becomes the access key.
            LBL_ComponentTitle.Text = "All Fittings && Losses in Pipe:"
            LBL_ComponentTitle.Location = New Point(LBL_UseKFactors.Left, LBL_UseKFactors.Bottom + 20)

            LST_Summary.Visible = True
            LST_Summary.Location = New Point(LBL_ComponentTitle.Left, LBL_ComponentTitle.Bottom)

            GRD_Equivalent_Lengths.Visible = False

            LBL_KTitle.Visible = True
            ' Column titles sit at fixed offsets of 190, 140 and 70 pixels left of the list's
            ' right edge, over the K, quantity and total-K columns.
            LBL_KTitle.Location = New Point(LST_Summary.Right - 190, LBL_ComponentTitle.Top)
            LBL_QuantityTitle.Visible = True
            LBL_QuantityTitle.Location = New Point(LST_Summary.Right - 140, LBL_ComponentTitle.Top)
            LBL_TotalKTitle.Visible = True
            LBL_TotalKTitle.Location = New Point(LST_Summary.Right - 70, LBL_ComponentTitle.Top)

            CMB_EquivLengthUnits.Visible = False
            LBL_EquivLengthUnits.Visible = False
            BTN_ClearAllEquivLength.Visible = False

            FRM_Abbreviations.Visible = True
            FRM_Abbreviations.Location = New Point(LST_Summary.Left, LST_Summary.Bottom + 10)

            TXT_TotalK.Visible = True
            TXT_TotalK.Location = New Point(LST_Summary.Right - TXT_TotalK.Width, LST_Summary.Bottom + 10)
            EnableTextBox(TXT_TotalK, True, False, False)
            TXT_EquivLength_Total.Visible = False

            LBL_TotalHeader.Text = "Total &K Factor:"
            LBL_TotalHeader.Visible = True
            LBL_TotalHeader.Location = New Point(TXT_TotalK.Left - LBL_TotalHeader.Width - 5, TXT_TotalK.Top + 5)

            LBL_EquivLength_Units.Visible = False
            BTN_Losses.Visible = True      'This is the Change button for the K Factors
            ' The K-factor Change button sits right-aligned under the total box.
            BTN_Losses.Location = New Point(TXT_TotalK.Right - BTN_Losses.Width, TXT_TotalK.Bottom + 5)


            ' All equivalent-length extras are hidden so they do not overlap the K-factor layout.
            TXT_EquivLength_User.Visible = False
            LBL_EquivLength_User.Visible = False
            LBL_EquivLength_User_Units.Visible = False
            TXT_EquivLength_TotalAdj.Visible = False
            LBL_EquivLength_TotalAdj.Visible = False
            LBL_EquivLength_TotalAdj_Units.Visible = False
        End If
    End Sub

    Private Sub OPT_FillingDraining_InitialGasPressure_UserSpecified_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FillingDraining_InitialGasPressure_UserSpecified.CheckedChanged
        ' Each radio pair enables its value box and units combo only when user-specified is
        ' chosen; only the checked side acts, because the cleared radio fires too.
        If OPT_FillingDraining_InitialGasPressure_UserSpecified.Checked Then
            EnableTextBox(TXT_FillingDraining_InitialGasPressure_UserSpecified, True, True, True)
            CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.Enabled = True
        End If
    End Sub

    Private Sub OPT_FillingDraining_InitialGasPressure_UseAmbientPressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.CheckedChanged
        If OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.Checked Then
            ' Ambient pressure is chosen, so the user value box and its units are disabled.
            CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.Enabled = False
            EnableTextBox(TXT_FillingDraining_InitialGasPressure_UserSpecified, False, True, True)
        End If
    End Sub


    Private Sub OPT_FillingDraining_InitialGasTemperature_UserSpecified_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FillingDraining_InitialGasTemperature_UserSpecified.CheckedChanged
        If OPT_FillingDraining_InitialGasTemperature_UserSpecified.Checked Then
            EnableTextBox(TXT_FillingDraining_InitialGasTemperature_UserSpecified, True, True, True)
            CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.Enabled = True
        End If
    End Sub

    Private Sub OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.CheckedChanged
        If OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.Checked Then
            ' Gas temperature follows the liquid, so the user value box and its units are
            ' disabled.
            CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.Enabled = False
            EnableTextBox(TXT_FillingDraining_InitialGasTemperature_UserSpecified, False, True, True)
        End If
    End Sub

    Private Sub CMB_EquivLengthUnits_SelectedIndexChanged(sender As Object, e As EventArgs)
        LBL_EquivLength_Units.Text = CMB_EquivLengthUnits.Text
        LBL_EquivLength_User_Units.Text = CMB_EquivLengthUnits.Text
        LBL_EquivLength_TotalAdj_Units.Text = CMB_EquivLengthUnits.Text
        ' Equivalent lengths are recomputed only when not loading, so filling the combo during
        ' load does not trigger an update.
        If Not LoadFlag Then Update_Pipe_EquivLengths_In_Form()
    End Sub

    Private Sub TXT_InterfaceLocation_TextChanged(sender As Object, e As EventArgs)

        ' Redraws on every text change, including partial or non-numeric input, which the
        ' positioning checks skip.
        UpdatePipeFillingInterface()

    End Sub

    'Finds the maximum allowed location of filling/draining interfaces...same as pipe length
    Private Function GetMaximumFillingDrainingInterfaceLocation(ByVal InterfaceLocationType As Integer) As Single
        ' Returns the pipe's full extent in the currently selected interface units and falls back
        ' to 100 whenever an input fails to parse, is negative, or has units outside the expected
        ' family.
        Dim PipeLength As Single
        Select Case InterfaceLocationType
            Case fillingInterfaceTypeEnum.fillingInterfaceTypePercentFull
                If Not IsUnitsInFamily(22, CMB_FillingDraining_InterfaceLocationUnits.Text) Then Return 100.0
                ' One hundred percent is converted to a decimal and then into the selected
                ' percent-family unit.
                Return 100.0 * Convert_To_Decimal("Percent") * Convert_From_decimal(CStr(CMB_FillingDraining_InterfaceLocationUnits.Text))
            Case fillingInterfaceTypeEnum.fillingInterfaceTypeLength
                ' A zero length is accepted and yields a maximum of 0; only unparsable or negative
                ' lengths fall back.
                If Not Single.TryParse(TXT_Length.Text, PipeLength) OrElse PipeLength < 0 Then Return 100
                If Not IsUnitsInFamily(0, CMB_FillingDraining_InterfaceLocationUnits.Text) Then Return 100
                If Not UnitsExist(CMB_Length.Text) Or Not UnitsExist(CMB_FillingDraining_InterfaceLocationUnits.Text) Then Return 100.0 'Converting with no units gives incorrect results.
                ' The pipe length goes to feet, then into the interface units; a 10 ft pipe with
                ' inches selected gives 10 * 1 * 12 = 120.
                Return (PipeLength * Convert_To_Feet(CMB_Length.Text)) * Convert_From_Feet(CMB_FillingDraining_InterfaceLocationUnits.Text)
            Case fillingInterfaceTypeEnum.fillingInterfaceTypeVolume
                Dim PipeDiameter As Single
                If Not Single.TryParse(TXT_Length.Text, PipeLength) OrElse PipeLength < 0 Then Return 100
                If Not Single.TryParse(TXT_InnerDiameter.Text, PipeDiameter) OrElse PipeDiameter < 0 Then Return 100
                If Not IsUnitsInFamily(2, CMB_FillingDraining_InterfaceLocationUnits.Text) Then Return 100
                ' All three unit names must exist; the full volume L * PI * D^2 / 4 in cubic feet
                ' is then converted, e.g. 100 ft by 1 ft gives about 78.54 ft³.
                If UnitsExist(CMB_Length.Text) And UnitsExist(CMB_FillingDraining_InterfaceLocationUnits.Text) And UnitsExist(CMB_InnerDiameterUnits.Text) Then 'Converting with no units gives incorrect results.
                    Return CSng(PipeLength * Convert_To_Feet(CMB_Length.Text) * PI * (PipeDiameter * Convert_To_Feet(CMB_InnerDiameterUnits.Text)) ^ 2 / 4 * Convert_From_Feet_Cubed(CMB_FillingDraining_InterfaceLocationUnits.Text))
                Else
                    Return 100
                End If
            Case Else
                ' Any other location type value, such as no selection, also falls back to 100.
                Return 100
        End Select
    End Function

End Class
