' Edits a spray junction through the form's own junction object. New_JctLoad fills FormJctObj from
' the global JctObj array, where index 0 is the starting point for a new or global-edit junction.
' It then loads the combos and the spray data, and switches to read-only where needed.
' Transfer_Spray_Data later writes the controls back into FormJctObj.JSpray, then the optimization
' and transient data, the raw-data reference, the custom-name check and the design alerts.
' LoadFlag is True while loading, and the cost button borrows JctObj(0) to pass the junction to
' the cost dialog.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class Spray_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the two transient tables, which share one layout: a data-point column, a time column
    ''' and two CdA columns. The tab is hidden unless XTSEnabled is set and the loss is not a
    ''' resistance curve.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()

        ' Visibility is set before the branch below, so it is still correct when the
        ' resistance-curve path exits early.
        TAB_Transient.TabVisible = XTSEnabled AndAlso Not OPT_Loss_ResistanceCurve.Checked

        Dim i As Integer, j As Integer

        ' CdA and K modes enable the three frames. Resistance curve disables them and returns
        ' before the grids are touched. If no loss option is checked, no frame is changed, but the
        ' grids are still rebuilt.
        If OPT_Loss_CdSpray.Checked Or OPT_Loss_KFireSprinkler.Checked Then
            EnableControlsInContainer(Me, FRM_ApplyTransient, True, True, True)
            EnableControlsInContainer(Me, FRM_Event, True, True, False)
            EnableControlsInContainer(Me, FRM_TransientData, True, True, True)
        ElseIf OPT_Loss_ResistanceCurve.Checked Then
            EnableControlsInContainer(Me, FRM_ApplyTransient, False, True, True)
            EnableControlsInContainer(Me, FRM_Event, False, False, True)
            EnableControlsInContainer(Me, FRM_TransientData, False, True, True)
            Exit Sub
        End If

        Dim Grd As C1FlexGridClassic = Nothing
        For j = 0 To 1
            Select Case j
                Case 0
                    Grd = Me.GRD_TransientData_FirstTransient
                Case 1
                    Grd = Me.GRD_TransientData_SecondTransient
            End Select
            ' Rows is read only after SetGridMaxRows, so the numbering loop below covers whatever
            ' row count that call leaves.
            SetGridMaxRows(Grd, 1)
            With Grd
                .Cols = 4

                .set_TextMatrix(0, 0, "Data" & vbCrLf & "Point")
                .set_TextMatrix(0, 1, "Time" & vbCrLf & "(" & GetCustomDisplayUnit(24, ComponentData.ParameterData.PreferredUnits(24)) & ")")

                ' These headers match TransferTransientData: absolute mode stores flow-area units
                ' for both Y columns, and relative mode stores "Percent".
                If Me.OPT_AbsoluteTransient_Absolute.Checked Then
                    .set_TextMatrix(0, 2, "Subsonic CdA" & vbCrLf & "(" & Me.CMB_FlowAreaUnits.RENVEVIAListSelectedNameDisplayText & ")")
                    .set_TextMatrix(0, 3, "Sonic CdA" & vbCrLf & "(" & Me.CMB_FlowAreaUnits.RENVEVIAListSelectedNameDisplayText & ")")
                Else
                    .set_TextMatrix(0, 2, "% Subsonic CdA" & vbCrLf & " of Steady State")
                    .set_TextMatrix(0, 3, "% Sonic CdA" & vbCrLf & " of Steady State")
                End If

                ' Row 0 is the header, so data rows get 1-based labels. With Rows = 4, rows 1 to 3
                ' show "1", "2" and "3".
                For i = 1 To .Rows - 1
                    .set_TextMatrix(i, 0, ToSTR(i))
                Next i

                ' Every header is centered. The data-point column is centered and the value
                ' columns are right-aligned.
                For i = 0 To .Cols - 1
                    .set_FixedAlignment(i, AlignmentSettings.flexAlignCenterBottom)
                    If i = 0 Then
                        .set_ColAlignment(i, AlignmentSettings.flexAlignCenterBottom)
                    Else
                        .set_ColAlignment(i, AlignmentSettings.flexAlignRightBottom)
                    End If
                Next i
            End With
        Next j

        SizeGridGenericTopBottomRowsOnly(Me.GRD_TransientData_FirstTransient, 10, 0)
        SizeGridGenericTopBottomRowsOnly(Me.GRD_TransientData_SecondTransient, 10, 0)
    End Sub

    ''' <summary>
    ''' Runs a full transfer with ChangeTag False, then fills LST_Undefined from FormJctObj. In
    ''' EXE_Mode, any error in either call is ignored and the procedure continues.
    ''' </summary>
    Private Sub UpdateStatusList()

        If EXE_Mode Then On Error Resume Next
        Transfer_Spray_Data(False)
        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub

    ''' <summary>
    ''' Fills the five unit combos. New_JctLoad calls this before Load_SprayData.
    ''' </summary>
    Private Sub Load_Units()
        Load_Area_Units(CMB_FlowAreaUnits)
        Load_Temperature_Units(CMB_InitialTemperatureUnits)
        Load_Temperature_Units(CMB_BackTemperatureUnits)
        Load_Pressure_Units(CMB_BackPressureUnits)
        Load_Area_Units(CMB_RestrictedAreaUnits)
    End Sub

    ''' <summary>
    ''' A CurrentJctIndex of 0 means there is no existing junction, so FormJctObj is built from
    ''' JctObj(0). Otherwise the selected junction is copied in with mode 1.
    ''' </summary>
    Private Sub New_JctLoad()

        If EXE_Mode Then On Error Resume Next
        Dim i As Integer, j As Integer

        BTN_Cancel.Enabled = True
        ' While LoadFlag is True, ToggleHighlightTwice does nothing. The flag is cleared before
        ' the F2 key press that ends the load.
        LoadFlag = True

        Popup = 0
        If CurrentJctIndex = 0 Then
            'must be adding a new Junction from scratch
            SetGlblEdt()
            ' Custom-junction review copies all of JctObj(0). Other new junctions take only its
            ' icon and rotation, and global edit also adds a pipe to both objects.
            If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex
                    .IconRotation = JctObj(0).IconRotation
                End With
                If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then
                    JctObj(0).AddPipe(0, 0, False, False)
                    FormJctObj.AddPipe(0, 0, False, False)
                End If
            End If
            ' In global edit this copy runs after AddPipe, so FormJctObj ends up with JctObj(0)
            ' including the added pipe.
            If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            End If
        Else
            ' copy object data to the form's junction object
            i = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
        End If

        GRD_PipeData.Cols = 4

        Load_Units()
        LoadCustomData(CMB_CustomList, 16)
        LoadJctsIntoCombo(CMB_SameAs, 16, False, FormJctObj.Number, False, False, True, False)

        'check if there is a parent junction in a scenario
        j = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        If j > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", j)
            CMB_SameAs.SelectedIndex = -1
        End If

        FillGrid = -1
        Load_SprayData()

        ' Review usages and read-only scenarios (flag > 0) lock the form. Otherwise only the
        ' NormalNoJump usage disables the jump button.
        If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageDataReview Or FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageCustomJctReview Then
            Call SetupReadOnly()
        ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            Call SetupReadOnly()
        Else
            If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump Then
                BTN_Jump.Enabled = False
            End If
        End If

        TAB_Curve.SelectedIndex = 0
        GRD_PipeData.Col = 1
        ' Row 1 is selected only when there is a pipe; otherwise the cursor stays on header row 0.
        If FormJctObj.NumberOfPipes > 0 Then
            GRD_PipeData.Row = 1
        Else
            GRD_PipeData.Row = 0
        End If

        ' Selects the whole junction number so typing replaces it.
        TXT_JctNumber.SelectionStart = 0
        TXT_JctNumber.SelectionLength = TXT_JctNumber.Text.Length

        ' Both flags are cleared before the simulated F2, so the key handler runs as if loading
        ' had finished.
        LoadFlag = False
        CloseFormFlag = False
        HighLightOn = CheckHighlight()
        SprayForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        ' Fills in an elevation only when the box is still blank after loading.
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Clears any selection as soon as it is made, so the list works as a display-only list.
    ''' Clearing raises this event again, which sets -1 once more.
    ''' </summary>
    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            If .RENVEVIAList.Count > 0 Then .SelectedIndex = -1
        End With
    End Sub

    ''' <summary>
    ''' New and global-edit junctions have no single number, so the number box, its label and the
    ''' jump button are disabled.
    ''' </summary>
    Private Sub SetGlblEdt()

        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False

        BTN_Jump.Enabled = False

    End Sub

    ''' <summary>
    ''' Formats the pipe K table. The pipe and direction columns (0 and 1) cannot be edited, and a
    ''' vertical scrollbar appears only when NRows &gt; 4, for example 5 rows.
    ''' </summary>
    Private Sub SizeGrid(ByVal NRows As Integer)

        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        With GRD_PipeData
            For i = 0 To .Cols - 1
                .set_FixedAlignment(i, AlignmentSettings.flexAlignCenterBottom)
                If i >= .FixedCols Then .set_ColAlignment(i, AlignmentSettings.flexAlignCenterBottom)
                If i < 2 Then .ColumnCollection(i).AllowEditing = False
            Next i

            ' Row 1 is hidden when its pipe cell is empty or "0", which is the layout used when no
            ' pipe is connected.
            If String.IsNullOrEmpty(.get_TextMatrix(1, 0)) Or .get_TextMatrix(1, 0) = "0" Then
                .set_RowHidden(1, True)
            Else
                .set_RowHidden(1, False)
            End If

            ' set headers
            .set_TextMatrix(0, 0, "Pipe")
            .set_TextMatrix(0, 1, "Dir.")
            .set_TextMatrix(0, 2, "K - Flow" & vbCrLf & "into pipe")
            .set_TextMatrix(0, 3, "K - Flow" & vbCrLf & "out of pipe")

            .AutoSizeCols(0, 0, .Rows - 1, .Cols - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
            .AutoSizeRows(0, 0, .Rows - 1, .Cols - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)

            If NRows > 4 Then
                .ScrollBars = ScrollBars.Vertical
            Else
                .ScrollBars = ScrollBars.None
            End If

        End With

    End Sub

    ''' <summary>
    ''' Sends F2 to the key handler twice in a row, but not while LoadFlag is set.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        If Not LoadFlag Then
            SprayForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
            SprayForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the spray fields are written first because TransferTransientData reads
    ''' LossType and FlowAreaUnits from JSpray.
    ''' </summary>
    Private Sub Transfer_Spray_Data(ByVal ChangeTag As Boolean)

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        'make sure the rest of the common data fields are transferred
        XferCommonJctData(Me, ChangeTag)

        With FormJctObj.JSpray

            ' Puts the cursor on row 1, column 0, so GRD_PipeData.Text at the pipe-data check
            ' reads the first pipe cell.
            GRD_PipeData.Col = 0
            GRD_PipeData.Row = 1

            .ExitPressureType = 1
            ' An empty back-pressure box sets the units to "None" but leaves ExitPressure at its
            ' previous value. The back temperature below works the same way.
            If Not String.IsNullOrEmpty(TXT_BackPressure.Text) Then
                .ExitPressure = CommonNumbers.CSingle(TXT_BackPressure.Text, False, False)
                .ExitPressureUnits = CMB_BackPressureUnits.Text
            Else
                .ExitPressureUnits = "None"
            End If
            If Not String.IsNullOrEmpty(TXT_BackTemperature.Text) Then
                .ExitTemperature = CommonNumbers.CSingle(TXT_BackTemperature.Text, False, False)
                .ExitTemperatureUnits = CMB_BackTemperatureUnits.Text
            Else
                .ExitTemperatureUnits = "None"
            End If

            ' Loss codes are 0, 1 and 3. If no option is checked, the earlier LossType stays.
            If OPT_Loss_CdSpray.Checked Then
                .LossType = 0
            ElseIf OPT_Loss_KFireSprinkler.Checked Then
                .LossType = 1
            ElseIf OPT_Loss_ResistanceCurve.Checked Then
                .LossType = 3
            End If

            ' If they are letting the program calculate spray loss, then flow type is
            ' automatically set to SPA and pressure type to gauge pressures.
            If .LossType = 1 Then
                .FlowType = 0
                .PressureType = 1
            End If

            .LossValue = CommonNumbers.CSingle(TXT_Loss.Text, False, False)

            ' Non-sparger geometry stores -1 holes.
            If OPT_Geometry_Sparger.Checked = True Then
                .SprayType = 1
                .SpargerHoles = CommonNumbers.CInteger(TXT_SpargerHoles.Text, False)
            Else
                .SprayType = 0
                .SpargerHoles = -1
            End If

            ' A flow area is kept only when it is positive and Cd spray is selected. For example,
            ' "0", or any value under K loss, stores 0 with units "None".
            If CommonNumbers.CSingle(TXT_FlowArea.Text, False, False) > 0 AndAlso OPT_Loss_CdSpray.Checked Then
                .FlowArea = CommonNumbers.CSingle(TXT_FlowArea.Text, False, False)
                .FlowAreaUnits = CMB_FlowAreaUnits.Text
            Else
                .FlowArea = 0
                .FlowAreaUnits = "None"
            End If

            If Not String.IsNullOrEmpty(TXT_RestrictedArea.Text) Then
                .RestrictedArea = CommonNumbers.CSingle(TXT_RestrictedArea.Text, False, False)
                .RestrictedAreaUnits = CMB_RestrictedAreaUnits.Text
            Else
                .RestrictedArea = 0
                .RestrictedAreaUnits = "None"
            End If
            ' An empty or "0" pipe cell in row 1 means no pipes, so K_In and K_Out are left
            ' unchanged.
            If String.IsNullOrEmpty(GRD_PipeData.Text) Or GRD_PipeData.Text = "0" Then
            Else
                ' K arrays are indexed by grid row, starting at row 1 for the first pipe. Column 2
                ' is flow into the pipe and column 3 is flow out.
                For i = 1 To GRD_PipeData.Rows - 1
                    .K_In(i) = CommonNumbers.CSingle(GRD_PipeData.get_TextMatrix(i, 2), False, False)
                Next i
                For i = 1 To GRD_PipeData.Rows - 1
                    .K_Out(i) = CommonNumbers.CSingle(GRD_PipeData.get_TextMatrix(i, 3), False, False)
                Next i
            End If

        End With

        TransferOptimizationData()
        'Transfer Transient information if the study is a transient study
        TransferTransientData()

        'Update Raw Data in case something changed
        If TempRawDataObj IsNot Nothing And TempRawDataOverwrite > 0 Then
            ComponentData.SetRawData(TempRawDataObj, TempRawDataOverwrite)
            If TempRawDataOverwrite = 3 Then RawDataManager.UpdateDataForAllReferences(FormJctObj, 1, FormJctObj.RawDataFileName, TempRawDataObj.Refkey, 0)
            FormJctObj.RawDataFileName = TempRawDataObj.Refkey
        Else    'in case Raw Data was changed without overwriting, continue to point to that file
            ' A raw-data file that differs from the stored junction is marked with code 4, even
            ' though nothing was overwritten.
            If FormJctObj.RawDataFileName <> JctObj(CurrentJctIndex).RawDataFileName And Not EmptyString(FormJctObj.RawDataFileName) Then
                TempRawDataOverwrite = 4
            End If
        End If

        'this code is for changed data only
        Dim DescString As String
        Dim NewCustomData As String
        Dim DataSource As GlobalDeclarations.datasourceEnum
        ' Only for junctions with a custom name. The scenario data is rebuilt against
        ' OriginalCustomData, and outside custom-junction edit the non-custom fields are removed
        ' first. If any field remains, the custom name becomes "None".
        If Not EmptyString(FormJctObj.CustomName) Then

            DescString = FormJctObj.JSpray.BuildJctTypeData(True)

            NewCustomData = FormJctObj.JSpray.BuildJctTypeScenarioData(3, 2, DescString, 0, 2, OriginalCustomData, 0, 0, DataSource, "", -1, 0, 0, 0)

            If FormUsage <> GlobalDeclarations.specwinUsageEnum.specwinUsageCustomJctEdit Then
                NewCustomData = FormJctObj.JSpray.RemoveNonCustomData(NewCustomData)
            End If

            If Not AreAllFieldsNull(NewCustomData, 0) Then
                FormJctObj.CustomName = "None"
            End If
        End If

        'Updating the Design Alerts List
        With FormJctObj
            ' The alerts are cleared and rebuilt from the checked items on every transfer, so
            ' unchecked alerts are removed and repeated transfers add no duplicates.
            .ClearAllDesignAlerts()
            For Each A As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(A.Value, 2, objtypesEnum.objtypeJct)
            Next
        End With

    End Sub

    Private Sub TransferTransientData()

        ' Without XTSEnabled, all stored transient data is left as it was.
        If Not XTSEnabled Then Exit Sub

        Dim i As Integer
        Dim s As String

        With FormJctObj.JSpray

            For i = 0 To 1
                ' Each slot is cleared and given two Y groups, matching the subsonic and sonic
                ' columns, before the grid loads it.
                .ClearAllTransientData(i, False)

                .TransientData(i).ResetNumYGroups(2)
                Select Case i
                    Case 0
                        .TransientData(i).TransferDataFromGrid(Me.GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                        ' CBool on CheckState gives True for Checked (1) and Indeterminate (2),
                        ' and False for Unchecked (0).
                        .RepeatTransient(i) = CBool(Me.CHK_RepeatTransient_FirstTransient.CheckState)
                    Case 1
                        .TransientData(i).TransferDataFromGrid(Me.GRD_TransientData_SecondTransient, 1, 2, 1, 0)
                        .RepeatTransient(i) = CBool(Me.CHK_RepeatTransient_SecondTransient.CheckState)
                End Select
            Next i

            ' If neither option is checked, PctDependentValues keeps its previous value.
            ' AbsoluteTime below behaves the same way with its codes 0 to 3.
            If Me.OPT_AbsoluteTransient_Absolute.Checked Then
                .PctDependentValues = 0
            ElseIf Me.OPT_AbsoluteTransient_Relative.Checked Then
                .PctDependentValues = 1
            End If

            If Me.OPT_StartTransient_Time.Checked = True Then
                .AbsoluteTime = 0
            ElseIf Me.OPT_StartTransient_Single.Checked = True Then
                .AbsoluteTime = 1
            ElseIf Me.OPT_StartTransient_DualCyclic.Checked = True Then
                .AbsoluteTime = 2
            ElseIf Me.OPT_StartTransient_DualSequential.Checked = True Then
                .AbsoluteTime = 3
            End If

            ' Both transients and both Y columns always share one unit. Absolute Cd spray uses the
            ' stored flow-area units, or the combo text when UnitsExist rejects them. Other
            ' absolute losses get "None", and relative mode gets "Percent".
            If .PctDependentValues = 0 Then
                If .LossType = 0 Then
                    If UnitsExist(.FlowAreaUnits) Then
                        s = .FlowAreaUnits
                    Else
                        s = Me.CMB_FlowAreaUnits.Text
                    End If
                    .TransientData(0).YUnits(1) = s
                    .TransientData(1).YUnits(1) = s
                    .TransientData(0).YUnits(2) = s
                    .TransientData(1).YUnits(2) = s
                Else
                    .TransientData(0).YUnits(1) = "None"
                    .TransientData(1).YUnits(1) = "None"
                    .TransientData(0).YUnits(2) = "None"
                    .TransientData(1).YUnits(2) = "None"
                End If
            Else
                .TransientData(0).YUnits(1) = "Percent"
                .TransientData(1).YUnits(1) = "Percent"
                .TransientData(0).YUnits(2) = "Percent"
                .TransientData(1).YUnits(2) = "Percent"
            End If

            ' Event 0 is filled when AbsoluteTime >= 1 and event 1 when AbsoluteTime >= 2. Single
            ' (1) fills only the first event; DualCyclic (2) and DualSequential (3) fill both.
            For i = 0 To 1
                Select Case i
                    Case 0
                        If .AbsoluteTime >= 1 Then
                            .EventParameter(i) = Me.CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue
                            ' For parameter value 31, the operator comes from the multi-condition
                            ' control held in the frame's Tag: its current ID with the first
                            ' character removed, read as an integer (for example "C7" gives 7).
                            ' The location and object fields get fixed values.
                            If .EventParameter(i) = 31 Then
                                .EventOperator(i) = CommonNumbers.CInteger(CType(Me.FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
                                .EventValueUnits(i) = "sec"
                                .EventFirstLocation(i) = 0
                                .EventFirstObject(i) = 0
                                .EventSecondLocation(i) = -1
                                .EventSecondObject(i) = -1
                            Else
                                .EventOperator(i) = Me.CMB_EventOperator_FirstEvent.RENVEVIAListSelectedValue
                                If Not String.IsNullOrEmpty(Me.TXT_EventValue_FirstEvent.Text) Then
                                    .EventValue(i) = CommonNumbers.CSingle(Me.TXT_EventValue_FirstEvent.Text, False, False)
                                    .EventValueUnits(i) = Me.CMB_EventValueUnits_FirstEvent.Text.Trim
                                Else
                                    .EventValue(i) = 0
                                    .EventValueUnits(i) = "None"
                                End If
                                ' Each location or object value is overwritten only when its combo
                                ' has a selection; otherwise the earlier value stays.
                                If Me.CMB_EventFirstLocation_FirstEvent.SelectedIndex >= 0 Then .EventFirstLocation(i) = Me.CMB_EventFirstLocation_FirstEvent.RENVEVIAListSelectedValue
                                If Me.CMB_EventFirstObject_FirstEvent.SelectedIndex >= 0 Then .EventFirstObject(i) = Me.CMB_EventFirstObject_FirstEvent.RENVEVIAListSelectedValue
                                If Me.CMB_EventSecondLocation_FirstEvent.SelectedIndex >= 0 Then .EventSecondLocation(i) = Me.CMB_EventSecondLocation_FirstEvent.RENVEVIAListSelectedValue
                                If Me.CMB_EventSecondObject_FirstEvent.SelectedIndex >= 0 Then .EventSecondObject(i) = Me.CMB_EventSecondObject_FirstEvent.RENVEVIAListSelectedValue
                            End If
                        End If

                    Case 1
                        If (i = 0 And .AbsoluteTime >= 1) Or (i = 1 And .AbsoluteTime >= 2) Then
                            .EventParameter(i) = Me.CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue
                            ' Same rule as the first event: value 31 reads the operator from the
                            ' second event frame's multi-condition control and fixes the other
                            ' fields.
                            If .EventParameter(i) = 31 Then
                                .EventOperator(i) = CommonNumbers.CInteger(CType(Me.FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
                                .EventValueUnits(i) = "sec"
                                .EventFirstLocation(i) = 0
                                .EventFirstObject(i) = 0
                                .EventSecondLocation(i) = -1
                                .EventSecondObject(i) = -1
                            Else
                                .EventOperator(i) = Me.CMB_EventOperator_SecondEvent.RENVEVIAListSelectedValue
                                If Not String.IsNullOrEmpty(Me.TXT_EventValue_SecondEvent.Text) Then
                                    .EventValue(i) = CommonNumbers.CSingle(Me.TXT_EventValue_SecondEvent.Text, False, False)
                                    .EventValueUnits(i) = Me.CMB_EventValueUnits_SecondEvent.Text.Trim
                                Else
                                    .EventValue(i) = 0
                                    .EventValueUnits(i) = "None"
                                End If
                                If Me.CMB_EventFirstLocation_SecondEvent.SelectedIndex >= 0 Then .EventFirstLocation(i) = Me.CMB_EventFirstLocation_SecondEvent.RENVEVIAListSelectedValue
                                If Me.CMB_EventFirstObject_SecondEvent.SelectedIndex >= 0 Then .EventFirstObject(i) = Me.CMB_EventFirstObject_SecondEvent.RENVEVIAListSelectedValue
                                If Me.CMB_EventSecondLocation_SecondEvent.SelectedIndex >= 0 Then .EventSecondLocation(i) = Me.CMB_EventSecondLocation_SecondEvent.RENVEVIAListSelectedValue
                                If Me.CMB_EventSecondObject_SecondEvent.SelectedIndex >= 0 Then .EventSecondObject(i) = Me.CMB_EventSecondObject_SecondEvent.RENVEVIAListSelectedValue
                            End If

                        End If
                End Select
            Next i

            ' Outside global edit, a special condition is reset to 0 when neither transient has
            ' any data points.
            Select Case mvarFormUsage
                Case Is <> GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit
                    If .TransientSpecialCondition > 0 Then
                        If .TransientData(0).NumDataPoints = 0 And .TransientData(1).NumDataPoints = 0 Then .TransientSpecialCondition = 0
                    End If
            End Select

        End With

    End Sub

    ''' <summary>
    ''' JctObj(0) is the exchange slot that the cost dialog edits, because SetupForm is given index
    ''' 0. For an existing junction, that slot is first replaced with a fresh copy of FormJctObj
    ''' using mode 9.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click

        Dim CostDialog As CostApplicationMgr_Form
        Dim result As System.Windows.Forms.DialogResult

        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        CostDialog = New CostApplicationMgr_Form
        CostDialog.SetupForm(objtypesEnum.objtypeJct, 0)

        result = CostDialog.ShowDialog(Me)

        ' Only OK copies the costs back with the same mode and refreshes the cost list; any other
        ' result leaves FormJctObj unchanged.
        If result = DialogResult.OK Then
            FormJctObj.CopyMeFrom(JctObj(0), 9)
            FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If

        ' The dialog is disposed whatever result it returned.
        CostDialog.Dispose()
    End Sub


End Class
