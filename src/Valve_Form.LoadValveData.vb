' Copies one valve junction's stored data from FormJctObj.JValve into the valve form's controls.
' It covers exit and back-pressure fields, the loss-model option buttons and values, the
' loss-multiplier and open-percentage tables, both transient grids with their event settings,
' sizing constraints, cost options and design alerts. Loading also rewrites some fields on the
' valve object: ValveSource, LossType, the Darby 3-K and equivalent-length sub-types, and negative
' transient settings. The order of steps matters. Grids and text boxes are emptied first.
' ValveSource is resolved before the per-model values are read. The open-percentage table is
' filled before the percentage-leave handler runs, and grid headers come before rows. The shared
' junction data and tab indicators are loaded last.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports CodeBase.CommonControls
Imports CodeBase.CommonNumbers
Imports CodeBase.CommonStrings
Imports CodeBase.Constants
Imports CodeBase.GlobalDeclarations
Imports CodeBase.Junction_Mod

Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform
    Implements iSpecWinOptimization
    Implements iFillingDraining


    ''' <summary>
    ''' Works top to bottom with one With block on JValve and a later one on FormJctObj. Each block
    ''' only writes controls that its branch uses, so fields left blank by the clearing steps stay
    ''' blank for models that do not use them.
    ''' </summary>
    Private Sub Load_ValveData()
        If EXE_Mode Then
            ' In EXE_Mode any runtime error skips only the failing statement and loading goes on.
            ' A bad stored value can therefore leave one control unset while the rest of the form
            ' still fills. Outside EXE_Mode an error stops the procedure.
            On Error Resume Next
        End If

        Dim Index As Integer
        ' Reused scratch value for every grid cell; each stored Y value is copied here before it
        ' is compared with the display threshold.
        Dim VerifyMaxThreshold As Double
        Dim InterpolatedValue As Single
        Dim rowLimit As Integer
        ' Holds the Boolean that Change_ComboBox_ListIndex returns; each dependent text box is
        ' filled only when that call reports True.
        Dim DataChanged As Boolean
        Dim ComboIndex As Integer
        Dim EventParameterType As Integer
        Dim i As Integer


        ' ClearFlags.Content empties the cell data of these three grids before new rows are
        ' written, so a shorter table does not keep rows from an earlier load.
        GRD_TransientData_FirstTransient.Clear(ClearFlags.Content)
        GRD_TransientData_SecondTransient.Clear(ClearFlags.Content)
        GRD_PctOpen.Clear(ClearFlags.Content)

        Call SetupJctName(Me)

        ' Reset on every load so that a non-custom valve carries no custom-type snapshot from a
        ' valve loaded earlier.
        OriginalCustomData = ""
        If Not (EmptyString(FormJctObj.CustomName)) Then
            'ARROW should never drop in here because a valve is always existing when ARROW opens, and users cannot change Handbook to Custom.
            OPT_ValveSource_User.Checked = True
            Call Me.CustomValveSetup()
            ' Taken after CustomValveSetup has run, so the string reflects the object state that
            ' setup produced rather than the state before it.
            OriginalCustomData = FormJctObj.JValve.BuildJctTypeData(True)
        End If
        With FormJctObj.JValve

            ' The exit checkbox follows ExitType. The click handler is then called directly, so
            ' the controls that depend on it are arranged before any loss fields are filled.
            If .ExitType = PipeExitType.exitPressure Then
                GRP_ExitValve.AFTCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                GRP_ExitValve.AFTCheckBox.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            Call CHK_ExitValve_Click()


            ' A nonzero CvKvFromTable with a positive PctOpen forces the characteristic source.
            ' For example, CvKvFromTable = 1 and PctOpen = 40 switch to characteristic, while
            ' PctOpen = 0 leaves ValveSource as stored.
            If (.CvKvFromTable <> 0) Then
                If .PctOpen > 0 Then
                    .ValveSource = valveSourceEnum.valveSourceCharacteristic
                End If
            End If

            'Back compatibility - Old valves used "LossType = 13; ValveSource = 1" for the Red Port Loss model.
            'These values are deprecated due to changes caused by the creation of the Open Percentage feature.
            'Old files that use these values must be converted to the proper syntax. This maintains the user calculations.
            If .ValveSource = valveSourceEnum.valveSourceUser AndAlso .UseRedPortLoss Then
                ' This rewrite happens before the option buttons are chosen, so the handbook
                ' branch below reaches the reduced-port case instead of the user branch.
                .ValveSource = valveSourceEnum.valveSourceHandbook
                .LossType = VLT_HB_REDUCEDPORT
            End If

            ' Connected pipe labels are set only for a positive junction index; an index of zero
            ' or less leaves them as they are.
            If CurrentJctIndex > 0 Then
                Call SetConnectedPipeLabels()
            End If

            ' Every value box and both alternate-loss combos are emptied here. The branches below
            ' then fill only the fields of the selected model, and no text from a previously shown
            ' valve stays behind.
            TXT_Loss.Text = ""
            TXT_Loss2.Text = ""
            TXT_Loss3.Text = ""
            TXT_PctOpen.Text = ""
            TXT_RestrictedArea.Text = ""
            TXT_xt.Text = ""
            TXT_FD.Text = ""
            TXT_FL.Text = ""
            TXT_ID.Text = ""
            TXT_LengthVal.Text = ""
            TXT_AdjustedLengthVal.Text = ""
            CMB_AltLoss.SelectedIndex = -1
            CMB_GenericValves.SelectedIndex = -1
            TXT_BackPressure.Text = ""
            TXT_BackTemperature.Text = ""

            ' Back pressure and temperature are read only for a valve with a pressure exit. For
            ' any other exit type these boxes stay empty from the clearing above.
            If .ExitType = PipeExitType.exitPressure Then 'only show loss stuff if valve exitType = exitPressure
                'backpressure display
                DataChanged = Change_ComboBox_ListIndex(CMB_BackPressureUnits, .BackPressureUnits, False, False, False)
                If DataChanged Then TXT_BackPressure.Text = ToSTR(.BackPressure)
                ' Without heat transfer, the back-temperature box, its units and its label are
                ' disabled. Nothing in this procedure enables them again.
                If IsHeatTransferModeled() Then
                    DataChanged = Change_ComboBox_ListIndex(CMB_BackTemperatureUnits, .BackTemperatureUnits, False, False, False)
                    If DataChanged Then TXT_BackTemperature.Text = ToSTR(.BackTemperature)
                Else
                    TXT_BackTemperature.Enabled = False
                    CMB_BackTemperatureUnits.Enabled = False
                    LBL_BackTemperature.Enabled = False
                End If
            End If

            ' All loss-model options are unchecked first, so only the buttons chosen by the two
            ' Select blocks below end up checked.
            Call ClearOptions(FRM_LossModel)
            ' The first pass maps the stored source to an option button. Darby 3-K and
            ' equivalent-length sources are folded into User or Handbook by their sub-type. The
            ' specific model option is also checked and LossType is set to that model, so the
            ' second Select finds it under the folded source.
            Select Case .ValveSource
                Case valveSourceEnum.valveSourceHandbook
                    OPT_ValveSource_Handbook.Checked = True
                Case valveSourceEnum.valveSourceUser
                    OPT_ValveSource_User.Checked = True
                Case valveSourceEnum.valveSourceCharacteristic
                    OPT_ValveSource_Characteristic.Checked = True
                Case valveSourceEnum.valveSourceDarby3K
                    ' Darby3KLossType equal to 11 is treated as a user entry and any other value
                    ' as handbook. For example, type 11 leaves ValveSource = User and LossType =
                    ' VLT_HB_DARBY3K, which the user branch below handles.
                    If FormJctObj.JValve.Darby3KLossType = 11 Then
                        OPT_ValveSource_User.Checked = True
                        .ValveSource = valveSourceEnum.valveSourceUser
                    Else
                        OPT_ValveSource_Handbook.Checked = True
                        .ValveSource = valveSourceEnum.valveSourceHandbook
                    End If
                    ' Checked after the source button, so the folded source and the Darby 3-K
                    ' model both appear selected.
                    OPT_ValveSource_Darby3K.Checked = True
                    .LossType = VLT_HB_DARBY3K
                Case valveSourceEnum.valveSourceEquivLength
                    ' Only the resistance-curve sub-type counts as a user entry; every other
                    ' equivalent-length sub-type becomes handbook.
                    If FormJctObj.JValve.EquivLengthLossType = VLT_USER_RESISTCURVE Then
                        OPT_ValveSource_User.Checked = True
                        .ValveSource = valveSourceEnum.valveSourceUser
                    Else
                        OPT_ValveSource_Handbook.Checked = True
                        .ValveSource = valveSourceEnum.valveSourceHandbook
                    End If
                    OPT_ValveSource_EquivLength.Checked = True
                    .LossType = VLT_HB_EQUIVLEVGTH
            End Select

            ' The second pass fills values for the model chosen above, using the possibly
            ' rewritten ValveSource and LossType.
            Select Case .ValveSource

                Case valveSourceEnum.valveSourceHandbook
                    Select Case .LossType
                        Case VLT_HB_KCONST
                            OPT_Loss_KConstant.Checked = True
                            ' The handbook primary type is set from AddLossIndex before the
                            ' generic-valve combo is positioned on that same index.
                            Call SetValveHandbookPrimaryType(.AddLossIndex)
                            CMB_GenericValves.SelectedIndex = CMB_GenericValves.RENVEVIAListGetIndex(.AddLossIndex)

                            'If Not we've loaded an item from the combo box, then this is some custom value loaded on another junction type.
                            If CMB_GenericValves.SelectedIndex < 0 Then
                                'If the custom value on another junction type was a Modified Impact type, then the OPT_ValveSource_User hasn't automatically been checked.
                                'Therefore, check it now.
                                If .LossValueUser > 0 Then
                                    ' The stored index matched no list item but a positive user K
                                    ' value exists, so the valve becomes a user K-constant valve.
                                    ' For example, an unmatched AddLossIndex with LossValueUser =
                                    ' 2.5 gives source User, LossType VLT_USER_KCONST and TXT_Loss
                                    ' "2.5".
                                    .ValveSource = valveSourceEnum.valveSourceUser
                                    OPT_ValveSource_User.Checked = True
                                    .LossType = VLT_USER_KCONST
                                    OPT_Loss_KConstant.Checked = True
                                    'Get the value
                                    TXT_Loss.Text = ToSTR(.LossValueUser)
                                Else
                                    'Otherwise, no custom value has been pre-loaded. Just select the first spot in the list and load using the typical HB method.
                                    If CMB_GenericValves.RENVEVIAList.Count > 0 Then
                                        ' Without a positive user value, the first list entry is
                                        ' chosen as the fallback. An empty list leaves the combo
                                        ' with nothing selected.
                                        CMB_GenericValves.SelectedIndex = 0
                                    End If
                                End If
                            End If

                        Case VLT_HB_EQUIVLEVGTH
                            ' The stored length units are looked up in the units list. The value
                            ' "None" falls back to the "feet" entry, so the adjusted-length label
                            ' always mirrors the combo text.
                            Dim unitsIndex As Integer
                            'Load the units for this option as done in the default handbook option
                            If Not .EquivLengthUnits = "None" Then
                                unitsIndex = CMB_LengthUnits.RENVEVIAListGetIndex(.EquivLengthUnits)
                                CMB_LengthUnits.SelectedIndex = unitsIndex
                                LBL_AdjustedLengthUnits.Text = CMB_LengthUnits.Text
                            Else
                                unitsIndex = CMB_LengthUnits.RENVEVIAListGetIndex("feet")
                                CMB_LengthUnits.SelectedIndex = unitsIndex
                                LBL_AdjustedLengthUnits.Text = CMB_LengthUnits.Text
                            End If
                            OPT_ValveSource_EquivLength.Checked = True
                            ' The alternate-loss combo is set to the stored sub-type. The length
                            ' values and the user option follow only for the resistance-curve
                            ' sub-type.
                            CMB_AltLoss.SelectedIndex = CMB_AltLoss.RENVEVIAListGetIndex(.EquivLengthLossType)
                            If (.EquivLengthLossType = VLT_USER_RESISTCURVE) Then
                                ' A negative stored length leaves the box blank, while zero is
                                ' shown; the adjusted length follows the same rule.
                                If (.LossValueUser >= 0) Then TXT_LengthVal.Text = ToSTR(.LossValueUser)
                                If (.LossValueUser2 >= 0) Then
                                    TXT_AdjustedLengthVal.Text = ToSTR(.LossValueUser2)
                                End If
                                OPT_ValveSource_User.Checked = True
                                ' The length box is enabled here for the user resistance-curve
                                ' entry; this procedure enables it on no other path.
                                TXT_LengthVal.Enabled = True
                            End If

                        Case VLT_HB_DARBY3K
                            OPT_ValveSource_Darby3K.Checked = True
                            ' The alternate-loss combo shows the stored Darby sub-type. The three
                            ' user values are read only for sub-type 11.
                            CMB_AltLoss.SelectedIndex = CMB_AltLoss.RENVEVIAListGetIndex(.Darby3KLossType)
                            If (.Darby3KLossType = 11) Then
                                ' Each of the three values is shown only when it is zero or more.
                                ' For example, LossValueUser2 = -1 leaves TXT_Loss2 blank while
                                ' the other two still load.
                                If .LossValueUser >= 0 Then TXT_Loss.Text = ToSTR(.LossValueUser)
                                If .LossValueUser2 >= 0 Then
                                    'Cd = first loss value input for valve
                                    TXT_Loss2.Text = ToSTR(.LossValueUser2)
                                End If
                                If .LossValueUser3 >= 0 Then
                                    'Ct = Second loss value input for avlve
                                    TXT_Loss3.Text = ToSTR(.LossValueUser3)
                                End If
                                OPT_ValveSource_User.Checked = True
                            End If


                        Case VLT_HB_REDUCEDPORT
                            OPT_Loss_ReducedPort.Checked = True
                            ' RedPortType is used directly as the list position. Types above 7
                            ' switch the units combo to area units and relabel the input as a port
                            ' area.
                            CMB_RedPortType.SelectedIndex = .RedPortType
                            If .RedPortType > 7 Then
                                Load_Area_Units(CMB_RedPortUnits)
                                LBL_PortDia.Text = "Port Area (a1)"
                            End If
                            ' The units combo is positioned only after any switch to area units,
                            ' so the lookup searches the list that matches the port type.
                            CMB_RedPortUnits.SelectedIndex = CMB_RedPortUnits.RENVEVIAListGetIndex(.RedPortUnits)
                            ' Under Option Strict Off the stored port value is converted to text
                            ' implicitly.
                            TXT_PortDia.Text = .PortDia
                            ' The angles are loaded only when the inlet box is enabled. The outlet
                            ' angle is written only when the valve stores separate angles;
                            ' otherwise the same-angle box is checked.
                            If TXT_InletAngle.Enabled Then
                                TXT_InletAngle.Text = .InletAngle
                                If Not .AngleSame Then
                                    CHK_AngleSame.Checked = False
                                    TXT_OutletAngle.Text = .OutletAngle
                                Else
                                    CHK_AngleSame.Checked = True
                                End If
                            Else
                                'set highlighted background if the text box is disabled
                                TXT_InletAngle.BackColor = System.Drawing.SystemColors.Control
                            End If
                            ' Called after all port fields are written, with False passed, so the
                            ' reduced-port layout is set up from the loaded values.
                            Call ConfigureRedPortLossModel(False)

                        Case 11
                        Case 12
                    End Select

                Case valveSourceEnum.valveSourceUser
                    ' This pass picks only the option button. The variable-Cv and variable-K types
                    ' share the Cv-constant button, so two stored types can show the same option.
                    Select Case .LossType
                        Case VLT_USER_CVCONST
                            OPT_Loss_CvConstant.Checked = True
                        Case VLT_USER_KVCONST
                            OPT_Loss_KvConstant.Checked = True
                        Case VLT_USER_KCONST
                            OPT_Loss_KConstant.Checked = True
                        Case VLT_USER_CVVARY
                            OPT_Loss_CvConstant.Checked = True
                        Case VLT_USER_RESISTCURVE
                            OPT_Loss_ResistanceCurve.Checked = True
                        Case VLT_USER_KCONSTVARY
                            OPT_Loss_CvConstant.Checked = True
                    End Select

                    Select Case .LossType

                        ' The Cv and Kv constants share one loading path.
                        Case VLT_USER_CVCONST, VLT_USER_KVCONST
                            ' A positive SpecialLossType leaves TXT_Loss blank here. Otherwise
                            ' only a strictly positive value is shown, so a stored zero stays
                            ' blank, unlike the K-constant case.
                            If .SpecialLossType > 0 Then
                                'This is no longer a loss model.
                                'Do nothing.
                            Else

                                If .LossValueUser > 0 Then TXT_Loss.Text = ToSTR(.LossValueUser)
                            End If

                            If (.CvKvFromTable = 0) Then
                                'Do nothing.
                            ElseIf (.PctOpen > 0) Then
                                TXT_PctOpen.Text = ToSTR(.PctOpen)
                                If Not EmptyString(TXT_PctOpen.Text) Then
                                    InterpolatedValue = FormJctObj.JValve.OpenPctInfo.GetInterpolatedValue(CSingle(TXT_PctOpen.Text, False, False), 1, True, False, 0)
                                    TXT_Loss.Text = FormatStandard(InterpolatedValue, True)
                                    InterpolatedValue = FormJctObj.JValve.OpenPctInfo.GetInterpolatedValue(CSingle(TXT_PctOpen.Text, False, False), 3, True, False, 0)
                                    TXT_xt.Text = FormatStandard(InterpolatedValue, True)
                                    If CSingle(TXT_xt.Text, False, False) <= 0 Or CSingle(TXT_xt.Text, False, False) > 1 Then
                                        TXT_xt.Text = ""
                                    End If

                                End If
                            End If

                        Case VLT_USER_KCONST
                            ' Zero is a valid K value and is shown; only a negative value blanks
                            ' the box.
                            If .LossValueUser >= 0 Then
                                TXT_Loss.Text = ToSTR(.LossValueUser)
                            Else
                                TXT_Loss.Text = ""
                            End If

                        Case VLT_USER_RESISTCURVE
                            ' The resistance-curve option's change handler is called directly, so
                            ' the curve display is built the same way as when the user checks that
                            ' option.
                            Call OPT_Loss_ResistanceCurve_CheckedChanged(OPT_Loss_ResistanceCurve, New System.EventArgs())

                        Case VLT_HB_DARBY3K
                            ' Forces sub-type 11 on the object, so a user-source Darby valve keeps
                            ' the sub-type that made the first Select treat it as a user entry.
                            ' The following test is then always met.
                            .Darby3KLossType = 11 'Maintain status quo.
                            CMB_AltLoss.SelectedIndex = CMB_AltLoss.RENVEVIAListGetIndex(.Darby3KLossType)
                            If (.Darby3KLossType = 11) Then
                                If (.LossValueUser >= 0) Then TXT_Loss.Text = ToSTR(.LossValueUser)
                                If (.LossValueUser2 >= 0) Then
                                    'Bug 1077 - Cd = first loss value input for valve
                                    TXT_Loss2.Text = ToSTR(.LossValueUser2)
                                End If
                                If (.LossValueUser3 >= 0) Then
                                    'Bug 1077 - Ct = Second loss value input for avlve
                                    TXT_Loss3.Text = ToSTR(.LossValueUser3)
                                End If
                            End If

                        Case VLT_HB_EQUIVLEVGTH
                            'Bug 835 - load the units for this option as done in the default handbook option
                            If Not .EquivLengthUnits = "None" Then
                                ComboIndex = CMB_LengthUnits.RENVEVIAListGetIndex(.EquivLengthUnits)
                                CMB_LengthUnits.SelectedIndex = ComboIndex
                                LBL_AdjustedLengthUnits.Text = CMB_LengthUnits.Text
                            Else
                                ComboIndex = CMB_LengthUnits.RENVEVIAListGetIndex("feet")
                                CMB_LengthUnits.SelectedIndex = ComboIndex
                                LBL_AdjustedLengthUnits.Text = CMB_LengthUnits.Text
                            End If
                            ' Under the user source the sub-type is forced to the resistance curve
                            ' before the combo is positioned, so the length values below always
                            ' load here.
                            .EquivLengthLossType = VLT_USER_RESISTCURVE
                            CMB_AltLoss.SelectedIndex = CMB_AltLoss.RENVEVIAListGetIndex(.EquivLengthLossType)
                            If (.EquivLengthLossType = VLT_USER_RESISTCURVE) Then
                                If (.LossValueUser >= 0) Then TXT_LengthVal.Text = ToSTR(.LossValueUser)
                                If (.LossValueUser2 >= 0) Then
                                    TXT_AdjustedLengthVal.Text = ToSTR(.LossValueUser2)
                                End If
                            End If

                    End Select

                Case valveSourceEnum.valveSourceDarby3K
                    If .Darby3KLossType = 11 Then
                        .ValveSource = valveSourceEnum.valveSourceUser
                    Else
                        .ValveSource = valveSourceEnum.valveSourceHandbook
                    End If
                    CMB_AltLoss.SelectedIndex = CMB_AltLoss.RENVEVIAListGetIndex(.Darby3KLossType)
                    If (.Darby3KLossType = 11) Then
                        If (.LossValueUser >= 0) Then TXT_Loss.Text = ToSTR(.LossValueUser)
                        If (.LossValueUser2 >= 0) Then
                            'Bug 1077 - Cd = first loss value input for valve
                            TXT_Loss2.Text = ToSTR(.LossValueUser2)
                        End If
                        If (.LossValueUser3 >= 0) Then
                            'Bug 1077 - Ct = Second loss value input for avlve
                            TXT_Loss3.Text = ToSTR(.LossValueUser3)
                        End If
                    End If

                Case valveSourceEnum.valveSourceEquivLength
                    If .EquivLengthLossType = VLT_USER_RESISTCURVE Then
                        .ValveSource = valveSourceEnum.valveSourceUser
                    Else
                        .ValveSource = valveSourceEnum.valveSourceHandbook
                    End If
                    'Bug 835 - load the units for this option as done in the default Handbook option
                    If Not .EquivLengthUnits = "None" Then
                        ComboIndex = CMB_LengthUnits.RENVEVIAListGetIndex(.EquivLengthUnits)
                        CMB_LengthUnits.SelectedIndex = ComboIndex
                        LBL_AdjustedLengthUnits.Text = CMB_LengthUnits.Text
                    Else
                        ComboIndex = CMB_LengthUnits.RENVEVIAListGetIndex("feet")
                        CMB_LengthUnits.SelectedIndex = ComboIndex
                        LBL_AdjustedLengthUnits.Text = CMB_LengthUnits.Text
                    End If

                    CMB_AltLoss.SelectedIndex = CMB_AltLoss.RENVEVIAListGetIndex(.EquivLengthLossType)
                    If (.EquivLengthLossType = VLT_USER_RESISTCURVE) Then
                        If (.LossValueUser >= 0) Then TXT_LengthVal.Text = ToSTR(.LossValueUser)
                        If (.LossValueUser2 >= 0) Then
                            TXT_AdjustedLengthVal.Text = ToSTR(.LossValueUser2)
                        End If
                    End If

                Case valveSourceEnum.valveSourceCharacteristic
                    ' A characteristic valve shows the Kv option only for a stored Kv constant;
                    ' every other loss type shows Cv.
                    If .LossType = VLT_USER_KVCONST Then
                        OPT_Loss_KvConstant.Checked = True
                    Else
                        OPT_Loss_CvConstant.Checked = True
                    End If
                    ' Str is used here instead of ToSTR. Str puts a leading space before
                    ' non-negative numbers and always uses a period as the decimal separator.
                    TXT_Loss.Text = Str(.LossValue(diaChangeEnum.diaInput))


            End Select


            If SpecialValveCurve Then
                'This is no longer a loss model.
            End If


            ' Cv and Kv valves load xt, FD, FL and the inner diameter; every other loss type loads
            ' the restricted area instead. A positive stored xt replaces any xt text written
            ' earlier in this procedure.
            If ((.LossType = VLT_USER_CVCONST) Or (.LossType = VLT_USER_KVCONST)) Then
                ' Each of xt, FD and FL is shown only when strictly positive, so zero or a
                ' negative value leaves its box blank.
                If (.XT(diaChangeEnum.diaInput) > 0) Then
                    TXT_xt.Text = ToSTR(.XT(diaChangeEnum.diaInput))
                End If
                If (.FD > 0) Then
                    TXT_FD.Text = ToSTR(.FD)
                End If

                If (.FL > 0) Then
                    TXT_FL.Text = ToSTR(.FL)
                End If
                ' The diameter value is written only when the stored units exist and the units
                ' combo reports it was set, so the number never appears without its units.
                If UnitsExist(.IDUnits) Then
                    DataChanged = Change_ComboBox_ListIndex(CMB_IDUnits, .IDUnits, False, False, False)
                    If DataChanged Then TXT_ID.Text = ToSTR(.ID)
                End If
            Else
                'load restrictedarea data
                If UnitsExist(.RestrictedAreaUnits) Then
                    ' The restricted-area value follows the same rule: it is shown only when the
                    ' stored units exist and the combo reports True.
                    DataChanged = Change_ComboBox_ListIndex(CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False)
                    If DataChanged Then TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
                End If
            End If


            ' The restricted-area box was emptied at the start and is filled only on the non-Cv/Kv
            ' path, so the optional-losses panel opens only when a restricted area was loaded.
            If TXT_RestrictedArea.Text <> "" Then PNL_RestrictedAndOptionalLosses.IsExpanded = True

            ' A K-constant valve can also carry reduced-port data. This block repeats the
            ' reduced-port loading from the handbook case for that combination, and it needs
            ' UseRedPortLoss to be True.
            If OPT_Loss_KConstant.Checked Then
                If .UseRedPortLoss = True Then

                    CMB_RedPortType.SelectedIndex = .RedPortType
                    ' As above, port types above 7 take an area instead of a diameter, and the
                    ' units list is replaced before its index is looked up.
                    If .RedPortType > 7 Then
                        Load_Area_Units(CMB_RedPortUnits)
                        LBL_PortDia.Text = "Port Area (a1)"
                    End If
                    CMB_RedPortUnits.SelectedIndex = CMB_RedPortUnits.RENVEVIAListGetIndex(.RedPortUnits)
                    TXT_PortDia.Text = .PortDia
                    If TXT_InletAngle.Enabled Then
                        TXT_InletAngle.Text = .InletAngle
                        If Not .AngleSame Then
                            CHK_AngleSame.Checked = False
                            TXT_OutletAngle.Text = .OutletAngle
                        Else
                            CHK_AngleSame.Checked = True
                        End If

                    Else
                        'set highlighted background if the text box is disabled
                        TXT_InletAngle.BackColor = System.Drawing.SystemColors.Control
                    End If
                    ' The reduced-port layout is set up again once these fields are written.
                    Call ConfigureRedPortLossModel(False)
                End If
            End If


            'In all cases, load the open % and flow multipliers into their grids.
            With .LossMultipliers

                ' Each data point fills one row. Column 1 holds the X value and columns 2 to 9
                ' hold Y groups 1 to 8. Odd groups always go to columns 2, 4, 6 and 8. Even groups
                ' are written only when there is more than one Y group and the grid is wide
                ' enough. For example, with Cols = 8 groups 2, 4 and 6 load but group 8 is skipped
                ' because Cols > 9 fails.
                For Index = 1 To .NumDataPoints
                    GRD_LossMultiplier.set_TextMatrix(Index, 1, ToSTR(.XValue(Index)))

                    'VALIDATION
                    VerifyMaxThreshold = .YValue(Index, 1)
                    ' A value that is not greater than the number returned by
                    ' GetSpecialOutputFlags(0, True) is shown as an empty cell instead of a
                    ' number. The same test is repeated for every cell below.
                    If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(Index, 2, ToSTR(.YValue(Index, 1)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(Index, 2, "")
                    End If
                    ' VB's And does not short-circuit, so both the group count and the column
                    ' count are evaluated before the even-group cell is written.
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 3 Then
                        VerifyMaxThreshold = .YValue(Index, 2)
                        If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(Index, 3, ToSTR(.YValue(Index, 2)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(Index, 3, "")
                        End If
                    End If

                    VerifyMaxThreshold = .YValue(Index, 3)
                    If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(Index, 4, ToSTR(.YValue(Index, 3)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(Index, 4, "")
                    End If
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 5 Then
                        VerifyMaxThreshold = .YValue(Index, 4)
                        If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(Index, 5, ToSTR(.YValue(Index, 4)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(Index, 5, "")
                        End If
                    End If

                    VerifyMaxThreshold = .YValue(Index, 5)
                    If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(Index, 6, ToSTR(.YValue(Index, 5)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(Index, 6, "")
                    End If
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 7 Then
                        VerifyMaxThreshold = .YValue(Index, 6)
                        If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(Index, 7, ToSTR(.YValue(Index, 6)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(Index, 7, "")
                        End If
                    End If

                    VerifyMaxThreshold = .YValue(Index, 7)
                    If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(Index, 8, ToSTR(.YValue(Index, 7)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(Index, 8, "")
                    End If
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 9 Then
                        VerifyMaxThreshold = .YValue(Index, 8)
                        If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(Index, 9, ToSTR(.YValue(Index, 8)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(Index, 9, "")
                        End If
                    End If
                    'END OF Validation

                Next Index

                ' The multiplier units combo is set after the rows are filled; its Boolean result
                ' is not used.
                DataChanged = Change_ComboBox_ListIndex(CMB_MultiplierDiameterUnits, .XUnits, False, False, False)
            End With

            'Show/Load Valve Base Area solver.
            CMB_BaseAreaType.SelectedIndex = CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)

            ' Base area types below 2 skip the user base area. For type 2 or higher with existing
            ' units, the value is shown only when the units are found in the list, and
            ' ProcessPipeValve then runs on what was loaded.
            If Not (.BaseAreaType < 2) Then
                If UnitsExist(.BaseAreaUnits) Then
                    CMB_UserBaseAreaUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_UserBaseAreaUnits, .BaseAreaUnits, False, False)
                    If CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
                        TXT_UserBaseArea.Text = ToSTR(.BaseAreaValue)
                    End If

                    ' Runs only on the path where the user base-area units exist, after the units
                    ' and value boxes are set.
                    ProcessPipeValve()

                End If
            End If
            'init FlexFlo checkbox if FlexFlowUsed
            If .GroveFlexflowUsed Then
                ' The checkbox and frame become visible only for a valve that uses FlexFlo. Its
                ' units come from the X units of TransientData(1). When it is unused the box is
                ' unchecked, and its visibility is not changed here.
                CHK_GroveFlexFlo.Visible = True
                FRM_GroveFlexFlo.Visible = True
                CHK_GroveFlexFlo.CheckState = System.Windows.Forms.CheckState.Checked
                'Load FlexFlo data
                DataChanged = Change_ComboBox_ListIndex(CMB_GroveFlexFloUnits, .TransientData(1).XUnits, False, False, False)
            Else
                CHK_GroveFlexFlo.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            TXT_Char_Rangeability.Text = ""
            ' Rangeability is shown only when strictly positive; otherwise the box stays empty.
            If .CharRangeability > 0 Then
                TXT_Char_Rangeability.Text = ToSTR(.CharRangeability)
            End If
            ' The percentage is reloaded here and replaces any text set earlier. A characteristic
            ' valve also shows zero, while other sources need a positive value. For example,
            ' PctOpen = 0 shows "0" for characteristic and leaves the box blank otherwise.
            TXT_PctOpen.Text = ""
            If .ValveSource = valveSourceEnum.valveSourceCharacteristic Then
                If .PctOpen >= 0 Then
                    TXT_PctOpen.Text = ToSTR(.PctOpen)
                End If
            Else
                If .PctOpen > 0 Then
                    TXT_PctOpen.Text = ToSTR(.PctOpen)
                End If
            End If


            With .OpenPctInfo
                ' Tracks the largest group-1 value written to the table. It is read back from the
                ' grid text, so it matches the formatted value shown. If no cell passes the
                ' threshold it stays 0 and the full-open box is left empty.
                Dim MaxCV As Single
                MaxCV = 0.0#
                ' The grid is prepared with the point count before any row is written.
                Call ResetMaxGridRowsOnDataLoad(GRD_PctOpen, .NumDataPoints, 1, True)
                For Index = 1 To .NumDataPoints
                    GRD_PctOpen.set_TextMatrix(Index, 1, ToSTR(.XValue(Index)))
                    VerifyMaxThreshold = .YValue(Index, 1)
                    If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                        GRD_PctOpen.set_TextMatrix(Index, 2, ToSTR(.YValue(Index, 1)))
                        ' Compared only for cells that passed the threshold, so blanked cells
                        ' never affect the maximum. For example, shown values 10, 45 and 30 leave
                        ' MaxCV at 45.
                        If CSingle(GRD_PctOpen.get_TextMatrix(Index, 2), False, False) > MaxCV Then
                            MaxCV = CSingle(GRD_PctOpen.get_TextMatrix(Index, 2), False, False)
                        End If
                    Else
                        GRD_PctOpen.set_TextMatrix(Index, 2, "")
                    End If
                    ' Y groups 2 and 3 go to columns 3 and 4 with the same threshold rule but do
                    ' not affect MaxCV.
                    VerifyMaxThreshold = .YValue(Index, 2)
                    If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                        GRD_PctOpen.set_TextMatrix(Index, 3, ToSTR(.YValue(Index, 2)))
                    Else
                        GRD_PctOpen.set_TextMatrix(Index, 3, "")
                    End If
                    VerifyMaxThreshold = .YValue(Index, 3)
                    If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                        GRD_PctOpen.set_TextMatrix(Index, 4, ToSTR(.YValue(Index, 3)))
                    Else
                        GRD_PctOpen.set_TextMatrix(Index, 4, "")
                    End If
                Next Index
                ' Str is used again, so a positive maximum appears with a leading space; a maximum
                ' of 0 leaves the box empty.
                TXT_Char_FullOpenCV.Text = If(MaxCV > 0, Str(MaxCV), "")

                ' The flow-area units come from the second Y group, which is the column 3 data.
                DataChanged = Change_ComboBox_ListIndex(CMB_FlowAreaUnits, .YUnits(2), False, False, False)
                ' The leave handler is called after the table and its units are loaded, so it runs
                ' against the filled rows and the percentage set above.
                TXT_PctOpen_Leave(TXT_PctOpen, New System.EventArgs())
            End With

            ' Headers are built before the rows below are written into both transient grids.
            Call LoadTransientGridHeaders()

            ' TransientData indices 0 and 1 map to the first and second transient grids through
            ' the two index constants. Each grid is prepared with its point count before the rows
            ' are written.
            For Index = 0 To 1
                With .TransientData(Index)
                    Select Case Index
                        Case TransientDataIndexFirstTransient
                            Call ResetMaxGridRowsOnDataLoad(GRD_TransientData_FirstTransient, .NumDataPoints, 1, True)
                            For rowLimit = 1 To .NumDataPoints
                                ' Time values are copied as stored when the stored units match the
                                ' display unit for the preferred time unit. Otherwise they are
                                ' multiplied by the conversion factor to the preferred unit and
                                ' formatted. For example, a factor of 0.5 shows a stored 8 as 4.
                                If GetCustomDisplayUnit(ParameterEnum.pTime, ComponentData.ParameterData.PreferredUnits(ParameterEnum.pTime)) = .XUnits Then
                                    GRD_TransientData_FirstTransient.set_TextMatrix(rowLimit, 1, ToSTR(.XValue(rowLimit)))
                                Else
                                    GRD_TransientData_FirstTransient.set_TextMatrix(rowLimit, 1, FormatStandard(.XValue(rowLimit) * GetConversionFactor(ParameterEnum.pTime, .XUnits, ComponentData.ParameterData.PreferredUnits(ParameterEnum.pTime)), True))
                                End If
                                ' Both Y columns use the same threshold rule as the other tables,
                                ' and values at or below it are shown blank.
                                VerifyMaxThreshold = .YValue(rowLimit, 1)
                                If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_FirstTransient.set_TextMatrix(rowLimit, 2, ToSTR(.YValue(rowLimit, 1)))
                                Else
                                    GRD_TransientData_FirstTransient.set_TextMatrix(rowLimit, 2, "")
                                End If
                                VerifyMaxThreshold = .YValue(rowLimit, 2)
                                If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_FirstTransient.set_TextMatrix(rowLimit, 3, ToSTR(.YValue(rowLimit, 2)))
                                Else
                                    GRD_TransientData_FirstTransient.set_TextMatrix(rowLimit, 3, "")
                                End If
                            Next rowLimit
                        ' The second transient uses the same conversion and threshold rules as the
                        ' first.
                        Case TransientDataIndexSecondTransient
                            Call ResetMaxGridRowsOnDataLoad(GRD_TransientData_SecondTransient, .NumDataPoints, 1, True)

                            For rowLimit = 1 To .NumDataPoints
                                If GetCustomDisplayUnit(ParameterEnum.pTime, ComponentData.ParameterData.PreferredUnits(ParameterEnum.pTime)) = .XUnits Then
                                    GRD_TransientData_SecondTransient.set_TextMatrix(rowLimit, 1, ToSTR(.XValue(rowLimit)))
                                Else
                                    GRD_TransientData_SecondTransient.set_TextMatrix(rowLimit, 1, FormatStandard(.XValue(rowLimit) * GetConversionFactor(ParameterEnum.pTime, .XUnits, ComponentData.ParameterData.PreferredUnits(ParameterEnum.pTime)), True))
                                End If
                                VerifyMaxThreshold = .YValue(rowLimit, 1)
                                If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_SecondTransient.set_TextMatrix(rowLimit, 2, ToSTR(.YValue(rowLimit, 1)))
                                Else
                                    GRD_TransientData_SecondTransient.set_TextMatrix(rowLimit, 2, "")
                                End If
                                VerifyMaxThreshold = .YValue(rowLimit, 2)
                                If VerifyMaxThreshold > GetSpecialOutputFlags(0, True) Then
                                    GRD_TransientData_SecondTransient.set_TextMatrix(rowLimit, 3, ToSTR(.YValue(rowLimit, 2)))
                                Else
                                    GRD_TransientData_SecondTransient.set_TextMatrix(rowLimit, 3, "")
                                End If
                            Next rowLimit

                    End Select
                End With

                Select Case Index
                    Case TransientDataIndexFirstTransient
                        ' Each repeat checkbox is set from the RepeatTransient flag with the same
                        ' index as its grid.
                        Call SetCheckBox(CHK_RepeatTransient_FirstTransient, .RepeatTransient(Index))
                    Case TransientDataIndexSecondTransient
                        Call SetCheckBox(CHK_RepeatTransient_SecondTransient, .RepeatTransient(Index))
                End Select
            Next Index

            ' Negative settings are clamped to 0 on the object itself before the option buttons
            ' are chosen. For example, a stored AbsoluteTime of -1 is saved as 0 and selects the
            ' option matching 0 below.
            If .PctDependentValues < 0 Then .PctDependentValues = 0
            If .TransientSpecialCondition < 0 Then .TransientSpecialCondition = 0
            If .AbsoluteTime < 0 Then .AbsoluteTime = 0


            ' Only stored values 0 and 1 check an xt-source option; any other value leaves both
            ' unchanged.
            Select Case .XtSource
                Case 0 'valveXtSourceUser
                    OPT_XtSource_User.Checked = True
                Case 1 'valveXtSourceOpenPct
                    OPT_XtSource_OpenPct.Checked = True
            End Select
            ' The transient, apply and event option groups are cleared, so only the options chosen
            ' from the stored values below stay checked.
            Call ClearOptions(FRM_TransientData)
            Call ClearOptions(FRM_ApplyTransient)
            Call ClearOptions(FRM_Event)

            Select Case .PctDependentValues
                Case eSourcePctDependentValues.Absolute
                    OPT_AbsoluteTransient_Absolute.Checked = True 'Don't set the source to absolute.  This will set the enable all command button to false
                Case eSourcePctDependentValues.Relative
                    OPT_AbsoluteTransient_Relative.Checked = True 'Don't set the source to relative.  This will set the enable all command button to false
                Case eSourcePctDependentValues.OpenPct
                    OPT_AbsoluteTransient_OpenPct.Checked = True 'Don't set the source to openpct.  This will set the enable all command button to false
            End Select

            ' The start option follows AbsoluteTime; a value matching none of the four cases
            ' leaves every start option unchecked.
            Select Case .AbsoluteTime
                Case eTransientxSource.Time
                    OPT_StartTransient_Time.Checked = True
                Case eTransientxSource.JunctionEvent_1
                    OPT_StartTransient_Single.Checked = True
                Case eTransientxSource.JunctionEvent_2
                    OPT_StartTransient_DualCyclic.Checked = True
                Case eTransientxSource.JunctionEvent_3
                    OPT_StartTransient_DualSequential.Checked = True
            End Select

            ' Event 1 loads only when AbsoluteTime is not below JunctionEvent_1, and event 2 only
            ' when it is not below JunctionEvent_2. The comparisons depend on the numeric order of
            ' those enum values.
            For i = 0 To 1
                Select Case i
                    Case TransientEventIndexEvent1
                        If Not (.AbsoluteTime < eTransientxSource.JunctionEvent_1) Then
                            Call LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                            ' A negative stored event parameter skips loading the whole event, so
                            ' the event combos keep whatever LoadEventsinCombo left.
                            If Not .EventParameter(i) < 0 Then
                                ComboIndex = CMB_EventParameter_FirstEvent.RENVEVIAListGetIndex(.EventParameter(i))
                                If Not ComboIndex < 0 Then CMB_EventParameter_FirstEvent.SelectedIndex = ComboIndex
                                If ComboIndex = transEvent.user_mulcon Then
                                    ' The multi-condition ID is "M" followed by the operator value
                                    ' padded to three digits. For example, operator 7 gives
                                    ' "M007".
                                    CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(i), "000")
                                End If
                                ComboIndex = CMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(.EventOperator(i))
                                EventParameterType = .EventParameter(i)
                                ' For any parameter other than time, fld_ or fld_fd, an operator
                                ' of 2 or one not found in the list clears the operator combo and
                                ' marks the value box as undefined. The other parameters keep the
                                ' found operator.
                                If Not (EventParameterType = transEvent.time_) And Not (EventParameterType = transEvent.fld_) And Not (EventParameterType = transEvent.fld_fd) _
                                    And (.EventOperator(i) = 2 Or ComboIndex = -1) Then 'This can happen if an event with multi conditions was loaded as the operator will be undefined.
                                    CType(CMB_EventOperator_FirstEvent, System.Windows.Forms.ComboBox).ResetText()
                                    CMB_EventOperator_FirstEvent.SelectedIndex = -1
                                    Call ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, ArrowDirection.Right, Nothing, "")
                                Else
                                    If Not ComboIndex < 0 Then CMB_EventOperator_FirstEvent.SelectedIndex = ComboIndex
                                End If
                                'Load the value.
                                If Change_ComboBox_ListIndex(CMB_EventValueUnits_FirstEvent, .EventValueUnits(i), False, False, False) Then
                                    ' The event value is written only when the units combo reports
                                    ' it was set, so a value never shows without its units.
                                    TXT_EventValue_FirstEvent.Text = ToSTR(.EventValue(i))
                                End If

                                'Load the event vessel and object selection;
                                'these options should be inactive if the 'time' option has been selected.
                                ComboIndex = CMB_EventFirstLocation_FirstEvent.RENVEVIAListGetIndex(.EventFirstLocation(i))
                                ' Location and object combos are changed only when the stored item
                                ' is found; an unmatched item leaves the combo as
                                ' LoadEventsinCombo set it.
                                If Not ComboIndex < 0 Then CMB_EventFirstLocation_FirstEvent.SelectedIndex = ComboIndex
                                ComboIndex = CMB_EventFirstObject_FirstEvent.RENVEVIAListGetIndex(.EventFirstObject(i))
                                If Not ComboIndex < 0 Then CMB_EventFirstObject_FirstEvent.SelectedIndex = ComboIndex
                                ComboIndex = CMB_EventSecondLocation_FirstEvent.RENVEVIAListGetIndex(.EventSecondLocation(i))
                                If Not ComboIndex < 0 Then CMB_EventSecondLocation_FirstEvent.SelectedIndex = ComboIndex
                                ComboIndex = CMB_EventSecondObject_FirstEvent.RENVEVIAListGetIndex(.EventSecondObject(i))
                                If Not ComboIndex < 0 Then CMB_EventSecondObject_FirstEvent.SelectedIndex = ComboIndex
                            End If
                        End If

                    Case 1
                        ' The second event follows the same loading rules, using index 1 and its
                        ' own controls.
                        If Not (.AbsoluteTime < eTransientxSource.JunctionEvent_2) Then
                            Call LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                            If Not .EventParameter(i) < 0 Then
                                ComboIndex = CMB_EventParameter_SecondEvent.RENVEVIAListGetIndex(.EventParameter(i))
                                If Not ComboIndex < 0 Then CMB_EventParameter_SecondEvent.SelectedIndex = ComboIndex
                                If ComboIndex = transEvent.user_mulcon Then
                                    CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(i), "000")
                                End If
                                ComboIndex = CMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(.EventOperator(i))
                                EventParameterType = .EventParameter(i)
                                If Not (EventParameterType = transEvent.time_) And Not (EventParameterType = transEvent.fld_) And Not (EventParameterType = transEvent.fld_fd) _
                                    And (.EventOperator(i) = 2 Or ComboIndex = -1) Then 'This can happen if an event with multi conditions was loaded as the operator will be undefined.
                                    CType(CMB_EventOperator_SecondEvent, System.Windows.Forms.ComboBox).ResetText()
                                    CMB_EventOperator_SecondEvent.SelectedIndex = -1
                                    Call ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, ArrowDirection.Right, Nothing, "")
                                Else
                                    If Not ComboIndex < 0 Then CMB_EventOperator_SecondEvent.SelectedIndex = ComboIndex
                                End If
                                'Load the value.
                                If Change_ComboBox_ListIndex(CMB_EventValueUnits_SecondEvent, .EventValueUnits(i), False, False, False) Then
                                    TXT_EventValue_SecondEvent.Text = ToSTR(.EventValue(i))
                                End If

                                'Load the event vessel and object selection;
                                'these options should be inactive if the 'time' option has been selected.
                                ComboIndex = CMB_EventFirstLocation_SecondEvent.RENVEVIAListGetIndex(.EventFirstLocation(i))
                                If Not ComboIndex < 0 Then CMB_EventFirstLocation_SecondEvent.SelectedIndex = ComboIndex
                                ComboIndex = CMB_EventFirstObject_SecondEvent.RENVEVIAListGetIndex(.EventFirstObject(i))
                                If Not ComboIndex < 0 Then CMB_EventFirstObject_SecondEvent.SelectedIndex = ComboIndex
                                ComboIndex = CMB_EventSecondLocation_SecondEvent.RENVEVIAListGetIndex(.EventSecondLocation(i))
                                If Not ComboIndex < 0 Then CMB_EventSecondLocation_SecondEvent.SelectedIndex = ComboIndex
                                ComboIndex = CMB_EventSecondObject_SecondEvent.RENVEVIAListGetIndex(.EventSecondObject(i))
                                If Not ComboIndex < 0 Then CMB_EventSecondObject_SecondEvent.SelectedIndex = ComboIndex
                            End If
                        End If
                End Select
            Next i

            ' The graph is refreshed once, after both transient grids and all event settings are
            ' in place.
            Call UpdateTransientGraph(False)

            If IsAutomatedSizingUsedAny() Then
                ' The constraint list is rebuilt for this junction type. Each stored constraint
                ' whose name is found in it is then checked, and names not found are ignored.
                Optimization_Mod.JctConstraints.LoadConstraintList(LST_Constraints, FormJctObj.JctType)
                For i = 1 To .NumConstraints
                    Index = Find_ListBox_ListIndex(LST_Constraints, .ConstraintName(i), False, False)
                    If Index >= 0 Then LST_Constraints.SetItemChecked(Index, True)
                Next i

                ' The select-all, none and invert buttons are enabled only when the rebuilt list
                ' has items.
                BTN_SelectConstraint_All.Enabled = LST_Constraints.RENVEVIAList.Count > 0
                BTN_SelectConstraint_None.Enabled = LST_Constraints.RENVEVIAList.Count > 0
                BTN_SelectConstraint_Invert.Enabled = LST_Constraints.RENVEVIAList.Count > 0
            End If
            ' Sizing options are cleared first. OptimizeFlag 0 selects do-not-include and 2
            ' selects cost-report-only. Flag 3 selects cost-report-only only when no automated
            ' sizing is used and otherwise leaves nothing checked. Other values also leave nothing
            ' checked.
            Call ClearOptions(FRM_Sizing)
            Select Case .OptimizeFlag
                Case 0
                    OPT_IncludeCost_DoNotInclude.Checked = True
                Case 2
                    OPT_IncludeCost_CostReportOnly.Checked = True
                Case 3
                    If IsAutomatedSizingUsedAny() Then
                    Else
                        OPT_IncludeCost_CostReportOnly.Checked = True
                    End If
            End Select

            ' The cost information list is filled from the junction after the cost option is
            ' chosen.
            Call FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End With


        With FormJctObj

            ' The design-alert IDs are saved in a 1-based array. ReDim with the count gives upper
            ' bound N, so slot 0 stays unused. For example, 3 alerts fill slots 1 to 3 of a 0 to 3
            ' array.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For Index = 1 To .NumDesignAlerts
                SaveDAIDs(Index) = .DesignAlertSetID(Index)
            Next Index
            ' The design-alert list is rebuilt before any item is checked, so the checks below
            ' apply to the fresh list.
            Call ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, ParameterEnum.pDesignAlertID, True)

            For Index = 1 To .NumDesignAlerts
                ' Only alerts with a version of 2 or higher are checked, and only when their set
                ' ID is found in the list's item data. Older alerts stay in the saved ID array but
                ' are not checked.
                If Not .DesignAlertVersion(Index) < 2 Then
                    i = CommonControls.Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(Index))
                    If i >= 0 Then
                        LST_DesignAlerts.SetItemChecked(i, True)
                    End If
                End If
            Next Index

        End With

        ' The shared junction data is loaded after every valve-specific control is set.
        Call LoadCommonJctData(Me)
        'save any "potentially" new raw data file associated with current junction
        RawDataFileName = FormJctObj.RawDataFileName

        ' The three tab checks run last, after all transient, optional and design-alert controls
        ' hold their loaded values.
        Call CheckTransientOnTab()
        Call CheckOptionalDataOnTab()
        Call CheckDesignAlertsOnTab()
    End Sub


End Class
