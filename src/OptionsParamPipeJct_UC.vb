''' <summary>
''' A settings panel that shows the stored pipe, junction, tank, control valve and design-factor
''' defaults from ParameterData, and enables or disables the default-elevation inputs to match the
''' chosen elevation option. On load it adjusts the layout, copies each stored value into its
''' control, and hides the heat-transfer factor at the higher complexity levels. The three elevation
''' radio-button handlers switch the elevation text box and units combo on or off.
''' </summary>
Friend Class OptionsParamPipeJct_UC
    Private Sub OptionsParamPipeJct_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
        FRM_ReservoirElevDepth.Visible = False
        LBL_DesignFactorPump.Text = "Co&mp./Fan Added Pressure:"
        ' The control valve frame moves up into the space left by the hidden reservoir frame.
        FRM_ControlValveFailure.Top = FRM_ReservoirElevDepth.Top

        LoadOptionsParamPipeJct()

        ' This is true when ComplexityLevel is Full or above. The heat-transfer factor is then
        ' hidden, and its text is forced to 1.
        If Not ComplexityLevel < Enums.eComplexityLevel.Full Then
            LBL_DesignFactorHeatTransfer.Visible = False
            TXT_DesignFactorHeatTransfer.Visible = False
            TXT_DesignFactorHeatTransfer.Text = "1"
        End If

    End Sub
    Private Sub LoadOptionsParamPipeJct()

        With ParameterData
            ' Only -1 counts as checked. Every other value clears the box.
            If .UseLastPipeAsDefault = -1 Then
                CHK_UseLastPipeData.Checked = True
            Else
                CHK_UseLastPipeData.Checked = False
            End If

            Pipe_Mod.LoadPipeMaterialsIntoList(CMB_DefaultMaterial, True, False, False)
            ' Index 0 is selected first, so the list still has a selection when the stored
            ' material is empty.
            CMB_DefaultMaterial.SelectedIndex = 0

            If EmptyString(.DefaultMaterial) = False Then Change_ComboBox_ListIndex(CMB_DefaultMaterial, .DefaultMaterial, False, False, False)
            Load_Roughness_Text(CMB_RoughnessType)
            CMB_RoughnessType.SelectedIndex = CMB_RoughnessType.RENVEVIAListGetIndex(.LossType)

            Load_Length_Units(CMB_DefaultElevationUnits)

            ' A stored -1 becomes 1 before the Select. A value outside the three cases leaves no
            ' elevation option checked.
            If .ElevationSpecified = -1 Then .ElevationSpecified = 1
            Select Case .ElevationSpecified
                Case Enums.eSpecifiedUnspecified.Unspecified
                    OPT_ElevationSpecified_Unspecified.Checked = True
                Case Enums.eSpecifiedUnspecified.Specified
                    OPT_ElevationSpecified_Specified.Checked = True
                Case Enums.eSpecifiedUnspecified.UseMostRecent
                    OPT_ElevationSpecified_UseMostRecent.Checked = True
            End Select

            ' The elevation is filled in only for Specified. If its stored units can't be
            ' selected, the number is cleared rather than shown against the wrong units.
            If .ElevationSpecified = Enums.eSpecifiedUnspecified.Specified Then
                TXT_DefaultElevation.Text = ToSTR(.DefaultElevation)
                If Change_ComboBox_ListIndex(CMB_DefaultElevationUnits, .DefaultElevationUnits, False, False, False) = False Then
                    TXT_DefaultElevation.Text = ""
                End If
            End If

            ' Every value other than Depth selects the elevation option.
            Select Case .TankDefaultUseElevation
                Case Enums.eElevationDepth.Depth
                    OPT_TankDepth.Checked = True
                Case Else
                    OPT_TankElevation.Checked = True
            End Select

            If .ControlValveDefaultAlwaysControl = True Then
                CHK_CVAlwaysContol.Checked = True
            Else
                CHK_CVAlwaysContol.Checked = False
            End If

            TXT_DesignFactorPipe.Text = ToSTR(.DesignFactorPipe)
            TXT_DesignFactorPipeLosses.Text = ToSTR(.DesignFactorPipeLosses)
            TXT_DesignFactorJct.Text = ToSTR(.DesignFactorJct)
            TXT_DesignFactorPump.Text = ToSTR(.DesignFactorPump)
            TXT_DesignFactorHeatTransfer.Text = ToSTR(.DesignFactorHeatTransfer)

        End With
    End Sub
   
   
    ''' <summary>
    ''' Runs on any change of this button's state without testing Checked. It enables the elevation
    ''' inputs and reloads the units list.
    ''' </summary>
    Private Sub OPT_ElevationSpecified_Specified_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ElevationSpecified_Specified.CheckedChanged
        EnableTextBox(TXT_DefaultElevation, True, False, False)
        CMB_DefaultElevationUnits.Enabled = True
        Load_Length_Units(CMB_DefaultElevationUnits)
    End Sub
    Private Sub OPT_ElevationSpecified_UseMostRecent_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ElevationSpecified_UseMostRecent.CheckedChanged
        EnableTextBox(TXT_DefaultElevation, False, True, True)

        CMB_DefaultElevationUnits.Enabled = False
        ' The Bind calls are skipped until the units list has been loaded.
        If CMB_DefaultElevationUnits.RENVEVIAList IsNot Nothing Then
            CMB_DefaultElevationUnits.BindStart()
            CMB_DefaultElevationUnits.BindEnd()
        End If
    End Sub
    Private Sub OPT_ElevationSpecified_Unspecified_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ElevationSpecified_Unspecified.CheckedChanged
        EnableTextBox(TXT_DefaultElevation, False, True, True)
        CMB_DefaultElevationUnits.Enabled = False
        If CMB_DefaultElevationUnits.RENVEVIAList IsNot Nothing Then
            CMB_DefaultElevationUnits.BindStart()
            CMB_DefaultElevationUnits.BindEnd()
        End If
    End Sub

End Class
