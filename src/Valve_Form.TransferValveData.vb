' Copies the valve editor's control values into the form's working junction object
' (FormJctObj.JValve), and builds the layout of the two transient-data grids. Transfer_Valve_Data
' first runs the shared junction transfer. It then fills the valve record section by section, from
' area and source through loss type, outlet, reduced port and multipliers. Last, it hands off to
' the optimization and transient transfers, resolves pending raw data, checks the custom name and
' rebuilds design alerts. LoadTransientGridHeaders sets both grids' columns and headings from the
' loss option and the absolute, relative or percent-open choice, then seeds row 1 of the first
' grid through LoadTransientFirstRow. Option Compare Text makes string comparisons such as the
' ones against "None" and "Undefined" ignore case.
Option Compare Text

#Region " Imports "

Imports C1.Win.C1FlexGrid.Classic

#End Region 'Imports

#Region " Class Valve_Form "

Partial Friend Class Valve_Form
    Inherits Form

#Region " Procedures and Functions "

#Region " Data Transfer "

    ''' <summary>
    ''' Order matters here: common junction data goes first, then valve fields are reset before the
    ''' sections that depend on LossType fill them in. Open-percent data is transferred before the
    ''' characteristic Cv/Kv branch reads OpenPctInfo. ChangeTag is passed through unchanged to
    ''' XferCommonJctData.
    ''' </summary>
    Private Sub Transfer_Valve_Data(ChangeTag As Boolean)

        ' ******************************************************************************
        ' *  Description: Sets the Valve object's attributes to match the values from  *
        ' *  the user interface.                                                       *
        ' *  Globals: SystemData, ScreenItems                                          *
        ' *  Logic:                                                                    *
        ' *  Date: - Tu 8/10/04                                                        *
        ' *  Modification history: Method created                                      *
        ' *                                                                            *
        ' ******************************************************************************
        Dim TempString As String
        Dim LineSource As datasourceEnum
        Dim DataRec As String
        Dim Index2 As Integer
        ' Sized 0 to 9 so that the index equals the multiplier grid column being read; only slots
        ' 2 through 9 are used.
        Dim Scratch(9) As Single
        'Turn on error checking.
        If EXE_Mode Then On Error Resume Next

        ' The form is passed through its iCommonJunctionForm interface so the shared transfer
        ' routine can read the common junction controls.
        Dim thisJct As iCommonJunctionForm = Me
        XferCommonJctData(thisJct, ChangeTag)

        With FormJctObj.JValve

            '------------------------------------------------------
            'Heading Data

            ''Set connected pipe info

            'Only set upstream and downstream pipe info if a pipe is connected to the upstream or downstream port
            If LBL_ConnectedPipe_Upstream.Text = "None" And GRP_ExitValve.AFTCheckBox.CheckState = CheckState.Checked Then
                'Don't set connected pipes if no pipe upstream
            ElseIf LBL_ConnectedPipe_Upstream.Text = "None" Or LBL_ConnectedPipe_Downstream.Text = "None" And GRP_ExitValve.AFTCheckBox.CheckState = CheckState.Unchecked Then
                'Exit Valve - Don't set connected pipes if both pipes nor connected pipe downstream
            ElseIf GRP_ExitValve.AFTCheckBox.CheckState = CheckState.Checked Then
                ' Reached only when the exit-valve box is checked and an upstream pipe is shown;
                ' no other combination calls SetConnectedPipes here.
                FormJctObj.SetConnectedPipes(True, False)
            End If

            'Move focus off grid in case cell was in edit mode when TransferData was called
            GRD_Constants.Select()

            ' Units start as "None" and are overwritten only by the user-area branch below.
            .BaseAreaUnits = "None"
            ' A negative selection value (nothing picked) is clamped to 0 on the next lines.
            .BaseAreaType = CMB_BaseAreaType.RENVEVIAListSelectedValue()
            If .BaseAreaType < 0 Then
                .BaseAreaType = 0
            End If
            ' Types 2 and above take the value and units from the user boxes; types 0 and 1 store
            ' 0 and "None". For example, type 1 gives BaseAreaValue 0 and BaseAreaUnits "None".
            If Not (.BaseAreaType < 2) Then
                .BaseAreaValue = CSingle(TXT_UserBaseArea.Text, False, False)
                .BaseAreaUnits = CMB_UserBaseAreaUnits.Text
            Else
                .BaseAreaValue = 0.0#
                .BaseAreaUnits = "None"
            End If

            'GRP_ValveSource
            If OPT_ValveSource_Handbook.Checked Then
                ' If none of the three source options is checked, ValveSource keeps its previous
                ' value.
                .ValveSource = valveSourceEnum.valveSourceHandbook
            ElseIf OPT_ValveSource_User.Checked Then
                .ValveSource = valveSourceEnum.valveSourceUser
            ElseIf OPT_ValveSource_Characteristic.Checked Then
                .ValveSource = valveSourceEnum.valveSourceCharacteristic
            End If

            'CMB_GenericValves
            If .ValveSource = valveSourceEnum.valveSourceHandbook Then
                ' A positive list index is resolved to the ID of the matching AddLossMgr item.
                ' Index 0 or below rewrites the source as user and zeroes both index and ID, so a
                ' handbook source with no valve picked is stored as a user source.
                .AddLossIndex = CMB_GenericValves.RENVEVIAListSelectedValue()
                If .AddLossIndex > 0 Then
                    .AddLossID = AddLossMgr.AddLossItem(.AddLossIndex).ID
                Else
                    .ValveSource = valveSourceEnum.valveSourceUser
                    .AddLossID = 0
                    .AddLossIndex = 0
                End If
            End If
            'GRP_Losses
            'set the special loss type for the Valve
            '(reverse of that in data transfer use radio buttons)
            .SpecialLossType = 0

            ' Each loss option maps to a fixed code: Cv constant 0, Kv constant 7, K constant 1,
            ' resistance curve 3, equivalent length 10, Darby 3K 9, reduced port 13. With none
            ' checked, LossType is left unchanged. The later blocks branch on these codes.
            If OPT_Loss_CvConstant.Checked Then
                .LossType = 0
            ElseIf OPT_Loss_KvConstant.Checked Then
                .LossType = 7
            ElseIf OPT_Loss_KConstant.Checked Then
                .LossType = 1
            ElseIf OPT_Loss_ResistanceCurve.Checked Then
                .LossType = 3
            ElseIf OPT_ValveSource_EquivLength.Checked Then
                .LossType = 10
            ElseIf OPT_ValveSource_Darby3K.Checked Then
                .LossType = 9
            ElseIf OPT_Loss_ReducedPort.Checked Then
                .LossType = 13
            End If

            'Set loss type info based on .LossType

            .FD = 0.0#
            ' FD, FL, ID and xT are zeroed here so that only the Cv/Kv block further down (types 0
            ' and 7) can give them nonzero values.
            .FL = 0.0#
            .ID = 0.0#
            .IDUnits = "None"
            .XtSet(0.0#, diaChangeEnum.diaInput)

            ''Set open pct data
            TransferOpenPctData()

            ''Set rangeability data for characteristic curve
            .CharRangeability = -1.0#
            ' Rangeability is stored only when the text is numeric and above zero. Otherwise it
            ' stays -1; for example "0" or "abc" both leave -1.
            If IsNumeric(TXT_Char_Rangeability.Text) AndAlso CSingle(TXT_Char_Rangeability.Text, False, False) > 0.0# Then
                .CharRangeability = CSingle(TXT_Char_Rangeability.Text, False, False)
            End If

            '------------------------------------------------------
            'Dependent on Loss Type

            ''Setup based on .LossType
            .PctOpen = 0.0#
            ' Reset so that only the characteristic Cv/Kv case below sets the table flag to 1 and
            ' a nonzero PctOpen.
            .CvKvFromTable = 0
            If .LossType = 9 Then
                'Darby 3K Method

                'Set the Darby 3K loss type as selected from the list
                .Darby3KLossType = CMB_AltLoss.RENVEVIAListSelectedValue()
                'Set the .LossValueUser if user method is selected and value provided
                'Default of -1.0 as set above
                If .Darby3KLossType = 11 And Not String.IsNullOrEmpty(TXT_Loss.Text) Then
                    ' Each of the three user values is read only when Darby3KLossType is 11 and
                    ' its box is not empty. Any other type, or an empty box, stores -1.
                    .LossValueUser = CSingle(TXT_Loss.Text, False, False)
                Else
                    .LossValueUser = -1.0#
                End If

                'Add new loss value 2 from user, do same as loss value
                If .Darby3KLossType = 11 And Not String.IsNullOrEmpty(TXT_Loss2.Text) Then
                    .LossValueUser2 = CSingle(TXT_Loss2.Text, False, False)
                Else
                    .LossValueUser2 = -1.0#
                End If

                'Add new loss value 3 from user, do same as loss value
                If .Darby3KLossType = 11 And Not String.IsNullOrEmpty(TXT_Loss3.Text) Then
                    .LossValueUser3 = CSingle(TXT_Loss3.Text, False, False)
                Else
                    .LossValueUser3 = -1.0#
                End If

            ElseIf .LossType = 10 Then
                'Equivalent Length

                'Set the equivalent length loss type as selected from the list
                If OPT_ValveSource_User.Checked Then
                    ' A user valve source forces equivalent-length type 3 whatever the list shows.
                    .EquivLengthLossType = 3
                Else
                    .EquivLengthLossType = CMB_AltLoss.RENVEVIAListSelectedValue()
                End If

                'Set user equivalent length if user method is selected and value provided
                If Not String.IsNullOrEmpty(TXT_LengthVal.Text) And TXT_LengthVal.Text <> GetSpecialOutputTextNA() Then
                    ' An empty box or the special N/A output text stores -1 instead of a number.
                    ' The adjusted length below follows the same rule.
                    .LossValueUser = CSingle(TXT_LengthVal.Text, False, False)
                Else
                    .LossValueUser = -1.0#
                End If

                'Set user adjusted equivalent length if user method is selected and value provided
                If Not String.IsNullOrEmpty(TXT_AdjustedLengthVal.Text) And TXT_AdjustedLengthVal.Text <> GetSpecialOutputTextNA() Then
                    .LossValueUser2 = CSingle(TXT_AdjustedLengthVal.Text, False, False)
                Else
                    .LossValueUser2 = -1.0#
                End If

                'Set Equivalent Length Units
                If CMB_LengthUnits.SelectedIndex <> -1 Then
                    ' Units are taken only when a list item is actually selected; SelectedIndex -1
                    ' stores "None".
                    .EquivLengthUnits = CMB_LengthUnits.Text
                Else
                    .EquivLengthUnits = "None"
                End If

            Else
                Select Case .LossType
                    Case 3
                        ' The resistance curve keeps no single user loss value, so 0 is stored.
                        .LossValueUser = 0.0#
                    Case 1, 13
                        'Set loss based upon xt and restricted area
                        If Not IsNumeric(TXT_Loss.Text) Then
                            ' For K constant and reduced port, non-numeric loss text stores -1.
                            ' The reduced-port block further down relies on this marker.
                            .LossValueUser = -1.0#
                        Else
                            .LossValueUser = CSingle(TXT_Loss.Text, False, False)
                        End If
                    Case 0, 7
                        'Constant Cv/Kv
                        If OPT_ValveSource_Characteristic.Checked Then
                            ' Characteristic source: the flag is set to 1 and the Cv/Kv is read
                            ' from the open-percent table at the typed percent open. This needs
                            ' TransferOpenPctData above to have filled OpenPctInfo already.
                            .CvKvFromTable = 1
                            .PctOpen = CSingle(TXT_PctOpen.Text, False, False)
                            .LossValueUser = FormJctObj.JValve.OpenPctInfo.GetInterpolatedValue(.PctOpen, 1, True, False, 0)
                        Else
                            .LossValueUser = CSingle(TXT_Loss.Text, False, False)
                        End If
                    Case Else
                        ' Loss types not listed above, such as any code not produced by the option
                        ' mapping, convert TXT_Loss directly.
                        .LossValueUser = CSingle(TXT_Loss.Text, False, False)
                End Select
            End If

            '------------------------------------------------------
            'Outlet
            If GRP_ExitValve.AFTCheckBox.CheckState = 1 Then
                ' CheckState 1 is Checked. An exit valve gets ExitType -1 and BackPressureType 1.
                ' An empty pressure or temperature box sets only its units to "None" and leaves
                ' the stored numeric value as it was.
                .ExitType = -1
                .BackPressureType = 1
                If Not String.IsNullOrEmpty(TXT_BackPressure.Text) Then
                    .BackPressure = CSingle(TXT_BackPressure.Text, False, False)
                    .BackPressureUnits = CMB_BackPressureUnits.Text
                Else
                    .BackPressureUnits = "None"
                End If
                If Not String.IsNullOrEmpty(TXT_BackTemperature.Text) Then
                    .BackTemperature = CSingle(TXT_BackTemperature.Text, False, False)
                    .BackTemperatureUnits = CMB_BackTemperatureUnits.Text
                Else
                    .BackTemperatureUnits = "None"
                End If
            Else
                ' A non-exit valve takes the global pressure type and clears back pressure and
                ' temperature values and units.
                .ExitType = 0
                .BackPressureType = ParameterData.PressureType
                .BackPressure = 0.0#
                .BackPressureUnits = "None"
                .BackTemperature = 0.0#
                .BackTemperatureUnits = "None"
            End If

            '------------------------------------------------------
            'Reduced Port Loss Options
            If OPT_Loss_ReducedPort.Checked = True Then
                ' The reduced-port fields are written only while that option is checked; otherwise
                ' only UseRedPortLoss is cleared and the other port fields keep their old values.
                .UseRedPortLoss = True
                .RedPortType = CMB_RedPortType.SelectedIndex
                .PortDia = CSingle(TXT_PortDia.Text, False, False)
                .RedPortUnits = CMB_RedPortUnits.Text
                .InletAngle = CSingle(TXT_InletAngle.Text, False, False)
                .AngleSame = CHK_AngleSame.Checked
                .OutletAngle = CSingle(TXT_OutletAngle.Text, False, False)
                'Since a user defined loss value is being used, set this equal to calculated
                'loss value.  Or flag to set calculated loss
                If Not .LossValueUser > 0.0# Then
                    ' A loss value of zero or below, including the -1 set when the text was not
                    ' numeric, is stored as -1. For example, a typed 0 becomes -1.
                    .LossValueUser = -1
                End If
            Else
                .UseRedPortLoss = False
            End If

            '------------------------------------------------------
            'Restricted Area/Pct Open/Xt

            If .LossType = 0 Or .LossType = 7 Then
                'Constant Kv/Cv
                If CSingle(TXT_xt.Text, False, False) > 0 Then
                    ' For Cv/Kv, xT, FD, FL and ID are each kept only when the typed value is
                    ' positive; anything else stores 0 (and "None" units for ID).
                    ' RestrictedAreaUnits is reset, but the RestrictedArea value itself is not
                    ' touched in this branch.
                    .XtSet(CSingle(TXT_xt.Text, False, False), diaChangeEnum.diaInput)
                Else
                    .XtSet(0.0#, diaChangeEnum.diaInput)
                End If

                .RestrictedAreaUnits = "None"
                If CSingle(TXT_FD.Text, False, False) > 0 Then
                    .FD = CSingle(TXT_FD.Text, False, False)
                Else
                    .FD = 0.0#
                End If
                If CSingle(TXT_FL.Text, False, False) > 0 Then
                    .FL = CSingle(TXT_FL.Text, False, False)
                Else
                    .FL = 0.0#
                End If
                If CSingle(TXT_ID.Text, False, False) > 0 Then
                    .ID = CSingle(TXT_ID.Text, False, False)
                    .IDUnits = CMB_IDUnits.Text
                Else
                    .ID = 0.0#
                    .IDUnits = "None"
                End If

            Else
                ' All other loss types take the restricted area from the text box; an empty box
                ' stores 0 with "None" units.
                If Not String.IsNullOrEmpty(TXT_RestrictedArea.Text) Then
                    .RestrictedArea = CSingle(TXT_RestrictedArea.Text, False, False)
                    .RestrictedAreaUnits = CMB_RestrictedAreaUnits.Text
                Else
                    .RestrictedArea = 0.0#
                    .RestrictedAreaUnits = "None"
                End If
            End If

            '------------------------------------------------------
            'Transient Data
            If OPT_XtSource_User.Checked Then
                ' User source stores 0 and open-percent source stores 1; with neither checked,
                ' XtSource is unchanged.
                .XtSource = 0
            ElseIf OPT_XtSource_OpenPct.Checked Then
                .XtSource = 1
            End If


            '------------------------------------------------------
            'Multipliers
            'Loss multipliers are transfered to XFrmJunctData grid as they change

            Dim TmpGrd As C1FlexGridClassic
            Dim Row As Integer
            'Collect loss multipliers
            TmpGrd = GRD_LossMultiplier
            ' The multiplier list is emptied and rebuilt from scratch on every transfer, so rows
            ' deleted in the grid disappear from the junction.
            FormJctObj.JValve.ClearAllLossMultipliers(False)
            FormJctObj.JValve.LossMultipliers.XUnits = CMB_MultiplierDiameterUnits.Text
            ' Row 0 is the header, so data rows start at 1.
            For Row = 1 To TmpGrd.Rows - 1
                ' Rows whose first column is not numeric are skipped entirely.
                If IsNumeric(TmpGrd.TextMatrix(Row, 1)) Then
                    ' Cv/Kv types read eight values from columns 2 to 9. Any non-numeric cell is
                    ' filled with the special output flag from GetSpecialOutputFlags(3, False),
                    ' converted through its text form.
                    If FormJctObj.JValve.LossType = 0 Or FormJctObj.JValve.LossType = 7 Then
                        For Index2 = 2 To 9
                            If IsNumeric(TmpGrd.TextMatrix(Row, Index2)) Then
                                Scratch(Index2) = CSingle(TmpGrd.TextMatrix(Row, Index2), False, False)
                            Else
                                Scratch(Index2) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                            End If
                        Next Index2
                        FormJctObj.JValve.AddLossMultiplier_Arrow(CSingle(TmpGrd.TextMatrix(Row, 1), False, False), Scratch(2), Scratch(3), Scratch(4), Scratch(5), Scratch(6), Scratch(7), Scratch(8), Scratch(9))
                    Else
                        For Index2 = 2 To 5
                            If IsNumeric(TmpGrd.TextMatrix(Row, Index2)) Then
                                Scratch(Index2) = CSingle(TmpGrd.TextMatrix(Row, Index2), False, False)
                            Else
                                Scratch(Index2) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                            End If
                        Next Index2
                        ' Other loss types read only columns 2 to 5 and pass fixed values 1, 1, 1
                        ' and 0 for the last four arguments.
                        FormJctObj.JValve.AddLossMultiplier_Arrow(CSingle(TmpGrd.TextMatrix(Row, 1), False, False), Scratch(2), Scratch(3), Scratch(4), Scratch(5), 1, 1, 1, 0)
                    End If
                End If
            Next Row
            TmpGrd = Nothing

        End With

        ' Optimization and transient data are transferred only after the valve record above is
        ' fully populated.
        TransferOptimizationData()
        TransferTransientData()

        ' A pending raw-data object with a positive overwrite mode is applied to the junction.
        ' Mode 3 also pushes the change to every junction referencing the same raw-data file.
        ' Otherwise, a raw-data name that differs from the stored junction at CurrentJctIndex and
        ' is not "None" marks the transfer with mode 4.
        If TempRawDataObj IsNot Nothing And TempRawDataOverwrite > 0 Then
            ComponentData.SetRawData(TempRawDataObj, TempRawDataOverwrite)
            If TempRawDataOverwrite = 3 Then
                'save changes
                RawDataManager.UpdateDataForAllReferences(FormJctObj, 1, FormJctObj.RawDataFileName, TempRawDataObj.RefKey, 0)
            End If
            FormJctObj.RawDataFileName = TempRawDataObj.RefKey
        ElseIf FormJctObj.RawDataFileName <> JctObj(CurrentJctIndex).RawDataFileName And FormJctObj.RawDataFileName <> "None" Then
            TempRawDataOverwrite = 4
        End If


        ''Build Custom Record Name if not exists.
        If Not EmptyString(FormJctObj.CustomName) Then
            ' The record is built from the junction's type data. Unless the form is in
            ' custom-junction edit mode, non-custom fields are stripped. If AreAllFieldsNull
            ' reports that fields remain, the custom name is reset to "None".
            TempString = FormJctObj.JValve.BuildJctTypeData(True)
            DataRec = FormJctObj.JValve.BuildJctTypeScenarioData(3, 2, TempString, 0, 2, OriginalCustomData, 0, 0, LineSource, "", -1, 0, 0, 0)
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then
                DataRec = FormJctObj.JValve.RemoveNonCustomData(DataRec)
            End If
            If Not AreAllFieldsNull(DataRec, 0) Then
                FormJctObj.CustomName = "None"
            End If
        End If


        'set design alerts
        With FormJctObj
            ' All alerts are cleared first, then one alert is added for each checked list item, so
            ' unchecking an item removes it from the junction.
            .ClearAllDesignAlerts()
            Dim item As AFTListItem
            For Each item In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(item.Value, 2, ComponentData.objtypesEnum.objtypeJct)
            Next
        End With
    End Sub

#End Region 'Data Transfer

#Region " Grid Setup "

    ''' <summary>
    ''' Sets the column count, headings and alignment of both transient grids, then seeds the first
    ''' grid's first row and sizes both grids. For loss options other than Cv, Kv or K constant, it
    ''' disables the transient containers and returns before touching the grids.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()
        ' ******************************************************************************
        ' *  Description: Set headers for transient grid.  Label depends on if input is*
        ' *                              in Terms of Cv or xT                          *
        ' *  Globals:                                                                  *
        ' *  Logic:                                                SetupTransientGrid  *
        ' *  Date: Du 11/15/05                                                          *
        ' *  Modification history: Method created                                      *
        ' *                                                                            *
        ' ******************************************************************************

        Dim GridRow As Integer
        Dim myGrid As C1FlexGridClassic
        Dim i As Integer
        Dim Temp As String

        'First uncheck the relative transient data
        If OPT_Loss_KConstant.Checked = True Then
            'Only one absolute value, no relative value, uncheck relative option
            If OPT_AbsoluteTransient_OpenPct.Checked Then
                ' K constant has no percent-open mode, so a checked percent-open choice is
                ' switched to absolute and the option is disabled.
                OPT_AbsoluteTransient_OpenPct.Checked = False
                OPT_AbsoluteTransient_Absolute.Checked = True
            End If
            OPT_AbsoluteTransient_OpenPct.Enabled = False
        Else
            OPT_AbsoluteTransient_OpenPct.Enabled = True
        End If

        'Disable all controls in the enabled containers.

        If OPT_Loss_CvConstant.Checked Or OPT_Loss_KvConstant.Checked Or OPT_Loss_KConstant.Checked Then
            ' Only the three constant loss options enable the transient containers. Every other
            ' option disables them and exits here, leaving the grid layout as it was.
            EnableControlsInContainer(Me, FRM_ApplyTransient, True, True, True)
            EnableControlsInContainer(Me, FRM_Event, True, True, False)
            EnableControlsInContainer(Me, FRM_TransientData, True, True, True)
        Else
            EnableControlsInContainer(Me, FRM_ApplyTransient, False, True, True)
            EnableControlsInContainer(Me, FRM_Event, False, False, True)
            EnableControlsInContainer(Me, FRM_TransientData, False, True, True)
            Exit Sub
        End If

        'set the grid standard properties
        For i = 0 To 1
            ' Both grids receive identical layout in this loop.
            Select Case i
                Case 0
                    myGrid = GRD_TransientData_FirstTransient
                Case 1
                    myGrid = GRD_TransientData_SecondTransient
            End Select

            'Set max rows
            SetGridMaxRows(myGrid, 1)

            With myGrid

                'Set columns
                If OPT_AbsoluteTransient_OpenPct.Checked Then
                    ' Percent-open mode has three columns (point, time, percent open); absolute
                    ' and relative modes add a fourth for xT or CdA.
                    .Cols = 3
                Else
                    .Cols = 4
                End If

                'Set Column/Row headings
                .TextMatrix(0, 0) = "Data" & vbNewLine & "Point"
                ' The time heading shows the unit returned by GetCustomDisplayUnit for the
                ' preferred time unit.
                .TextMatrix(0, 1) = "Time" & vbNewLine & "(" & GetCustomDisplayUnit(24, ParameterData.PreferredUnits(24)) & ")"
                If OPT_AbsoluteTransient_Absolute.Checked Then
                    'Column 2 generic heading for absolute value
                    If OPT_Loss_CvConstant.Checked Then
                        .TextMatrix(0, 2) = "Cv"
                    ElseIf OPT_Loss_KvConstant.Checked Then
                        .TextMatrix(0, 2) = "Kv"
                    ElseIf OPT_Loss_KConstant.Checked Then
                        .TextMatrix(0, 2) = "K"
                    End If

                    'Column 3 generic heading for absolute user value Xt or Restricted Area

                    If OPT_Loss_CvConstant.Checked Then
                        .TextMatrix(0, 3) = "xT"
                    ElseIf OPT_Loss_KvConstant.Checked Then
                        .TextMatrix(0, 3) = "xT"
                    ElseIf OPT_Loss_KConstant.Checked Then
                        ' The CdA heading uses the junction's stored restricted-area units when
                        ' UnitsExist accepts them, otherwise the name selected in the units list.
                        Temp = If(UnitsExist(FormJctObj.JValve.RestrictedAreaUnits), FormJctObj.JValve.RestrictedAreaUnits, CMB_RestrictedAreaUnits.RENVEVIAListSelectedNameText)
                        .TextMatrix(0, 3) = "CdA" & vbNewLine & "(" & Temp & ")"
                    End If

                ElseIf OPT_AbsoluteTransient_Relative.Checked Then
                    'Column 2 generic heading for relative value
                    If OPT_Loss_CvConstant.Checked Then
                        .TextMatrix(0, 2) = "% Cv of" & vbNewLine & "Steady State"
                    ElseIf OPT_Loss_KvConstant.Checked Then
                        .TextMatrix(0, 2) = "% Kv of" & vbNewLine & "Steady State"
                    ElseIf OPT_Loss_KConstant.Checked Then
                        .TextMatrix(0, 2) = "% K of " & vbNewLine & "Steady State"
                    End If
                    'Column 3 generic heading for relative user value Xt or Restricted Area

                    If OPT_Loss_CvConstant.Checked Then
                        .TextMatrix(0, 3) = "% xT of" & vbNewLine & "Steady State"
                    ElseIf OPT_Loss_KvConstant.Checked Then
                        .TextMatrix(0, 3) = "% xT of" & vbNewLine & "Steady State"
                    ElseIf OPT_Loss_KConstant.Checked Then
                        .TextMatrix(0, 3) = "% CdA of " & vbNewLine & "Steady State"
                    End If
                Else
                    'Constant Cv always uses percent open, no absolute value available
                    .TextMatrix(0, 2) = "% Open"
                End If

                'number data points
                For GridRow = 1 To .Rows - 1
                    ' Column 0 numbers each data row 1, 2, 3 and so on.
                    .TextMatrix(GridRow, 0) = ToSTR(GridRow)
                Next GridRow

                'alignment
                .FixedAlignment(0) = AlignmentSettings.flexAlignCenterBottom
                .FixedAlignment(1) = AlignmentSettings.flexAlignCenterBottom
                .FixedAlignment(2) = AlignmentSettings.flexAlignCenterBottom
                ' Column 3 is aligned only when it exists, that is outside percent-open mode.
                If Not (OPT_AbsoluteTransient_OpenPct.Checked) Then
                    .FixedAlignment(3) = AlignmentSettings.flexAlignCenterBottom
                End If
                .ColAlignment(0) = AlignmentSettings.flexAlignCenterBottom
                .ColAlignment(1) = AlignmentSettings.flexAlignRightBottom
                .ColAlignment(2) = AlignmentSettings.flexAlignRightBottom
                If Not (OPT_AbsoluteTransient_OpenPct.Checked) Then
                    .ColAlignment(3) = AlignmentSettings.flexAlignRightBottom
                End If

            End With
        Next

        '''''Dynamic portion'''''
        ' Set up the first row
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)

        'Size Grids
        SizeGridGenericTopBottomRowsOnly(GRD_TransientData_FirstTransient, 10, 0)
        ' Both grids are sized to show 10 rows.
        SizeGridGenericTopBottomRowsOnly(GRD_TransientData_SecondTransient, 10, 0)

        'Set column widths weight time twice as much as value
        If OPT_AbsoluteTransient_Absolute.Checked Then
            Dim ColWidth As Integer
            ColWidth = GRD_TransientData_FirstTransient.Width - GRD_TransientData_FirstTransient.ColWidth(0) - GRD_TransientData_FirstTransient.ColWidth(1) - 25
            ' The width left after columns 0 and 1 and a 25 margin is split between columns 2 and
            ' 3, with any odd unit going to column 3. For example, width 1000 with columns 0 and 1
            ' at 100 and 200 leaves 675, giving 337 and 338. Both grids use the first grid's
            ' measurements.
            GRD_TransientData_FirstTransient.ColWidth(2) = Math.Floor(ColWidth / 2)
            GRD_TransientData_FirstTransient.ColWidth(3) = ColWidth - Math.Floor(ColWidth / 2)
            GRD_TransientData_SecondTransient.ColWidth(2) = Math.Floor(ColWidth / 2)
            GRD_TransientData_SecondTransient.ColWidth(3) = ColWidth - Math.Floor(ColWidth / 2)
        End If
    End Sub

    ''' <summary>
    ''' Seeds row 1 (time zero) of the given grid. It does nothing while LoadFlag is set, or unless
    ''' the transient starts on time and the loss option is not resistance curve, equivalent length
    ''' or Darby 3K.
    ''' </summary>
    Private Sub LoadTransientFirstRow(ByVal GRD As C1FlexGridClassic)
        'This is necessary to set default initial conditions that initialize in the same way regardless of
        'the tab opened.
        If Not LoadFlag Then

            If OPT_StartTransient_Time.Checked AndAlso Not OPT_Loss_ResistanceCurve.Checked AndAlso Not OPT_ValveSource_EquivLength.Checked AndAlso Not OPT_ValveSource_Darby3K.Checked Then

                With GRD
                    'Clear grid
                    .Cell(CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 2) = SystemColors.Control

                    'Set time data
                    If OPT_SpecialCondition_Closed.Checked AndAlso .Cols >= 4 Then
                        ' Columns 1 to Cols-2 are painted the control color. The last column is
                        ' painted white only for a closed-valve start on a four-column grid;
                        ' otherwise it is painted the control color too.
                        .Cell(CellPropertySettings.flexcpBackColor, 1, .Cols - 1) = Color.White
                    Else
                        .Cell(CellPropertySettings.flexcpBackColor, 1, .Cols - 1) = SystemColors.Control
                    End If

                    ' The first data point always starts at time 0.
                    .TextMatrix(1, 1) = "0"

                    'Set loss data
                    If OPT_SpecialCondition_Closed.Checked Then
                        If OPT_Loss_CvConstant.Checked OrElse OPT_Loss_KvConstant.Checked Then
                            ' A closed start writes 0 for Cv/Kv and -1 for other loss types. A
                            ' leftover "Undefined" in column 3 is cleared so the user can type a
                            ' value.
                            .TextMatrix(1, 2) = "0"
                        Else
                            .TextMatrix(1, 2) = "-1"
                        End If
                        If .Cols >= 4 Then
                            If .TextMatrix(1, 3) = "Undefined" Then
                                .TextMatrix(1, 3) = ""
                            End If
                        End If
                    Else
                        If OPT_AbsoluteTransient_Absolute.Checked Then
                            'Column 2 generic heading for absolute value
                            If IsNumeric(TXT_Loss.Text) Then
                                If OPT_SpecialCondition_Closed.Checked Then
                                    .TextMatrix(1, 2) = "0"
                                Else
                                    ' Absolute mode copies the steady-state loss text, or writes
                                    ' "Undefined" when it is not numeric.
                                    .TextMatrix(1, 2) = TXT_Loss.Text
                                End If
                            Else
                                .TextMatrix(1, 2) = "Undefined"
                            End If

                            'Column 3 generic heading for absolute user value Xt
                            If OPT_Loss_KConstant.Checked Then
                                ' Column 3 copies the restricted area for K constant and xT
                                ' otherwise, with the same "Undefined" fallback.
                                If IsNumeric(TXT_RestrictedArea.Text) Then
                                    .TextMatrix(1, 3) = TXT_RestrictedArea.Text
                                Else
                                    .TextMatrix(1, 3) = "Undefined"
                                End If
                            Else
                                If IsNumeric(TXT_xt.Text) Then
                                    .TextMatrix(1, 3) = TXT_xt.Text
                                Else
                                    .TextMatrix(1, 3) = "Undefined"
                                End If
                            End If

                        ElseIf OPT_AbsoluteTransient_Relative.Checked Then
                            ' Relative mode starts both columns at 100 percent of steady state.
                            .TextMatrix(1, 2) = "100"
                            .TextMatrix(1, 3) = "100"
                        ElseIf OPT_AbsoluteTransient_OpenPct.Checked Then
                            ' Percent-open mode needs both loss and xT text to be numeric. A
                            ' characteristic source copies TXT_PctOpen. Otherwise the percent open
                            ' is derived from the Cv, and a negative result shows "Undefined".
                            If IsNumeric(TXT_Loss.Text) AndAlso IsNumeric(TXT_xt.Text) Then
                                If Not OPT_ValveSource_Characteristic.Checked Then
                                    Dim x As Single = FormJctObj.JValve.GetOpenPctFromCV(CSng(TXT_Loss.Text), False)
                                    If x >= 0 Then
                                        .TextMatrix(1, 2) = x
                                    Else
                                        .TextMatrix(1, 2) = "Undefined"
                                    End If
                                Else
                                    .TextMatrix(1, 2) = TXT_PctOpen.Text
                                End If
                            Else
                                .TextMatrix(1, 2) = "Undefined"
                            End If
                        End If
                    End If
                End With
            End If

        End If

    End Sub

#End Region 'Grid Setup

#End Region 'Procedures and Functions

End Class

#End Region 'Class Valve_Form
