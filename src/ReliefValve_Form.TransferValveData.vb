' Copies every control on the relief valve specification window into the junction's relief valve
' object. It then updates the form's pending raw data state, the custom junction name and the
' design alerts. XferCommonJctData must run first, and the loss multiplier and transient tables
' are cleared before being rebuilt from their grids. UpdateStatusList reruns the full transfer
' before it lists undefined items. UpdateTransGraph rebuilds the opening or closing transient
' points from the matching grid and graphs them.
Option Compare Text

Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinOptimization
    Implements iSpecWinCurveData
    Implements iFillingDraining

    ''' <summary>
    ''' Receives the list of undefined items that UpdateStatusList asks the junction to show after
    ''' each transfer.
    ''' </summary>
    Public WithEvents LST_Undefined As CodeBase.RENVEVIAListBox
    ''' <summary>
    ''' When checked, this option maps to the CaplugVariable loss type, and it forces NonlinearData
    ''' if the variable loss frame is disabled.
    ''' </summary>
    Public WithEvents OPT_Loss_ResistanceCurve As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Each valve field is written on every call. Empty text normally becomes 0 with units "None",
    ''' and ChangeTag is only passed to XferCommonJctData.
    ''' </summary>
    Private Sub Transfer_ReliefValve_Data(ByVal ChangeTag As Boolean)
        Dim RV As ReliefValve
        Dim i As Integer
        Dim j As Integer
        Dim SourceName As String
        Dim NewCustomData As String
        Dim DataSource As GlobalDeclarations.datasourceEnum
        Dim UnitsData(9) As Single

        ' In EXE_Mode a failing statement, such as a text that will not convert, is skipped, and
        ' the field keeps whatever value it held before.
        If EXE_Mode Then On Error Resume Next

        ' Common junction data goes first, so FormJctObj is current before the relief valve
        ' specifics are written into it.
        Call XferCommonJctData(Me, ChangeTag)

        RV = CType(Me.FormJctObj.JReliefValve, ReliefValve)

        'Valve Type
        If Me.OPT_ValveType_Internal.Checked = True Then
            RV.ValveType = ReliefValveTypeConstants.Internal
        ElseIf Me.OPT_ValveType_Exit.Checked = True Then
            RV.ValveType = ReliefValveTypeConstants.Exit
        ElseIf Me.OPT_ValveType_InlineExit.Checked = True Then
            RV.ValveType = ReliefValveTypeConstants.InlineExit
        End If

        'Loss Type
        If Me.OPT_Loss_CvConstant.Checked = True Then
            ' The loss options are tested in order; if none is checked, LossType keeps its
            ' previous value, and the Select below branches on that value.
            RV.LossType = ReliefValveLossTypeConstants.CvConstant
        ElseIf Me.OPT_Loss_KvConstant.Checked = True Then
            RV.LossType = ReliefValveLossTypeConstants.KvConstant
        ElseIf Me.OPT_Loss_CdAConstant.Checked Then
            RV.LossType = ReliefValveLossTypeConstants.EffectiveAreaConstant
        ElseIf Me.OPT_Loss_KConstant.Checked = True Then
            RV.LossType = ReliefValveLossTypeConstants.KConstant
        ElseIf Me.OPT_Loss_ResistanceCurve.Checked = True Then
            RV.LossType = ReliefValveLossTypeConstants.CaplugVariable
        ElseIf Me.OPT_Loss_CvVariable.Checked = True Then
            RV.LossType = ReliefValveLossTypeConstants.CvVariable
        ElseIf Me.OPT_Loss_KvVariable.Checked = True Then
            RV.LossType = ReliefValveLossTypeConstants.KvVariable
        End If

        'Initialize the Loss Multipliers
        RV.FD = 0
        ' These are reset here so that only the Cv/Kv branch further down can give FD, FL and ID
        ' nonzero values; every other loss type ends with zeros and "None".
        RV.FL = 0
        RV.ID = 0
        RV.IDUnits = "None"

        ' Variable loss types start at 0, and linear data may overwrite that later from
        ' TXT_FullOpenLoss. Effective area reads TXT_OrificeCd, and the rest read TXT_Loss. An
        ' empty box stores -1.
        Select Case RV.LossType
            Case ReliefValveLossTypeConstants.KVariable, ReliefValveLossTypeConstants.CaplugVariable, ReliefValveLossTypeConstants.CvVariable, ReliefValveLossTypeConstants.KvVariable
                RV.LossValueUser = 0
            Case ReliefValveLossTypeConstants.EffectiveAreaConstant
                If Not String.IsNullOrEmpty(Me.TXT_OrificeCd.Text) Then
                    RV.LossValueUser = CommonNumbers.CSingle(Me.TXT_OrificeCd.Text, False, False)
                Else
                    RV.LossValueUser = -1
                End If
            Case Else
                If Not String.IsNullOrEmpty(Me.TXT_Loss.Text) Then
                    RV.LossValueUser = CommonNumbers.CSingle(Me.TXT_Loss.Text, False, False)
                Else
                    RV.LossValueUser = -1
                End If
        End Select

        ' -------------------------------------
        ' Source of the Effective Area for CdA
        ' -------------------------------------

        If Me.OPT_AreaSource_API526.Checked Then
            ' With a user-specified area, the designation is set to -1 so no stale designation
            ' remains.
            RV.CdADataSource = effectiveorfareaSourceEnum.API526
            RV.API526Designation = CType(Me.CMB_API526Designation.RENVEVIAListSelectedValue, api526DesignationEnum)
        ElseIf Me.OPT_AreaSource_User.Checked Then
            RV.CdADataSource = effectiveorfareaSourceEnum.UserSpecified
            RV.API526Designation = CType(-1, api526DesignationEnum)
        End If

        ' The flow area is stored whatever the loss type is, so it survives switching between loss
        ' options.
        If Not String.IsNullOrEmpty(Me.TXT_OrificeEffArea.Text) Then
            RV.FlowArea = CommonNumbers.CSingle(Me.TXT_OrificeEffArea.Text, False, False)
            RV.FlowAreaUnits = Me.CMB_OrificeEffArea_Units.Text
        Else
            RV.FlowArea = 0
            RV.FlowAreaUnits = "None"
        End If


        'Special Case for the Cv and Kv values (g/c=1)
        Call TransferCvXtData()


        'Restricted Area
        If (RV.LossType = ReliefValveLossTypeConstants.CvConstant) Or (RV.LossType = ReliefValveLossTypeConstants.KvConstant) Or (RV.LossType = ReliefValveLossTypeConstants.CvVariable) Or (RV.LossType = ReliefValveLossTypeConstants.KvVariable) Then
            ' For the Cv/Kv loss types, RestrictedArea holds the TXT_xt value with no units. Any
            ' value that is not positive is stored as 0; for example "0.7" gives 0.7 and "-2"
            ' gives 0. FD, FL and ID follow the same rule.
            If CommonNumbers.CSingle(Me.TXT_xt.Text, False, False) > 0 Then
                RV.RestrictedArea = CommonNumbers.CSingle(Me.TXT_xt.Text, False, False)
            Else
                RV.RestrictedArea = 0
            End If
            RV.RestrictedAreaUnits = "None"

            If CommonNumbers.CSingle(Me.TXT_FD.Text, False, False) > 0 Then
                RV.FD = CommonNumbers.CSingle(Me.TXT_FD.Text, False, False)
            Else
                RV.FD = 0
            End If

            If CommonNumbers.CSingle(Me.TXT_FL.Text, False, False) > 0 Then
                RV.FL = CommonNumbers.CSingle(Me.TXT_FL.Text, False, False)
            Else
                RV.FL = 0
            End If

            If CommonNumbers.CSingle(Me.TXT_ID.Text, False, False) > 0 Then
                RV.ID = CommonNumbers.CSingle(Me.TXT_ID.Text, False, False)
                RV.IDUnits = Me.CMB_IDUnits.Text
            Else
                RV.ID = 0
                RV.IDUnits = "None"
            End If
        Else
            ' The other loss types take a real restricted area together with its unit text.
            If Not String.IsNullOrEmpty(Me.TXT_RestrictedArea.Text) Then
                RV.RestrictedArea = CommonNumbers.CSingle(Me.TXT_RestrictedArea.Text, False, False)
                RV.RestrictedAreaUnits = Me.CMB_RestrictedAreaUnits.Text
            Else
                RV.RestrictedArea = 0
                RV.RestrictedAreaUnits = "None"
            End If
        End If


        'Crack Pressure
        RV.CrackPressureType = PressureTypeConstants.Static
        If RV.CrackPressureType < 0 Then RV.CrackPressureType = ComponentData.ParameterData.PressureType
        ' A disabled pressure box counts as empty, so any text left in it is ignored and stored as
        ' 0 "None". Both conditions are evaluated because the code uses And.
        If Not String.IsNullOrEmpty(Me.TXT_Pressure.Text) And Me.TXT_Pressure.Enabled = True Then
            RV.CrackPressure = CommonNumbers.CSingle(Me.TXT_Pressure.Text, False, False)
            RV.CrackPressureUnits = Me.CMB_PressureUnits.Text
        Else
            RV.CrackPressure = 0
            RV.CrackPressureUnits = "None"
        End If

        'Exit Temperature
        If Not String.IsNullOrEmpty(Me.TXT_ExitTemperature.Text) Then
            RV.ExitTemperature = CommonNumbers.CSingle(Me.TXT_ExitTemperature.Text, False, False)
            RV.ExitTemperatureUnits = Me.CMB_ExitTemperatureUnits.Text
        Else
            RV.ExitTemperature = 0
            RV.ExitTemperatureUnits = "None"
        End If

        'Back Pressure
        If Not String.IsNullOrEmpty(Me.TXT_BackPressure.Text) And Me.TXT_BackPressure.Enabled = True Then
            RV.BackPressure = CommonNumbers.CSingle(Me.TXT_BackPressure.Text, False, False)
            RV.BackPressureUnits = Me.CMB_BackPressureUnits.Text
        Else
            RV.BackPressure = 0
            RV.BackPressureUnits = "None"
        End If

        'Opening Type
        If Me.OPT_OpenType_Snap.Checked Then
            RV.OpeningType = OpenCloseTypeConstants.Snap
        ElseIf Me.OPT_OpenType_Time.Checked Then
            RV.OpeningType = OpenCloseTypeConstants.Time
        ElseIf Me.OPT_OpenType_Pressure.Checked Then
            RV.OpeningType = OpenCloseTypeConstants.Pressure
        End If

        'Closing Type
        If Me.OPT_CloseType_Snap.Checked Then
            RV.ClosingType = OpenCloseTypeConstants.Snap
        ElseIf Me.OPT_CloseType_Time.Checked Then
            RV.ClosingType = OpenCloseTypeConstants.Time
        ElseIf Me.OPT_CloseType_Pressure.Checked Then
            RV.ClosingType = OpenCloseTypeConstants.Pressure
        ElseIf Me.OPT_CloseType_Never.Checked Then
            RV.ClosingType = OpenCloseTypeConstants.NeverCloses
        End If

        'Constant Back Pressure Checkbox
        RV.Balanced = Me.CHK_ConstantBackpressure.Checked

        'Variable Loss Data
        If Me.FRM_VariableLossData.Enabled = True Then
            ' An enabled frame decides linear or nonlinear from its options. Linear data replaces
            ' LossValueUser with the full-open loss, overriding the value set above.
            If Me.OPT_LinearLoss.Checked Then
                RV.VariableDataType = ReliefValveDataTypeConstants.LinearData
            ElseIf Me.OPT_NonlinearLoss.Checked Then
                RV.VariableDataType = ReliefValveDataTypeConstants.NonlinearData
            End If

            If RV.VariableDataType = ReliefValveDataTypeConstants.LinearData Then
                RV.LossValueUser = CommonNumbers.CSingle(Me.TXT_FullOpenLoss.Text, False, False)
            End If
        Else
            ' With the frame disabled, only the resistance curve option implies nonlinear data;
            ' every other loss type is treated as linear.
            If Me.OPT_Loss_ResistanceCurve.Checked Then
                RV.VariableDataType = ReliefValveDataTypeConstants.NonlinearData
            Else
                RV.VariableDataType = ReliefValveDataTypeConstants.LinearData
            End If
        End If

        'Closing Pressure
        If Not String.IsNullOrEmpty(Me.TXT_BlowdownPressure.Text) And Me.TXT_BlowdownPressure.Enabled = True Then
            RV.BlowdownPressure = CommonNumbers.CSingle(Me.TXT_BlowdownPressure.Text, False, False)
            RV.BlowdownPressureUnits = Me.CMB_BlowdownPressureUnits.Text
        Else
            ' A valve that never closes takes its blowdown from the crack pressure already stored
            ' above. For example, a crack pressure of 100 in psig gives a blowdown of 100 in psig,
            ' so this must stay after the crack pressure block.
            If RV.ClosingType = OpenCloseTypeConstants.NeverCloses Then
                RV.BlowdownPressure = RV.CrackPressure
                RV.BlowdownPressureUnits = RV.CrackPressureUnits
            Else
                RV.BlowdownPressure = 0
                RV.BlowdownPressureUnits = "None"
            End If
        End If

        'Overpressure
        If Not String.IsNullOrEmpty(Me.TXT_Overpressure.Text) And Me.TXT_Overpressure.Enabled = True Then
            RV.OverPressure = CommonNumbers.CSingle(Me.TXT_Overpressure.Text, False, False)
            RV.OverPressureUnits = Me.CMB_OverpressureUnits.Text
        Else
            RV.OverPressure = 0
            RV.OverPressureUnits = "None"
        End If

        RV.PresetProfileType = Me.LST_Profiles.RENVEVIAListSelectedValue

        'Remote Sensing
        RV.UseRemoteSensing = Me.CHK_RemoteSensing.Checked
        ' A negative selection means no pipe and stores 0. Otherwise the selected value indexes
        ' PipeObj, and that pipe's Number is stored rather than the index.
        If Me.CMB_RemotePipe.RENVEVIAListSelectedValue < 0 Then
            RV.RemotePipeNumber = 0
        Else
            RV.RemotePipeNumber = PipeObj(Me.CMB_RemotePipe.RENVEVIAListSelectedValue).Number
        End If

        If Me.OPT_RemoteInlet.Checked Then
            RV.RemoteLocationType = RemoteSensingLocationTypeConstants.Inlet
        ElseIf Me.OPT_RemoteOutlet.Checked Then
            RV.RemoteLocationType = RemoteSensingLocationTypeConstants.Outlet
        End If

        'Surge Anticipation
        RV.UseSurgeAnticipation = Me.CHK_SurgeAnticipation.Checked

        'Setpoints
        If Not String.IsNullOrEmpty(Me.TXT_RemoteSetpoint_High.Text) Then
            RV.RemoteSetpointHigh = CommonNumbers.CSingle(Me.TXT_RemoteSetpoint_High.Text, False, False)
            RV.RemoteSetpointHighUnits = Me.CMB_RemoteSetpointUnits_High.Text
        Else
            RV.RemoteSetpointHigh = 0
            RV.RemoteSetpointHighUnits = "None"
        End If

        If Not String.IsNullOrEmpty(Me.TXT_RemoteSetpoint_Low.Text) Then
            RV.RemoteSetpointLow = CommonNumbers.CSingle(Me.TXT_RemoteSetpoint_Low.Text, False, False)
            RV.RemoteSetpointLowUnits = Me.CMB_RemoteSetpointUnits_Low.Text
        Else
            RV.RemoteSetpointLow = 0
            RV.RemoteSetpointLowUnits = "None"
        End If

        ' The valve starts Open only when the junction's special condition is Initial; every other
        ' condition gives Closed.
        If Me.FormJctObj.SpecialCondition = ValveConditionConstants.Initial Then
            RV.ValveState = ValveStateConstants.Open
        Else
            RV.ValveState = ValveStateConstants.Closed
        End If

        'Base Area Calculations
        RV.BaseAreaUnits = "None"
        RV.BaseAreaType = Me.CMB_BaseAreaType.RENVEVIAListSelectedValue
        ' A negative selection is clamped to 0. Types 0 and 1 store no base area value, and only
        ' types 2 and above read the user base area and units.
        If RV.BaseAreaType < 0 Then RV.BaseAreaType = 0
        If RV.BaseAreaType >= 2 Then
            RV.BaseAreaValue = CommonNumbers.CSingle(Me.TXT_UserBaseArea.Text, False, False)
            RV.BaseAreaUnits = Me.CMB_UserBaseAreaUnits.Text
        Else
            RV.BaseAreaValue = 0
            RV.BaseAreaUnits = "None"
        End If

        With Me.GRD_LossMultiplier
            'Transfer the Loss Multiplier Units
            Call FormJctObj.JReliefValve.ClearAllLossMultipliers(False)
            FormJctObj.JReliefValve.LossMultipliers.XUnits = Me.CMB_MultiplierDiameterUnits.Text
            ' The existing multipliers are cleared first, so the table ends up matching the grid
            ' exactly. Row 0 is the header, and rows whose column 1 is not numeric are skipped.
            For i = 1 To .Rows - 1
                If IsNumeric(.TextMatrix(i, 1)) Then
                    ' LossType is read back through FormJctObj.JReliefValve, which RV assigned
                    ' earlier in this method. Cv and Kv constant rows use grid columns 2 to 9.
                    If FormJctObj.JReliefValve.LossType = ReliefValveLossTypeConstants.CvConstant Or FormJctObj.JReliefValve.LossType = ReliefValveLossTypeConstants.KvConstant Then
                        For j = 2 To 9
                            If IsNumeric(.TextMatrix(i, j)) Then
                                UnitsData(j) = CommonNumbers.CSingle(.TextMatrix(i, j), False, False)
                            Else
                                ' A non-numeric cell is replaced by the numeric form of
                                ' GetSpecialOutputFlags(3, False) rather than being left out, so
                                ' every row passes a full argument set.
                                UnitsData(j) = CommonNumbers.CSingle(CommonStrings.ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                            End If
                        Next j

                        Call RV.AddLossMultiplier_Arrow(CommonNumbers.CSingle(.TextMatrix(i, 1), False, False), UnitsData(2), UnitsData(3), UnitsData(4), UnitsData(5), UnitsData(6), UnitsData(7), UnitsData(8), UnitsData(9))
                    Else
                        ' Other loss types read only columns 2 to 5 and pass 1, 1, 1, 0 as the
                        ' last four arguments; UnitsData slots 6 to 9 are not used here.
                        For j = 2 To 5
                            If IsNumeric(.TextMatrix(i, j)) Then
                                UnitsData(j) = CommonNumbers.CSingle(.TextMatrix(i, j), False, False)
                            Else
                                UnitsData(j) = CommonNumbers.CSingle(CommonStrings.ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                            End If
                        Next j

                        Call RV.AddLossMultiplier_Arrow(CommonNumbers.CSingle(.TextMatrix(i, 1), False, False), UnitsData(2), UnitsData(3), UnitsData(4), UnitsData(5), 1, 1, 1, 0)
                    End If
                End If
            Next i
        End With

        'Clean up Pointers
        RV = Nothing

        ' Runs after the valve fields are written, so the optimization data sees the current valve
        ' settings.
        Call TransferOptimizationData()

        ' A positive overwrite mode pushes the pending raw data object. Mode 3 also updates every
        ' reference while RawDataFileName still holds the old name, so that call must come before
        ' the name is replaced on the next lines.
        If (Me.TempRawDataObj IsNot Nothing) And (Me.TempRawDataOverwrite > 0) Then
            Call ComponentData.SetRawData(Me.TempRawDataObj, Me.TempRawDataOverwrite)
            If Me.TempRawDataOverwrite = 3 Then
                Call ComponentData.RawDataManager.UpdateDataForAllReferences(Me.FormJctObj, ComponentData.objtypesEnum.objtypeJct, Me.FormJctObj.RawDataFileName, Me.TempRawDataObj.RefKey, 0)
            End If
            Me.FormJctObj.RawDataFileName = Me.TempRawDataObj.RefKey
        Else
            'Renamed a file; however just transferring the data to the junction
            If ((Me.FormJctObj.RawDataFileName <> JctObj(Me.CurrentJctIndex).RawDataFileName) And (Not (EmptyString(Me.FormJctObj.RawDataFileName)))) Then
                Me.TempRawDataOverwrite = ComponentData.DataManagementConstants.UseFileNotInMemory
            ElseIf (Me.FormJctObj.RawDataFileName <> JctObj(Me.CurrentJctIndex).RawDataFileName) And EmptyString(Me.FormJctObj.RawDataFileName) Then
                Me.TempRawDataOverwrite = ComponentData.DataManagementConstants.RemoveData
            End If
        End If

        'Update the custom data name
        If Not EmptyString(Me.FormJctObj.CustomName) Then
            ' The current type data is combined with OriginalCustomData by
            ' BuildJctTypeScenarioData. Outside custom junction editing, non-custom fields are
            ' then removed. If any field of the result is not null, the junction's custom name is
            ' reset to "None".
            NewCustomData = Me.FormJctObj.JReliefValve.BuildJctTypeData(True)
            SourceName = Me.FormJctObj.JReliefValve.BuildJctTypeScenarioData(3, 2, NewCustomData, 0, 2, OriginalCustomData, 0, 0, DataSource, "", -1, 0, 0, 0)
            If Me.FormUsage <> GlobalDeclarations.specwinUsageEnum.specwinUsageCustomJctEdit Then
                SourceName = Me.FormJctObj.JReliefValve.RemoveNonCustomData(SourceName)
            End If
            If Not CommonStrings.AreAllFieldsNull(SourceName, 0) Then Me.FormJctObj.CustomName = "None"
        End If

        'Transfer DesignAlerts
        With Me.FormJctObj
            ' Alerts are rebuilt from scratch, so unchecking an item removes it. Each checked item
            ' is added by its Value with 2 and the junction object type.
            .ClearAllDesignAlerts()
            For Each DesignAlertObj As CodeBase.AFTListItem In Me.LST_DesignAlerts.CheckedItems
                .AddDesignAlert(DesignAlertObj.Value, 2, ComponentData.objtypesEnum.objtypeJct)
            Next DesignAlertObj
        End With
    End Sub

    ''' <summary>
    ''' Every status refresh rewrites the whole valve from the controls before the undefined items
    ''' are listed, so the list reflects unsaved edits.
    ''' </summary>
    Private Sub UpdateStatusList()
        If EXE_Mode Then On Error Resume Next
        Call Transfer_ReliefValve_Data(False)
        Call Me.FormJctObj.ShowSpecWindowStatus(Me.LST_Undefined)
    End Sub

    ''' <summary>
    ''' Index picks the opening or the closing grid; any other value does nothing. Index is not
    ''' changed even though it is passed ByRef.
    ''' </summary>
    Private Sub UpdateTransGraph(ByRef Index As Integer)
        Dim i As Integer
        Dim TempGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim ValveTransientData As RawDataSet

        Select Case Index
            Case TransientDataConstants.valveopen
                TempGrid = Me.GRD_TransientData_OpeningTransient

                'Remove all the Transients (J menu selection wipes out all the data first, then the points are added)
                Call Me.FormJctObj.JReliefValve.ClearAllTransientData(Index, False)
                ' Only rows with numeric values in both column 1 and column 2 become points. Row 0
                ' holds the unit headers used below.
                For i = 1 To (TempGrid.Rows - 1)
                    If IsNumeric(TempGrid.TextMatrix(i, 1)) Then
                        If IsNumeric(TempGrid.TextMatrix(i, 2)) Then
                            Call Me.FormJctObj.JReliefValve.AddTransientData(Index, CommonNumbers.CSingle(TempGrid.TextMatrix(i, 1), False, False), CommonNumbers.CSingle(TempGrid.TextMatrix(i, 2), False, False))
                        End If
                    End If
                Next i
                TempGrid = Nothing
                ValveTransientData = Me.FormJctObj.JReliefValve.TransientData(Index)
                ' A graph is shown only when at least one point was added. The header units are
                ' copied onto the data set first, and the title uses the junction number, so
                ' junction 12 gives "Junction J12 Transient Data".
                If ValveTransientData.NumDataPoints > 0 Then
                    ValveTransientData.XUnits = Me.GRD_TransientData_OpeningTransient.TextMatrix(0, 1)
                    ValveTransientData.YUnits(1) = Me.GRD_TransientData_OpeningTransient.TextMatrix(0, 2)
                    Call DisplayQuickGraphData(Me, Me.FormJctObj.JReliefValve.TransientData(Index), "", "", "Junction J" & CommonStrings.ToSTR(Me.FormJctObj.Number) & " Transient Data", specwinFieldEnum.None, "", "", "", 1, -1, 100000, -1, -1, True)
                End If
                ValveTransientData = Nothing
            ' This follows the opening case step for step but uses the closing grid, its header
            ' units and the closing transient data.
            Case Is = TransientDataConstants.valveclosed
                TempGrid = Me.GRD_TransientData_ClosingTransient

                'Remove all the Transients (J menu selection wipes out all the data first, then the points are added)
                Call Me.FormJctObj.JReliefValve.ClearAllTransientData(Index, False)
                For i = 1 To (TempGrid.Rows - 1)
                    If IsNumeric(TempGrid.TextMatrix(i, 1)) Then
                        If IsNumeric(TempGrid.TextMatrix(i, 2)) Then
                            Call Me.FormJctObj.JReliefValve.AddTransientData(Index, CommonNumbers.CSingle(TempGrid.TextMatrix(i, 1), False, False), CommonNumbers.CSingle(TempGrid.TextMatrix(i, 2), False, False))
                        End If
                    End If
                Next i
                TempGrid = Nothing
                ValveTransientData = Me.FormJctObj.JReliefValve.TransientData(Index)
                If ValveTransientData.NumDataPoints > 0 Then
                    ValveTransientData.XUnits = Me.GRD_TransientData_ClosingTransient.TextMatrix(0, 1)
                    ValveTransientData.YUnits(1) = Me.GRD_TransientData_ClosingTransient.TextMatrix(0, 2)
                    Call DisplayQuickGraphData(Me, Me.FormJctObj.JReliefValve.TransientData(Index), "", "", "Junction J" & CommonStrings.ToSTR(Me.FormJctObj.Number) & " Transient Data", specwinFieldEnum.None, "", "", "", 1, -1, 100000, -1, -1, True)
                End If
                ValveTransientData = Nothing
        End Select
    End Sub
End Class
