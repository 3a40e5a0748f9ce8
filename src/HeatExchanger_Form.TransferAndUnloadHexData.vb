' Copies the heat exchanger dialog's controls into the working junction copy FormJctObj, then
' commits that copy into the model's junction list. Transfer_Hex_Data reads the loss, thermal,
' base area, loss multiplier, raw data, custom name and design alert settings into
' FormJctObj.JHeatExch. UnloadJctData runs the close checks, calls Transfer_Hex_Data, and copies
' FormJctObj into JctObj(CurrentJctIndex), adjusting raw data references, the thermal link, undo
' entries and scenario data. TempRawDataOverwrite and TempHeatRawDataOverwrite are shared between
' the two: the transfer may set them to 4, and the unload reads them to decide on scenario and
' reference updates. The remaining handlers update a tab image, jump to connected pipes, and
' enable or disable the friction and cost controls.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes

Partial Friend Class HeatExchanger_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iSpecWinOptimization

    ''' <summary>
    ''' Writes only into FormJctObj and never into JctObj, so UnloadJctData can still compare and
    ''' cancel afterwards. ChangeTag is passed straight through to the common junction transfer.
    ''' </summary>
    Private Sub Transfer_Hex_Data(ByVal ChangeTag As Boolean)
        Dim TempDataSource As GlobalDeclarations.datasourceEnum

        ' In EXE_Mode a failing statement, such as a text-to-number conversion, is skipped and
        ' execution continues with the next one, so the field it targeted keeps its earlier value.
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim TempStr As String
            Dim TempStr2 As String
            Dim I As Integer
            Dim X As Single
            Dim Y As Single
            Dim Mult As Single
        Dim MultOptions As Integer
        Dim MultAsPercent As Boolean

        ' Common junction fields are transferred before any heat exchanger fields.
        Call Junction_Mod.XferCommonJctData(Me, ChangeTag)

        With FormJctObj.JHeatExch
            ' Loss type codes are 1 for a K constant, 3 for a resistance curve and 4 for tube
            ' configuration. An empty K box stores -1, and the other two modes store zero. If none
            ' of the three options is checked, LossType and LossValueUser keep their previous
            ' values.
            If (OPT_Loss_KConstant.Checked) Then
                .LossType = 1
                If (TXT_Loss.Text <> "") Then
                    .LossValueUser = CommonNumbers.CSingle(TXT_Loss.Text)
                Else
                    .LossValueUser = -1
                End If
            ElseIf (OPT_Loss_ResistanceCurve.Checked) Then
                .LossType = 3
                    .LossValueUser = 0.0#
                ElseIf (OPT_Loss_TubeConfiguration.Checked) Then
                    .LossType = 4
                    .LossValueUser = 0
                Call TransferTubeData()
                End If

            ' HexType selects which thermal fields are read in the Select Case below.
            .HexType = CMB_HeatExchangerType.SelectedItem.Value

            'Set some values in case the type of heat exchanger changes between tab changes
            .SecondConvCoefficientUnits = "None"
            .SecondConvCoefficient = ZERO_SINGLE
            .MetalConductivityUnits = "None"
            .MetalConductivity = ZERO_SINGLE
            .MetalThicknessUnits = "None"
            .MetalThickness = ZERO_SINGLE
            .ConvectionCoeffUnits_Ref = "None"
            .ConvectionCoeff_Ref = ZERO_SINGLE
            .ReynoldsNumber_Ref = ZERO_SINGLE
            .HeatRateUnits = "None"
            .HeatRate = ZERO_SINGLE
            .SecondFlowRateUnits = "None"
            .SecondFlowRate = ZERO_SINGLE
            .SecondSpecificHeatUnits = "None"
            .SecondSpecificHeat = ZERO_SINGLE
            .SecondInletTempUnits = "None"
            .SecondInletTemp = ZERO_SINGLE
            .SecondAreaUnits = "None"
            .SecondArea = ZERO_SINGLE
                .SecondConvectionCoefficientUnits = "None"
                .SecondConvectionCoefficient = ZERO_SINGLE
            ' Starting at -1 keeps the "<= 0" tests below true, so the secondary stream values are
            ' read from the text boxes unless a linked exchanger is chosen.
            .LinkThermalToHexNumber = -1                        'throw away value unless determined below

            '***** ADD SELECTED HEAT EXCHANGER THERMAL DATA
            Select Case .HexType
                ' Type 0 stores the heat flow entry in HeatRate and HeatRateUnits, and only when
                ' the box is not empty.
                Case 0
                    If Not String.IsNullOrEmpty(TXT_Thermal_HeatFlowIn.Text) Then
                        .HeatRateUnits = CMB_ThermalUnits_HeatFlowIn.Text
                        .HeatRate = CommonNumbers.CSingle(TXT_Thermal_HeatFlowIn.Text)
                    End If
                ' These types reuse HeatRate and HeatRateUnits to hold the controlled outlet
                ' temperature, not a heat rate.
                Case 7, 8, 10, 11
                    If Not String.IsNullOrEmpty(TXT_Thermal_ControlledOutletTemperature.Text) Then
                        .HeatRateUnits = CMB_ThermalUnits_ControlledOutletTemperature.Text
                        .HeatRate = CommonNumbers.CSingle(TXT_Thermal_ControlledOutletTemperature.Text)
                    End If
                ' Types 1 to 6 and 9 model a secondary stream. When the secondary checkbox is
                ' checked and a combo entry is chosen, the link number becomes the Number of the
                ' junction whose JctObj index is that entry's Value.
                Case 1 To 6, 9
                    If CHK_HeatTransferSecondary.CheckState = CheckState.Checked And CMB_HeatTransferSecondary.SelectedIndex >= 0 Then
                        .LinkThermalToHexNumber = JctObj(CMB_HeatTransferSecondary.SelectedItem.Value).Number
                    End If

                    ' With a positive link number, flow rate, specific heat, inlet temperature and
                    ' convection coefficient stay at the zero and "None" set above. The heat
                    ' transfer area further down is read whether or not a link exists.
                    If ((Not String.IsNullOrEmpty(TXT_Thermal_FlowRate.Text)) And (.LinkThermalToHexNumber <= 0)) Then
                        .SecondFlowRateUnits = CMB_ThermalUnits_FlowRate.Text
                        .SecondFlowRate = CommonNumbers.CSingle(TXT_Thermal_FlowRate.Text)
                    End If

                    If ((Not String.IsNullOrEmpty(TXT_Thermal_SpecificHeat.Text)) And (.LinkThermalToHexNumber <= 0)) Then
                        .SecondSpecificHeatUnits = CMB_ThermalUnits_SpecificHeat.Text
                        .SecondSpecificHeat = CommonNumbers.CSingle(TXT_Thermal_SpecificHeat.Text)
                    End If

                    If ((Not String.IsNullOrEmpty(TXT_Thermal_InletTemperature.Text)) And (.LinkThermalToHexNumber <= 0)) Then
                        .SecondInletTempUnits = CMB_ThermalUnits_InletTemperature.Text
                        .SecondInletTemp = CommonNumbers.CSingle(TXT_Thermal_InletTemperature.Text)
                    End If

                    If ((Not String.IsNullOrEmpty(TXT_SecondaryConvectionCoeff.Text)) And (.LinkThermalToHexNumber <= 0)) Then
                        .SecondConvectionCoefficientUnits = CMB_SecondaryConvectionCoeffUnits.Text
                        .SecondConvectionCoefficient = CommonNumbers.CSingle(TXT_SecondaryConvectionCoeff.Text)
                    End If

                    If Not String.IsNullOrEmpty(TXT_Thermal_HeatTransferArea.Text) Then
                        .SecondAreaUnits = CMB_ThermalUnits_HeatTransferArea.Text
                        .SecondArea = CommonNumbers.CSingle(TXT_Thermal_HeatTransferArea.Text)
                    End If

                    ' Select Case True runs only the first checked overall-U option. If none is
                    ' checked, OverallUCalculationMode keeps its previous value. Constant mode
                    ' stores its U in the SecondConvCoefficient fields, while VaryWithFlow stores
                    ' no value here.
                    Select Case True
                        Case OPT_ConstantOverallU.Checked      'Select option based on selected optins
                            .OverallUCalculationMode = Heatexchanger.OverallUMode.Constant
                            If Not String.IsNullOrEmpty(TXT_ConstantOverallU.Text) Then
                                .SecondConvCoefficientUnits = CMB_ConstantOverallUUnits.Text
                                .SecondConvCoefficient = CommonNumbers.CSingle(TXT_ConstantOverallU.Text)
                            End If
                        Case OPT_VariableWithFlowOverallU.Checked
                            .OverallUCalculationMode = Heatexchanger.OverallUMode.VaryWithFlow
                        ' Estimated mode reads conductivity, thickness, reference convection
                        ' coefficient, reference mass flow, reference viscosity and the Reynolds
                        ' exponent. Each is stored only when its box is not empty.
                        Case OPT_EstimatedOverallU.Checked
                            .OverallUCalculationMode = Heatexchanger.OverallUMode.Estimated
                            If Not String.IsNullOrEmpty(TXT_ConductionCoefficient.Text) Then
                                .MetalConductivityUnits = CMB_ConductionCoefficientUnits.Text
                                .MetalConductivity = CommonNumbers.CSingle(TXT_ConductionCoefficient.Text)
                            End If
                            If Not String.IsNullOrEmpty(TXT_MetalThickness.Text) Then
                                .MetalThicknessUnits = CMB_MetalThicknessUnits.Text
                                .MetalThickness = CommonNumbers.CSingle(TXT_MetalThickness.Text)
                            End If

                            If Not String.IsNullOrEmpty(TXT_RefConvectionCoefficient.Text) Then
                                .ConvectionCoeffUnits_Ref = CMB_RefConvectionCoefficientUnits.Text
                                .ConvectionCoeff_Ref = CommonNumbers.CSingle(TXT_RefConvectionCoefficient.Text)
                            End If

                            If Not String.IsNullOrEmpty(TXT_RefMassFlow.Text) Then
                                .MassFlowUnits_Ref = CMB_RefMassFlowUnits.Text
                                .MassFlow_Ref = CommonNumbers.CSingle(TXT_RefMassFlow.Text)
                            End If


                            If Not String.IsNullOrEmpty(TXT_RefDynamicViscosity.Text) Then
                                .DynamicViscosityUnits_Ref = CMB_RefDynamicViscosityUnits.Text
                                .DynamicViscosity_Ref = CommonNumbers.CSingle(TXT_RefDynamicViscosity.Text)
                            End If

                            ' The exponent is dimensionless, so it has no units field.
                            If Not String.IsNullOrEmpty(TXT_ReynoldsRatioExponent.Text) Then
                                .ReynoldsRatioExponent = CommonNumbers.CSingle(TXT_ReynoldsRatioExponent.Text)
                            End If
                    End Select

                End Select
            '***** END ADDING SELECTED HEAT EXCHANGER THERMAL DATA

            If Not String.IsNullOrEmpty(TXT_DesignFactorHeatTransfer.Text) Then
                ' An empty design factor box is stored as zero, not left unchanged.
                .DesignFactorHeatTransfer = CommonNumbers.CSingle(TXT_DesignFactorHeatTransfer.Text)
            Else
                .DesignFactorHeatTransfer = ZERO_SINGLE
            End If

                .BaseAreaUnits = "None"
                .BaseAreaType = CMB_BaseAreaType.RENVEVIAListSelectedValue

            ' A negative selection result is clamped to 0 before the comparison below.
            If (.BaseAreaType < 0) Then .BaseAreaType = 0

            ' Only base area types 2 and above take a user value and units. Types 0 and 1 store
            ' zero with "None".
            If (.BaseAreaType >= 2) Then
                .BaseAreaValue = CommonNumbers.CSingle(TXT_UserBaseArea.Text)
                .BaseAreaUnits = CMB_UserBaseAreaUnits.Text
            Else
                .BaseAreaValue = ZERO_SINGLE
                .BaseAreaUnits = "None"
            End If


        ' The multiplier list is rebuilt from scratch on each transfer, so rows deleted in the
        ' grid disappear from the model.
        With GRD_LossMultiplier
            FormJctObj.JHeatExch.ClearAllLossMultipliers()

            ' One X unit, taken from the diameter units combo, applies to every row.
            FormJctObj.JHeatExch.LossMultipliers.XUnits = CMB_MultiplierDiameterUnits.Text

            ' Row 0 is skipped. A row is used only when column 1 is numeric: with both columns 2
            ' and 3 numeric, all three values are stored. With only one of them numeric, the
            ' missing one takes the value from GetSpecialOutputFlags(3, False). Rows with neither
            ' are dropped. For example, a row of 2, blank, 1.5 stores X = 2, Y = that special
            ' value and Mult = 1.5.
            For I = 1 To (.Rows - 1)

                If IsNumeric(.TextMatrix(I, 1)) Then
                    If (IsNumeric(.TextMatrix(I, 2))) And (IsNumeric(.TextMatrix(I, 3))) Then
                        X = CommonNumbers.CSingle(.TextMatrix(I, 1))
                        Y = CommonNumbers.CSingle(.TextMatrix(I, 2))
                        Mult = CommonNumbers.CSingle(.TextMatrix(I, 3))
                        FormJctObj.JHeatExch.AddLossMultiplier(X, Y, Mult)

                    ElseIf IsNumeric(.TextMatrix(I, 2)) Then
                        X = CommonNumbers.CSingle(.TextMatrix(I, 1))
                        Y = CommonNumbers.CSingle(.TextMatrix(I, 2))
                        MultOptions = 3
                        MultAsPercent = False
                        ' The special value is turned into a string and then parsed, the same way
                        ' the grid text is.
                        Mult = CommonNumbers.CSingle(ToSTR(GetSpecialOutputFlags(MultOptions, MultAsPercent)))
                        FormJctObj.JHeatExch.AddLossMultiplier(X, Y, Mult)

                    ElseIf IsNumeric(.TextMatrix(I, 3)) Then
                        X = CommonNumbers.CSingle(.TextMatrix(I, 1))
                        MultOptions = 3
                        MultAsPercent = False
                        Y = CommonNumbers.CSingle(ToSTR(GetSpecialOutputFlags(MultOptions, MultAsPercent)))
                        Mult = CommonNumbers.CSingle(.TextMatrix(I, 3))
                        FormJctObj.JHeatExch.AddLossMultiplier(X, Y, Mult)
                    End If
                End If
            Next I
        End With

        End With

        ' Optimization data is transferred after the heat exchanger fields.
        TransferOptimizationData()

        'Handle Raw Data
        If (TempRawDataObj IsNot Nothing) And (TempRawDataOverwrite > 0) Then
            Call ComponentData.SetRawData(TempRawDataObj, TempRawDataOverwrite)
            If (TempRawDataOverwrite = 3) Then
                RawDataManager.UpdateDataForAllReferences(FormJctObj, 1, FormJctObj.RawDataFileName, TempRawDataObj.RefKey, 0)
            End If
            FormJctObj.RawDataFileName = TempRawDataObj.RefKey
        ElseIf (FormJctObj.RawDataFileName <> JctObj(CurrentJctIndex).RawDataFileName) And (Not EmptyString(FormJctObj.RawDataFileName)) Then
            TempRawDataOverwrite = 4
        End If

        'Handle heat rate Raw Data
        If (TempHeatRawDataObj IsNot Nothing) And (TempHeatRawDataOverwrite > 0) Then
            Call ComponentData.SetRawData(TempHeatRawDataObj, TempHeatRawDataOverwrite)
            If (TempHeatRawDataOverwrite = 3) Then
                RawDataManager.UpdateDataForAllReferences(FormJctObj, 1, FormJctObj.JHeatExch.HeatRateRawDataFileName, TempHeatRawDataObj.RefKey, 0)
            End If
            FormJctObj.JHeatExch.HeatRateRawDataFileName = TempHeatRawDataObj.RefKey
        ElseIf (FormJctObj.JHeatExch.HeatRateRawDataFileName <> JctObj(CurrentJctIndex).JHeatExch.HeatRateRawDataFileName) And (Not EmptyString(FormJctObj.JHeatExch.HeatRateRawDataFileName)) Then
            TempHeatRawDataOverwrite = 4
        End If

        'Check whether the data still matches the custom junction
        If Not EmptyString(FormJctObj.CustomName) Then
            TempStr = FormJctObj.JHeatExch.BuildJctTypeData(True)
            TempStr2 = FormJctObj.JHeatExch.BuildJctTypeScenarioData(3, 2, TempStr, 0, 2, OriginalCustomData, 0, 0, TempDataSource, "", -1, 0, 0, 0)
            If Not (FormUsage = specwinUsageEnum.specwinUsageCustomJctEdit) Then
                TempStr2 = FormJctObj.JHeatExch.RemoveNonCustomData(TempStr2)
            End If
            If Not AreAllFieldsNull(TempStr2, 0) Then
                FormJctObj.CustomName = "None"
            End If
        End If

        ' Transient data is transferred only when XTSEnabled is set.
        If XTSEnabled Then
            TransferTransientData()
        End If

        ' Design alerts are cleared and then re-added from the checked list items, so any alert
        ' that was unchecked is removed.
        With FormJctObj
            .ClearAllDesignAlerts()
            For Each AlertItem As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(AlertItem.Value, 2, ComponentData.objtypesEnum.objtypeJct)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Returns True once the form data is committed into JctObj(CurrentJctIndex). It returns False
    ''' when the close check fails, the user cancels, the save state check returns -999, or the user
    ''' answers Yes to the consistency prompt.
    ''' </summary>
    Private Function UnloadJctData() As Boolean

        Dim PrevRawDataFile As String
        Dim PrevHeatRateDataFile As String
        Dim TempScenarioDataArray(ScenarioMgr.NumParentJcts) As Boolean
        Dim ConfirmString As String
        Dim RecalcCalcFlag As Boolean

        ' RecalcCalcFlag is cleared once a junction number change has already asked the user about
        ' clearing output, which skips the save state comparison further on.
        RecalcCalcFlag = True

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' A zero result stops the method before anything is transferred or committed.
        If DataOnCloseOK() = ZERO_INTEGER Then
            Return False
        End If

        With Me
            If FormUsage = specwinUsageEnum.specwinUsageNormal Then
                ' In normal usage, a changed junction number with cCurrentJctIndex above zero
                ' prompts the user. Cancelling sets SuppressClearOutput back to True and keeps the
                ' current save flag. Continuing marks output for erasing.
                If (CInteger(.cTXT_JctNumber.Text) <> FormJctObj.Number) Then
                    If (cCurrentJctIndex > 0) Then
                        RecalcCalcFlag = False
                        SuppressClearOutput = False
                        If UserCancelCheck(False) Then
                            SuppressClearOutput = True
                            ModelSavedStateAfterClose = ModelSavedFlag
                            Return False
                        Else
                            ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                        End If
                    End If
                End If
            End If

            ' The transfer must come before the save state comparison, which compares FormJctObj
            ' against the build strings captured when the form was entered.
            Call Transfer_Hex_Data(True)

            If FormUsage = specwinUsageEnum.specwinUsageNormal And RecalcCalcFlag Then
                ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
                ' -999 is an abort result: the previous save flag is restored and the form stays
                ' open.
                If (ModelSavedStateAfterClose = -999) Then
                    ModelSavedStateAfterClose = ModelSavedFlag
                    Return False
                End If
            End If


            If FormUsage = specwinUsageEnum.specwinUsageNormal Then
                Dim TempFlag As Boolean = True           'Only if heat rate units exist do can we determine if this heat exchanger is of steady-heat type
                Dim SpecialStr As String = ""
                ' For application number 20, missing heat rate units skip the steady/transient
                ' consistency check.
                If GetAppNumber(SpecialStr) = 20 Then
                    If Not (UnitsExist(FormJctObj.JHeatExch.HeatRateUnits)) Then TempFlag = False
                End If

                If TempFlag Then
                    ' When the check fails, answering Yes to the message keeps the form open.
                    ' Answering No continues with the commit.
                    If Not (FormJctObj.JHeatExch.SteadyTransientConsistent(FormJctObj, ConfirmString)) Then
                        If ShowMessage(ConfirmString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                            Return False
                        End If
                    End If
                End If
            End If

            ' A size change on a selected junction flags a graphics redraw.
            If ((FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize) And JctObj(CurrentJctIndex).Selected) Then GraphicsChange = True

            With JctObj(CurrentJctIndex)
                ' The old file names are saved before CopyMeFrom replaces them, because the
                ' reference updates at the end need both the old and new names.
                PrevRawDataFile = .RawDataFileName
                PrevHeatRateDataFile = .JHeatExch.HeatRateRawDataFileName

                ' A reference to an old, non-empty file is removed only when the form now names a
                ' different file.
                If ((.JHeatExch.HeatRateRawDataFileName <> FormJctObj.JHeatExch.HeatRateRawDataFileName) And (Not (EmptyString(.JHeatExch.HeatRateRawDataFileName)))) Then
                    RawDataManager.RemoveRawDataReference(.JHeatExch.HeatRateRawDataFileName, .Number, ScenarioMgr.CurrentNumber)
                End If

                If ((.RawDataFileName <> FormJctObj.RawDataFileName) And (Not (EmptyString(.RawDataFileName)))) Then
                    RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
                End If

                ' A positive link number means the junction is linked, and -1 means it is not.
                ' When the sign flips, the graphics are redrawn. If the form is now unlinked, the
                ' old link is broken before the copy, while the model junction still holds the old
                ' positive number. Example: model 5 and form -1 give signs 1 and -1, so
                ' BreakThermalLink runs.
                If (Sign(JctObj(CurrentJctIndex).JHeatExch.LinkThermalToHexNumber) <> Sign(FormJctObj.JHeatExch.LinkThermalToHexNumber)) Then
                    GraphicsChange = True                                                                                                       'break thermal link if no longer heat exch heat transfer but it previously was or vice versa
                    If FormJctObj.JHeatExch.LinkThermalToHexNumber < 0 Then JctObj(CurrentJctIndex).JHeatExch.BreakThermalLink()
                End If

                .CopyMeFrom(FormJctObj, 2)

                ' Reconnecting after the copy uses the new link number, and it runs whenever that
                ' number is positive, not only when it changed.
                If (.JHeatExch.LinkThermalToHexNumber > 0) Then .JHeatExch.ConnectThermalLink()       're-link thermal link if not previously linked

            End With

            ' A junction number change is recorded as an undo action, and the undo set is
            ' finalized right away.
            If (FormJctObj.Number <> CInteger(.cTXT_JctNumber.Text)) Then       'handle tag change if tags not equal
                UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(.cTXT_JctNumber.Text))
                UndoRedoManager.FinalizeUndoSet(False)
            End If

            With JctObj(CurrentJctIndex)                       'Handle Raw Data File
                .CopyMeFrom(FormJctObj, 2)
            End With

            ' The final common junction steps run only in normal and normal-no-jump usage.
            If (FormUsage = specwinUsageEnum.specwinUsageNormal) Or (FormUsage = specwinUsageEnum.specwinUsageNormalNoJump) Then DoFinalJctSpecXfer(Me, CurrentJctIndex)       'do final stuff that's consistent for all junctions

            With JctObj(CurrentJctIndex)
                ' When ElevationSpecified is 2, this junction's elevation and units are remembered
                ' as the last ones used.
                If ParameterData.ElevationSpecified = 2 Then
                    ParameterData.LastElevation = .Elevation
                    ParameterData.LastElevationUnits = .ElevationUnits
                End If
            End With

            With JctObj(CurrentJctIndex).JHeatExch
                ' Heat rate raw data references are updated with the junction Number, except at
                ' index 0.
                If (Not EmptyString(.HeatRateRawDataFileName)) And (CurrentJctIndex <> 0) Then .UpdateHeatRateRawDataRefs(.HeatRateRawDataFileName, JctObj(CurrentJctIndex).Number)
            End With

            ' A raw data file cleared during editing sets mode 4, so the scenario and references
            ' are updated below. The heat rate check on the next line compares against the literal
            ' "None" instead.
            If EmptyString(JctObj(CurrentJctIndex).RawDataFileName) And (Not EmptyString(PrevRawDataFile)) Then TempRawDataOverwrite = 4

            If (JctObj(CurrentJctIndex).JHeatExch.HeatRateRawDataFileName = "None") And (Not EmptyString(PrevHeatRateDataFile)) Then TempHeatRawDataOverwrite = 4

            'update for any Raw Data changes
            If (TempRawDataOverwrite = 1) Or (TempRawDataOverwrite = 4) Then          'replacing RawData here and in others
                With ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber)
                    Call .UpdateScenarioJct(CurrentJctIndex, TempScenarioDataArray, False)
                End With
                With JctObj(CurrentJctIndex)
                    RawDataManager.ChangeRawDataRefsOnDataSetChange(.Number, 1, PrevRawDataFile, .RawDataFileName)

                End With
            End If

            ' The heat rate raw data follows the same update, using its own previous file name.
            If (TempHeatRawDataOverwrite = 1) Or (TempHeatRawDataOverwrite = 4) Then                       'replacing heat rate RawData here and in others
                With ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber)
                    Call .UpdateScenarioJct(CurrentJctIndex, TempScenarioDataArray, False)
                End With
                With JctObj(CurrentJctIndex)
                    RawDataManager.ChangeRawDataRefsOnDataSetChange(.Number, 1, PrevHeatRateDataFile, .JHeatExch.HeatRateRawDataFileName)
                End With
            End If

            Return True
        End With

    End Function

    ''' <summary>
    ''' Shows image 3 on the tab while any alert is checked, and clears the image (-1) otherwise.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()
        'Updates design alert tab image if appropriate

        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim
            If (LST_DesignAlerts.CheckedItems.Count > 0) Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With

    End Sub

    ''' <summary>
    ''' "None" means no pipe is connected. Otherwise the label text is the pipe number, which is
    ''' turned into an index for JumpToPipeIndex before the jump button handler is called directly.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        If (LBL_ConnectedPipe_Downstream.Text = "None") Then Exit Sub

        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text))
        Call BTN_Jump_Click(BTN_Jump, New EventArgs())

    End Sub

    ''' <summary>
    ''' Same jump as the downstream label, using the upstream pipe number.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        If (LBL_ConnectedPipe_Upstream.Text = "None") Then Exit Sub

        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text))
        Call BTN_Jump_Click(BTN_Jump, New EventArgs())

    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking, so the combo is enabled either way. The database loads
    ''' only when the option is checked.
    ''' </summary>
    Private Sub OPT_FrictionDatabase_Database_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_FrictionDatabase_Database.CheckedChanged

        CMB_FrictionDatabase.Enabled = True
        If (OPT_FrictionDatabase_Database.Checked) Then
            Call LoadFrictionDatabase()
        End If

    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking. It enables the friction box, reloads the roughness
    ''' type list and disables the database combo.
    ''' </summary>
    Private Sub OPT_FrictionDatabase_Unspecified_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_FrictionDatabase_Unspecified.CheckedChanged


        Dim TempStr As String

        Call CommonControls.EnableTextBox(TXT_Friction, True, False, False)
        ' The units text is captured before the reload and selected again afterwards, but only
        ' when it names existing units.
        TempStr = CMB_FrictionUnits.Text
        Call Pipe_Mod.Load_Roughness_Text(CMB_FrictionType)
        If (UnitsExist(TempStr)) Then CMB_FrictionUnits.SelectedIndex = CommonControls.Find_ComboBox_ListIndex(CMB_FrictionUnits, TempStr)
        CMB_FrictionDatabase.Enabled = False

    End Sub

    ''' <summary>
    ''' Though bound only to the "All" option, the handler reads all three cost options and passes a
    ''' different argument set to CheckOptimizationOnTab for each. The cost description, list and
    ''' button are disabled in every case.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged

        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False

        BTN_SetJctCost.Enabled = False

        If (OPT_IncludeCost_DoNotInclude.Checked) Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf (OPT_IncludeCost_CostReportOnly.Checked) Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf (OPT_IncludeCost_All.Checked) Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If


    End Sub
End Class
