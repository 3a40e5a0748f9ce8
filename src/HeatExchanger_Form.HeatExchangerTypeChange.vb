' Handles heat exchanger dialog events. Changing the exchanger type reconfigures which inputs,
' unit lists and panels can be used. The heat-rate button opens a modal curve-fit editor and
' writes accepted data back. The same-as list copies another junction's data, or the parent's,
' into the form. The type handler runs two Select passes over the new type, one for the thermal
' inputs and one for the heat-rate curve and overall-U controls, then stores the type in
' CMB_HeatExchangerType.Tag so the next change knows which type it is leaving. A copy stages data
' in JctObj(0) and reloads the form with LoadFlag set, which the handlers here test to skip
' interactive work; Option Compare Text makes the string comparisons in this file
' case-insensitive.
Option Compare Text

Partial Friend Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form

#Region "Form Variables"

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Runs on every type change, including changes raised while the form loads. LoadFlag only
    ''' gates the custom-value check here and, later, focusing and flashing the heat-rate button.
    ''' </summary>
    Private Sub CMB_HeatExchangerType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_HeatExchangerType.SelectedIndexChanged
        Dim NewHexType As HexEnum
        Dim tempstring As String
        Dim gotit As Boolean

        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)
        ' A negative index means nothing is selected. Leaving here also leaves Tag holding the
        ' previous type.
        If CMB_HeatExchangerType.SelectedIndex < 0 Then Exit Sub

        ' Each list item carries its exchanger type in Value, so the enum comes from the item and
        ' not from its position in the list.
        NewHexType = CType(CMB_HeatExchangerType.SelectedItem.Value, HexEnum)

        ' First pass sets which thermal inputs, units and labels can be used. EnableTextBox is
        ' called with (True, False, False) for inputs being opened and with (False, True, True)
        ' for inputs being closed.
        Select Case NewHexType

            ' Constant heat input leaves only the heat flow value and its units editable. The
            ' secondary-transfer option is cleared and locked, and the secondary fluid frame is
            ' hidden.
            Case HexEnum.HexHeatInConstant

                CHK_HeatTransferSecondary.CheckState = System.Windows.Forms.CheckState.Unchecked
                CHK_HeatTransferSecondary.Enabled = False
                CMB_HeatTransferSecondary.Enabled = False

                LBL_HeatRate.Enabled = True
                EnableTextBox(TXT_Thermal_HeatFlowIn, True, False, False)
                CMB_ThermalUnits_HeatFlowIn.Enabled = True

                EnableTextBox(TXT_Thermal_HeatTransferArea, False, True, True)
                EnableTextBox(TXT_ConstantOverallU, False, True, True)
                EnableTextBox(TXT_Thermal_FlowRate, False, True, True)

                EnableTextBox(TXT_Thermal_SpecificHeat, False, True, True)
                EnableTextBox(TXT_Thermal_InletTemperature, False, True, True)
                EnableTextBox(TXT_Thermal_ControlledOutletTemperature, False, True, True)

                CMB_ThermalUnits_HeatTransferArea.Enabled = False
                CMB_ConstantOverallUUnits.Enabled = False
                CMB_ThermalUnits_FlowRate.Enabled = False
                CMB_ThermalUnits_SpecificHeat.Enabled = False
                CMB_ThermalUnits_InletTemperature.Enabled = False
                CMB_ThermalUnits_ControlledOutletTemperature.Enabled = False

                LBL_ControlTemp.Enabled = False
                LBL_SecondFlowRate.Enabled = False
                LBL_SecondSpecificHeat.Enabled = False
                LBL_SecondInletTemp.Enabled = False
                LBL_SecondArea.Enabled = False
                LBL_ConstantOverallU.Enabled = False

                FRM_SecondaryFluidData.Visible = False

                ' Focus moves only to a box that is both enabled and visible.
                With TXT_Thermal_HeatFlowIn
                    If .Enabled And .Visible Then .Focus()
                End With

            ' The four controlled types share one input box. Its label and its unit family depend
            ' on which quantity is being controlled.
            Case HexEnum.HexControlledDischargeTempStatic, HexEnum.HexControlledDischargeTempStag, HexEnum.HexTemperatureStagRise, HexEnum.HexEnthalpyStagRise

                CHK_HeatTransferSecondary.CheckState = System.Windows.Forms.CheckState.Unchecked
                CHK_HeatTransferSecondary.Enabled = False
                CMB_HeatTransferSecondary.Enabled = False

                LBL_ControlTemp.Enabled = True
                EnableTextBox(TXT_Thermal_ControlledOutletTemperature, True, False, False)
                CMB_ThermalUnits_ControlledOutletTemperature.Enabled = True

                Select Case NewHexType
                    Case HexEnum.HexControlledDischargeTempStatic, HexEnum.HexControlledDischargeTempStag
                        LBL_ControlTemp.Text = "Controll&ed Outlet Temperature:"
                    Case HexEnum.HexTemperatureStagRise
                        LBL_ControlTemp.Text = "Controll&ed Temperature Rise:"
                    Case HexEnum.HexEnthalpyStagRise
                        LBL_ControlTemp.Text = "Controll&ed Enthalpy Rise:"
                End Select

                ' The current unit text is saved before the list is reloaded, so the same unit can
                ' be reselected if the new list contains it.
                tempstring = CMB_ThermalUnits_ControlledOutletTemperature.Text

                ' Each branch reloads the units, then tries the saved unit, then its own
                ' PreferredUnits entry (7, 26 or 21), then the first entry. For example, if the
                ' saved text is not in a freshly loaded enthalpy list, the first lookup returns
                ' False and PreferredUnits(21) is tried next.
                Select Case NewHexType
                    Case HexEnum.HexControlledDischargeTempStatic, HexEnum.HexControlledDischargeTempStag
                        Load_Temperature_Units(CMB_ThermalUnits_ControlledOutletTemperature)
                        gotit = Change_ComboBox_ListIndex(CMB_ThermalUnits_ControlledOutletTemperature, tempstring, False, False, False)
                        If gotit = False Then
                            gotit = Change_ComboBox_ListIndex(CMB_ThermalUnits_ControlledOutletTemperature, ParameterData.PreferredUnits(7), False, False, False)
                            ' Index 0 is set only when the list has entries, so an empty list is
                            ' left with no selection.
                            If gotit = False And CMB_ThermalUnits_ControlledOutletTemperature.RENVEVIAList.Count > 0 Then CMB_ThermalUnits_ControlledOutletTemperature.SelectedIndex = 0
                        End If

                    Case HexEnum.HexTemperatureStagRise
                        Load_Temperature_Units(CMB_ThermalUnits_ControlledOutletTemperature)
                        gotit = Change_ComboBox_ListIndex(CMB_ThermalUnits_ControlledOutletTemperature, tempstring, False, False, False)
                        If gotit = False Then
                            gotit = Change_ComboBox_ListIndex(CMB_ThermalUnits_ControlledOutletTemperature, ParameterData.PreferredUnits(26), False, False, False)
                            If gotit = False And CMB_ThermalUnits_ControlledOutletTemperature.RENVEVIAList.Count > 0 Then _
                                CMB_ThermalUnits_ControlledOutletTemperature.SelectedIndex = 0
                        End If

                    Case HexEnum.HexEnthalpyStagRise
                        Load_Enthalpy_Units(CMB_ThermalUnits_ControlledOutletTemperature)
                        gotit = Change_ComboBox_ListIndex(CMB_ThermalUnits_ControlledOutletTemperature, tempstring, False, False, False)
                        If gotit = False Then
                            gotit = Change_ComboBox_ListIndex(CMB_ThermalUnits_ControlledOutletTemperature, ParameterData.PreferredUnits(21), False, False, False)
                            If gotit = False And CMB_ThermalUnits_ControlledOutletTemperature.RENVEVIAList.Count > 0 Then _
                                CMB_ThermalUnits_ControlledOutletTemperature.SelectedIndex = 0
                        End If
                End Select

                ' Every other thermal input, unit list and label is closed and the secondary frame
                ' is hidden. This is the same as the constant-heat case, except that heat flow is
                ' closed too.
                EnableTextBox(TXT_Thermal_HeatFlowIn, False, True, True)
                EnableTextBox(TXT_Thermal_HeatTransferArea, False, True, True)
                EnableTextBox(TXT_ConstantOverallU, False, True, True)
                EnableTextBox(TXT_Thermal_FlowRate, False, True, True)
                EnableTextBox(TXT_Thermal_SpecificHeat, False, True, True)
                EnableTextBox(TXT_Thermal_InletTemperature, False, True, True)

                CMB_ThermalUnits_HeatFlowIn.Enabled = False
                CMB_ThermalUnits_HeatTransferArea.Enabled = False
                CMB_ConstantOverallUUnits.Enabled = False
                CMB_ThermalUnits_FlowRate.Enabled = False
                CMB_ThermalUnits_SpecificHeat.Enabled = False
                CMB_ThermalUnits_InletTemperature.Enabled = False
                LBL_HeatRate.Enabled = False
                LBL_SecondFlowRate.Enabled = False
                LBL_SecondSpecificHeat.Enabled = False
                LBL_SecondInletTemp.Enabled = False
                LBL_SecondArea.Enabled = False
                LBL_ConstantOverallU.Enabled = False

                FRM_SecondaryFluidData.Visible = False

                With TXT_Thermal_ControlledOutletTemperature
                    If .Enabled And .Visible Then .Focus()
                End With

            ' Shell-and-tube and cross-flow types open the area input and its units. Heat flow in
            ' and the controlled value end up closed.
            Case HexEnum.HexShellOnePassTubeOnePass, HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellOnePassTubeFourPass, HexEnum.HexShellOnePassTubeSixPass, _
                 HexEnum.HexShellTwoPassTubeFourPass, HexEnum.HexShellTwoPassTubeEightPass, HexEnum.HexCounterCrossFlowUnmixed

                EnableTextBox(TXT_Thermal_HeatFlowIn, True, False, False)
                EnableTextBox(TXT_Thermal_HeatTransferArea, True, False, False)
                ' The U value box opens here only when the constant-U option is checked.
                If OPT_ConstantOverallU.Checked = True Then EnableTextBox(TXT_ConstantOverallU, True, False, False)

                CMB_ThermalUnits_HeatTransferArea.Enabled = True
                CMB_ConstantOverallUUnits.Enabled = True

                CMB_ThermalUnits_HeatFlowIn.Enabled = False

                EnableTextBox(TXT_Thermal_HeatFlowIn, False, True, True)
                CMB_ThermalUnits_ControlledOutletTemperature.Enabled = False

                EnableTextBox(TXT_Thermal_ControlledOutletTemperature, False, True, True)
                LBL_ControlTemp.Enabled = False
                LBL_HeatRate.Enabled = False

                ' Secondary fluid inputs are opened only while the secondary-transfer box is
                ' unchecked. When it is checked, they keep their current state.
                If CHK_HeatTransferSecondary.Checked = False Then

                    CMB_ThermalUnits_FlowRate.Enabled = True
                    CMB_ThermalUnits_SpecificHeat.Enabled = True
                    CMB_ThermalUnits_InletTemperature.Enabled = True
                    EnableTextBox(TXT_Thermal_FlowRate, True, False, False)
                    EnableTextBox(TXT_Thermal_SpecificHeat, True, False, False)
                    EnableTextBox(TXT_Thermal_InletTemperature, True, False, False)
                    LBL_SecondFlowRate.Enabled = True
                    LBL_SecondSpecificHeat.Enabled = True
                    LBL_SecondInletTemp.Enabled = True
                    LBL_SecondArea.Enabled = True
                    LBL_ConstantOverallU.Enabled = True

                    FRM_SecondaryFluidData.Visible = True
                End If
                ' Tag still holds the previous type at this point. Moving between two of these
                ' types leaves the secondary-transfer box alone, while coming from any other type
                ' decides it again. For example, going from constant heat to one-pass/one-pass
                ' reaches Case Else, and the box is enabled only if there is more than one heat
                ' exchanger and CurrentJctIndex is above 0.
                With CMB_HeatExchangerType
                    Select Case CInteger(CStr(.Tag), False)
                        Case HexEnum.HexShellOnePassTubeOnePass, HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellOnePassTubeFourPass, HexEnum.HexShellOnePassTubeSixPass, HexEnum.HexShellTwoPassTubeFourPass, HexEnum.HexShellTwoPassTubeEightPass, HexEnum.HexCounterCrossFlowUnmixed
                        Case Else
                            If (NumberOfComponentTypes(ComponentTypeEnum.HeatExchanger) > 1) And (CurrentJctIndex > 0) Then
                                CHK_HeatTransferSecondary.Enabled = True
                            Else
                                CHK_HeatTransferSecondary.CheckState = System.Windows.Forms.CheckState.Unchecked
                                CHK_HeatTransferSecondary.Enabled = False
                            End If
                    End Select
                End With

                With TXT_Thermal_HeatTransferArea
                    If .Enabled And .Visible Then .Focus()
                End With

            ' All control changes for this type are made in the second Select below.
            Case HexEnum.HexHeatInVariable
                'do nothing because the "CMB_HeatExchangerType_SelectedIndexChanged" event occurs before the rate curve is chosen

            Case Else
                ' An unlisted type stops a debug build here. In release builds Debug.Assert is
                ' removed and the second pass still runs.
                Debug.Assert(False, "")

        End Select

        ' Second pass covers the heat-rate curve tab and button, the overall-U options, and the
        ' conduction and convection inputs.
        Select Case NewHexType

            ' Variable heat input closes every thermal input and every U option. It shows the
            ' heat-rate curve tab and button instead.
            Case HexEnum.HexHeatInVariable

                CHK_HeatTransferSecondary.CheckState = System.Windows.Forms.CheckState.Unchecked
                CHK_HeatTransferSecondary.Enabled = False
                CMB_HeatTransferSecondary.Enabled = False

                EnableTextBox(TXT_Thermal_HeatFlowIn, False, True, True)
                EnableTextBox(TXT_Thermal_HeatTransferArea, False, True, True)
                EnableTextBox(TXT_ConstantOverallU, False, True, True)
                EnableTextBox(TXT_Thermal_FlowRate, False, True, True)
                EnableTextBox(TXT_Thermal_SpecificHeat, False, True, True)
                EnableTextBox(TXT_Thermal_InletTemperature, False, True, True)
                EnableTextBox(TXT_Thermal_ControlledOutletTemperature, False, True, True)

                OPT_ConstantOverallU.Enabled = False
                OPT_VariableWithFlowOverallU.Enabled = False
                CMB_ThermalUnits_HeatFlowIn.Enabled = False
                CMB_ThermalUnits_HeatTransferArea.Enabled = False
                CMB_ConstantOverallUUnits.Enabled = False
                CMB_ThermalUnits_FlowRate.Enabled = False
                CMB_ThermalUnits_SpecificHeat.Enabled = False
                CMB_ThermalUnits_InletTemperature.Enabled = False
                CMB_ThermalUnits_ControlledOutletTemperature.Enabled = False
                LBL_HeatRate.Enabled = False
                LBL_ControlTemp.Enabled = False
                LBL_SecondFlowRate.Enabled = False
                LBL_SecondSpecificHeat.Enabled = False
                LBL_SecondInletTemp.Enabled = False

                LBL_SecondArea.Enabled = False
                LBL_ConstantOverallU.Enabled = False
                FRM_SecondaryFluidData.Visible = False
                TAB_HeatRateCurve.Visible = True
                BTN_HeatRateConstants.Visible = True
                TAB_HeatRateCurve.Enabled = True
                BTN_HeatRateConstants.Enabled = True
                ' If the stored curve units are in the specific-heat display family, existing
                ' curve data is discarded. Fit type 1 sets its constant count to 0, and fit type 2
                ' drops the temporary raw data object and its file name.
                With FormJctObj.JHeatExch
                    If IsUnitsInFamily(UnitFamilyEnum.k_SpecificHeatDisplayFamily, .HeatRateCurveUnits) Then
                        Select Case .HeatRateCurveFitType
                            Case 1
                                If .NumHeatRateCurveFitConsts > 0 Then .NumHeatRateCurveFitConsts = 0
                            Case 2 ' PSE formulas on raw data
                                If TempHeatRawDataObj IsNot Nothing Then
                                    TempHeatRawDataObj = Nothing
                                    .HeatRateRawDataFileName = ""
                                End If
                        End Select
                    End If
                End With

                ' Redraws the curve display from the junction data, which may just have been
                ' cleared.
                DisplaySpecWinHeatRateCurveData(0)
                With BTN_HeatRateConstants
                    ' The button gets focus and starts flashing only outside loading.
                    ' BTN_HeatRateConstants_Click stops the flash.
                    If .Visible And .Enabled And LoadFlag = False Then
                        .Focus()
                        ButtonFlash(True)
                    End If
                End With

                ' Conduction, metal thickness and convection inputs are disabled, and the
                ' reference convection frame is hidden, for variable heat input.
                LBL_ConductionCoefficient.Enabled = False
                TXT_ConductionCoefficient.Enabled = False
                CMB_ConductionCoefficientUnits.Enabled = False
                LBL_MetalThickness.Enabled = False
                TXT_MetalThickness.Enabled = False
                CMB_MetalThicknessUnits.Enabled = False
                FRM_ReferenceConvectionCoefficient.Enabled = False
                LBL_SecondaryConvectionCoeff.Enabled = False
                TXT_SecondaryConvectionCoeff.Enabled = False
                CMB_SecondaryConvectionCoeffUnits.Enabled = False
                FRM_ReferenceConvectionCoefficient.Visible = False

            Case HexEnum.HexShellOnePassTubeOnePass, HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellOnePassTubeFourPass, HexEnum.HexShellOnePassTubeSixPass, _
                 HexEnum.HexShellTwoPassTubeFourPass, HexEnum.HexShellTwoPassTubeEightPass, HexEnum.HexCounterCrossFlowUnmixed
                'these HexTypes are handled in "CMB_HeatExchangerType_SelectedIndexChange()

                OPT_ConstantOverallU_CheckedChanged(Nothing, Nothing)
                ' The three overall-U option handlers are called directly, with Nothing as sender
                ' and arguments, so they must work without either.
                OPT_VariableWithFlowOverallU_CheckedChanged(Nothing, Nothing)
                OPT_EstimatedOverallU_CheckedChanged(Nothing, Nothing)

                ' All three U options become selectable again for these types.
                OPT_ConstantOverallU.Enabled = True
                OPT_VariableWithFlowOverallU.Enabled = True
                OPT_EstimatedOverallU.Enabled = True

                With FormJctObj.JHeatExch
                    ' Same reset of curve data as in the variable case, but keyed to the heat-rate
                    ' curve unit family instead of the specific-heat display family.
                    If IsUnitsInFamily(UnitFamilyEnum.k_HeatRateCurveUnitsFamily, .HeatRateCurveUnits) Then
                        Select Case .HeatRateCurveFitType
                            Case 1
                                If .NumHeatRateCurveFitConsts > 0 Then .NumHeatRateCurveFitConsts = 0
                            Case 2 ' PSE formulas on raw data
                                If TempHeatRawDataObj IsNot Nothing Then
                                    TempHeatRawDataObj = Nothing
                                    .HeatRateRawDataFileName = ""
                                End If
                        End Select
                    End If
                End With

            ' Constant heat and the controlled types hide and disable the curve tab and button.
            ' They also disable every overall-U option and the conduction and convection inputs.
            Case Else
                TAB_HeatRateCurve.Visible = False
                BTN_HeatRateConstants.Visible = False
                TAB_HeatRateCurve.Enabled = False
                BTN_HeatRateConstants.Enabled = False

                OPT_ConstantOverallU.Enabled = False
                OPT_VariableWithFlowOverallU.Enabled = False
                OPT_EstimatedOverallU.Enabled = False

                LBL_ConductionCoefficient.Enabled = False
                TXT_ConductionCoefficient.Enabled = False
                CMB_ConductionCoefficientUnits.Enabled = False
                LBL_MetalThickness.Enabled = False
                TXT_MetalThickness.Enabled = False
                CMB_MetalThicknessUnits.Enabled = False
                FRM_ReferenceConvectionCoefficient.Enabled = False
                LBL_SecondaryConvectionCoeff.Enabled = False
                TXT_SecondaryConvectionCoeff.Enabled = False
                CMB_SecondaryConvectionCoeffUnits.Enabled = False
                FRM_ReferenceConvectionCoefficient.Visible = False

        End Select

        ' Records the new type as its integer text. The shell-type branch reads this at the next
        ' change to learn which type is being left.
        CMB_HeatExchangerType.Tag = CStr(CInt(NewHexType))

        ' Both steps run after every control state is final.
        If XTSEnabled Then LoadTransientGridHeaders()
        If HighlightOn = -1 Then ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Opens the curve-fit editor modally for the current type. On OK its data is moved into this
    ''' form; otherwise the only cleanup is discarding a temporary raw data object that never
    ''' received data.
    ''' </summary>
    Private Sub BTN_HeatRateConstants_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_HeatRateConstants.Click
        Dim response As System.Windows.Forms.DialogResult
        Dim FormObj As CurveFit_Form

        ' In EXE_Mode errors are skipped, so the statements that follow, including disposal of the
        ' editor, still run.
        If EXE_Mode Then On Error Resume Next
        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)
        ' Stops the flash started when the variable-heat type was chosen.
        ButtonFlash(False)

        FormObj = New CurveFit_Form
        With FormObj
            .ShowHexHeatRateData(Me, CType(CMB_HeatExchangerType.SelectedItem.Value, HexEnum))
            response = .ShowDialog(Me)
        End With

        Me.BringToFront()

        If response <> System.Windows.Forms.DialogResult.OK Then
            With TempHeatRawDataObj
                ' The temporary object is kept if it has any data points or a nonzero
                ' TempObjIndex. Only an untouched one is released.
                If (.TempObjIndex = 0) And (.NumDataPoints = 0) Then
                    ' No data was successfully added; we are done with this raw data object and should get rid of it
                    TempHeatRawDataObj = Nothing
                End If
            End With
            DisposeControls(FormObj)
            Exit Sub
        End If

        ' Order matters here: the data is taken from the editor before the editor is disposed, and
        ' the display is then refreshed from that transferred data.
        FormObj.XferHexHeatRateDataFromForm(Me)
        LossControlArrangement(Me, 1)

        DisplaySpecWinHeatRateCurveData(0)

        ' Switches to the graph page so the new curve is shown.
        TAB_HeatRateCurve.SelectedTab = TAB_HeatRateCurve_Graph

        DisposeControls(FormObj)

    End Sub

    ''' <summary>
    ''' Swallows every keystroke, so the list can only change by selecting an item.
    ''' </summary>
    Private Sub CMB_SameAs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles CMB_SameAs.KeyPress

        e.Handled = True

    End Sub

    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged

        Dim JctIndex, JctTag As Integer
        Dim SelectedString As String

        If EXE_Mode Then On Error Resume Next

        ' Selections made during loading never start a copy.
        If LoadFlag = True Then Exit Sub

        SelectedString = CMB_SameAs.Text

        If String.IsNullOrEmpty(SelectedString) Then Exit Sub

        ' Parent data is recognised only as the first entry. Under Option Compare Text this label
        ' match ignores case.
        If SelectedString = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then

            ' The parent branch passes tag 0 and True. CopyOtherJct then calls the parent form of
            ' the copy dialog.
            JctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            CopyOtherJct(JctIndex, 0, True)

        Else

            JctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            ' For other junctions, the list value is an index into JctObj, and that junction's
            ' Number is passed to the dialog as its tag.
            JctTag = JctObj(JctIndex).Number

            ' Choosing the junction being edited does nothing, and the selection is left in place.
            If JctIndex = CurrentJctIndex Then Exit Sub
            CopyOtherJct(JctIndex, JctTag, False)

        End If

        ' Clears the selection so that the same entry can be picked again later.
        CMB_SameAs.SelectedIndex = -1

        If HighlightOn = -1 Then
            ToggleHighlightTwice()
        End If

    End Sub

    ''' <summary>
    ''' Stages the form's data in JctObj(0), runs the copy dialog, then reads slot 0 back into
    ''' FormJctObj and reloads the controls. When CurrentJctIndex is above 0, slot 0 is a fresh
    ''' scratch object that is released afterwards. When CurrentJctIndex is 0, slot 0 is only
    ''' created if empty and is never released.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        'Copies the selected junction
        Dim CopyDataFrmObj As CopyDataFromPipeJct_Form

        If EXE_Mode Then On Error Resume Next

        ' Index 0 is the staging slot, so it is never accepted as a copy source.
        If OtherJctIndex = 0 Then Exit Sub
        ' A parent copy is refused while CurrentJctIndex is 0.
        If CopyParentData = True And CurrentJctIndex = 0 Then Exit Sub

        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(ComponentTypeEnum.HeatExchanger)
        End If

        ' Transfer_Hex_Data(False) runs before staging, so FormJctObj is current when it is copied
        ' into slot 0.
        Transfer_Hex_Data(False)

        ' CopyMeFrom with 5 is used in both directions: into slot 0 here, and back into FormJctObj
        ' after the dialog.
        JctObj(0).CopyMeFrom(FormJctObj, 5)

        'Get the other junction data
        CopyDataFrmObj = New CopyDataFromPipeJct_Form

        With CopyDataFrmObj
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex

            If CopyParentData Then
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)
            End If

            ' On cancel FormJctObj is left untouched, and a scratch slot 0 is still released.
            If .Cancelled Then
                If CurrentJctIndex > 0 Then JctObj(0) = Nothing
                Exit Sub
            End If
        End With

        FormJctObj.CopyMeFrom(JctObj(0), 5)

        ' LoadFlag is set around the reload so that change handlers fired by Load_HexData skip
        ' their interactive steps, such as the custom-value check, the same-as copy and focusing
        ' the heat-rate button.
        LoadFlag = True
        Load_HexData()
        LoadFlag = False

        ' Releases slot 0 only when it was created as scratch for a junction with a positive
        ' index.
        If CurrentJctIndex > 0 Then JctObj(0) = Nothing

        If HighlightOn = -1 Then
            ToggleHighlightTwice()
        End If

    End Sub

#End Region


End Class
