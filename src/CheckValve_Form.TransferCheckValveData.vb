' Copies the check valve specification window's controls into the form's working junction,
' FormJctObj, and handles the window's control events. Transfer_CheckValve_Data is the central
' step. It moves common data, the inertia and loss models, pressure and velocity, the areas, loss
' multiplier rows, optimization data, raw data references, custom-name state and design alerts
' into the junction. UpdateStatusList runs it before the junction fills the undefined-items list,
' and the graph routines rebuild the opening or closing transient arrays from their grids before
' plotting. The remaining handlers switch which controls are enabled, reload unit lists and grid
' headers, and redo highlighting. Option Compare Text makes string comparisons such as the "None"
' checks case-insensitive.
Option Compare Text

Partial Friend Class CheckValve_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iSpecWinCurveData
	Implements iSpecWinOptimization


    ''' <summary>
    ''' Writes every control value into FormJctObj. ChangeTag is only passed on to
    ''' XferCommonJctData. The loss type is stored before any branch that reads it, and the
    ''' multiplier grid is read after it, so all of them use the type the user has just chosen.
    ''' </summary>
    Private Sub Transfer_CheckValve_Data(ByVal ChangeTag As Boolean)
        Dim DataSourceType As GlobalDeclarations.datasourceEnum
        Dim strUnformattedJunction, strFormattedJunction As String
        Dim SngMultiplierData(9) As Single 'Array to store loss multiplier data
        ' In EXE mode a statement that raises an error, such as converting non-numeric text, is
        ' skipped. The property keeps its earlier value and the rest of the transfer still runs.
        If EXE_Mode Then On Error Resume Next
        Dim N, K As Integer

        XferCommonJctData(Me, ChangeTag)

        With FormJctObj.JCheckvalve

            ' Only the close-on-deceleration model keeps the dynamic performance combo index; the
            ' other models store 0. If no option is checked, the junction falls back to
            ' Traditional.
            If OPT_Inertia_Traditional.Checked Then
                .ValveInertiaModel = CheckValve.checkvalveInertiaType.Traditional
                .DynamicPerformanceDataSource = 0
            ElseIf OPT_Inertia_Decelerate.Checked Then
                .ValveInertiaModel = CheckValve.checkvalveInertiaType.CloseOnDeceleration
                .DynamicPerformanceDataSource = CMB_DynPerformance.SelectedIndex
            ElseIf OPT_Inertia_SwingCheck.Checked Then
                .ValveInertiaModel = CheckValve.checkvalveInertiaType.SwingCheck
                .DynamicPerformanceDataSource = 0
            Else
                .ValveInertiaModel = CheckValve.checkvalveInertiaType.Traditional
                .DynamicPerformanceDataSource = 0
            End If

            ' If none of the four loss options is checked, LossType keeps its previous value, and
            ' every branch below on LossType uses that value.
            If OPT_Loss_Cv.Checked Then
                .LossType = CheckValve.checkvalveLossTypeEnum.checkvalvelossCv
            ElseIf OPT_Loss_KvConstant.Checked Then
                .LossType = CheckValve.checkvalveLossTypeEnum.checkvalvelossKvConstant
            ElseIf OPT_Loss_KConstant.Checked Then
                .LossType = CheckValve.checkvalveLossTypeEnum.checkvalvelossKconstant
            ElseIf OPT_Loss_ResistanceCurve.Checked Then
                .LossType = CheckValve.checkvalveLossTypeEnum.checkvalvelossResistanceCurve
            End If

            ' FD, FL and ID are reset here so they stay zero unless the Cv/Kv branch below reads
            ' positive values for them.
            .FD = 0
            .FL = 0
            .ID = 0
            .IDUnits = "None"

            ' Loss types with no single entered value store 0. The others take TXT_Loss, and an
            ' empty box stores -1, which keeps "not entered" apart from an entered zero.
            Select Case .LossType
                Case CheckValve.checkvalveLossTypeEnum.checkvalvelossK, CheckValve.checkvalveLossTypeEnum.checkvalvelossResistanceCurve
                    .LossValueUser = 0

                Case Else
                    If Not String.IsNullOrEmpty(TXT_Loss.Text) Then .LossValueUser = CSingle(TXT_Loss.Text, False, False) _
                    Else .LossValueUser = -1

            End Select

            ' DeltaPressureType is set to 1 here whichever head/pressure option is checked. An
            ' empty delta box stores 0 with units "None", and CloseVelocity below follows the same
            ' rule.
            .DeltaPressureType = 1
            If Not String.IsNullOrEmpty(TXT_DeltaPressure.Text) Then
                .DeltaPressure = CSingle(TXT_DeltaPressure.Text, False, False)
                .DeltaPressureUnits = CMB_DeltaPressureUnits.Text
            Else
                .DeltaPressure = 0
                .DeltaPressureUnits = "None"
            End If

            If Not String.IsNullOrEmpty(TXT_CloseVelocity.Text) Then
                .CloseVelocity = CSingle(TXT_CloseVelocity.Text, False, False)
                .CloseVelocityUnits = CMB_CloseVelocityUnits.Text
            Else
                .CloseVelocity = 0
                .CloseVelocityUnits = "None"
            End If

            ' For Cv and Kv losses the TXT_xt value goes into RestrictedArea with units "None",
            ' and the optional FD, FL and ID boxes are read. A value of zero or below stores 0, so
            ' an FL of -0.5 is saved as 0. For other loss types, RestrictedArea comes from its own
            ' box and units combo.
            If .LossType = CheckValve.checkvalveLossTypeEnum.checkvalvelossCv Or .LossType = CheckValve.checkvalveLossTypeEnum.checkvalvelossKvConstant Then
                If CSingle(TXT_xt.Text, False, False) > 0 Then
                    .RestrictedArea = CSingle(TXT_xt.Text, False, False)
                Else
                    .RestrictedArea = 0
                End If
                .RestrictedAreaUnits = "None"

                If CSingle(TXT_FD.Text, False, False) > 0 Then
                    .FD = CSingle(TXT_FD.Text, False, False)
                Else
                    .FD = 0
                End If

                If CSingle(TXT_FL.Text, False, False) > 0 Then
                    .FL = CSingle(TXT_FL.Text, False, False)
                Else
                    .FL = 0
                End If

                If CSingle(TXT_ID.Text, False, False) > 0 Then
                    .ID = CSingle(TXT_ID.Text, False, False)
                    .IDUnits = CMB_IDUnits.Text
                Else
                    .ID = 0
                    .IDUnits = "None"
                End If
            Else
                If Not String.IsNullOrEmpty(TXT_RestrictedArea.Text) Then
                    .RestrictedArea = CSingle(TXT_RestrictedArea.Text, False, False)
                    .RestrictedAreaUnits = CMB_RestrictedAreaUnits.Text
                Else
                    .RestrictedArea = 0
                    .RestrictedAreaUnits = "None"
                End If
            End If

            ' The stored valve state is open on every transfer, whatever state the junction had
            ' before.
            .ValveState = CheckValve.checkvalveStateEnum.checkvalvestateOpen

            .BaseAreaUnits = "None"

            ' A base area type below OutletDiameter is raised to OutletDiameter. Types at or above
            ' UserArea take their value and units from the user base area controls; the rest store
            ' 0 and "None".
            .BaseAreaType = CMB_BaseAreaType.RENVEVIAListSelectedValue

            If .BaseAreaType < CheckValve.checkvalveBaseAreaTypeEnum.checkvalvebaseareaOutletDiameter Then .BaseAreaType = CheckValve.checkvalveBaseAreaTypeEnum.checkvalvebaseareaOutletDiameter
            If .BaseAreaType >= CheckValve.checkvalveBaseAreaTypeEnum.checkvalvebaseareaUserArea Then
                .BaseAreaValue = CSingle(TXT_UserBaseArea.Text, False, False)
                .BaseAreaUnits = CMB_UserBaseAreaUnits.Text
            Else
                .BaseAreaValue = 0
                .BaseAreaUnits = "None"
            End If

            With GRD_LossMultiplier
                ' The multiplier list is emptied before the grid is read again, so rows the user
                ' deleted from the grid do not remain on the junction.
                FormJctObj.JCheckvalve.ClearAllLossMultipliers(False)
                FormJctObj.JCheckvalve.LossMultipliers.XUnits = CMB_MultiplierDiameterUnits.Text

                ' Row 0 holds the headers. A row whose first column is not numeric is skipped
                ' entirely, and that first column is the multiplier's X value.
                For N = 1 To .Rows - 1
                    If IsNumeric(.TextMatrix(N, 1)) Then
                        ' Cv and Kv rows store eight terms from columns 2 to 9. Any non-numeric
                        ' cell is replaced by the GetSpecialOutputFlags(3, False) value, converted
                        ' through ToSTR and CSingle.
                        If FormJctObj.JCheckvalve.LossType = CheckValve.checkvalveLossTypeEnum.checkvalvelossCv Or FormJctObj.JCheckvalve.LossType = CheckValve.checkvalveLossTypeEnum.checkvalvelossKvConstant Then ' Cv or Kv type, get 8 terms
                            For K = 2 To 9
                                If IsNumeric(.TextMatrix(N, K)) Then
                                    SngMultiplierData(K) = CSingle(.TextMatrix(N, K), False, False)
                                Else
                                    SngMultiplierData(K) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                                End If
                            Next K
                            FormJctObj.JCheckvalve.AddLossMultiplier_Arrow(CSingle(.TextMatrix(N, 1), False, False), SngMultiplierData(2), SngMultiplierData(3), SngMultiplierData(4), SngMultiplierData(5), SngMultiplierData(6), SngMultiplierData(7), SngMultiplierData(8), SngMultiplierData(9))
                        Else 'Other types, only the first four terms are stored
                            ' Other loss types read only columns 2 to 5 and pass 1, 1, 1, 0 for
                            ' the last four terms. Each row overwrites every element of
                            ' SngMultiplierData that it passes, so no values carry over from one
                            ' row to the next.
                            For K = 2 To 5
                                If IsNumeric(.TextMatrix(N, K)) Then
                                    SngMultiplierData(K) = CSingle(.TextMatrix(N, K), False, False)
                                Else
                                    SngMultiplierData(K) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                                End If
                            Next K
                            FormJctObj.JCheckvalve.AddLossMultiplier_Arrow(CSingle(.TextMatrix(N, 1), False, False), SngMultiplierData(2), SngMultiplierData(3), SngMultiplierData(4), SngMultiplierData(5), 1, 1, 1, 0)
                        End If
                    End If
                Next N
            End With

            ' Optimization data is transferred after the valve's own fields, still within the same
            ' transfer.
            TransferOptimizationData()
        End With

        'If the TempRawDataObj has been changed, update the raw data file name and increment references if necessary
        If TempRawDataObj IsNot Nothing And TempRawDataOverwrite > ComponentData.overwriteCode.DoNotOverwrite Then

            'If the user as chosen to overwrite the existing name or save with a new name,
            'update the raw data ref key in the junction object.
            SetRawData(TempRawDataObj, TempRawDataOverwrite)

            'If the user chose to overwrite, update the transient data file name for all references
            If TempRawDataOverwrite = ComponentData.overwriteCode.OverwriteRaw Then
                'Update the transient data file name for all references
                RawDataManager.UpdateDataForAllReferences(FormJctObj, RawDataReferenceType.TransientData, FormJctObj.RawDataFileName, TempRawDataObj.RefKey, ComponentData.overwriteCode.DoNotOverwrite)
            End If

            'The following should be done regardless of overwrite state
            FormJctObj.RawDataFileName = TempRawDataObj.RefKey
        Else
            'If the raw data file was changed, but it did not point to an initially empty table,
            'then it has the potential to be orphaned.
            If FormJctObj.RawDataFileName <> JctObj(CurrentJctIndex).RawDataFileName And Not EmptyString(FormJctObj.RawDataFileName) Then
                ' No new raw data object is pending, yet the file name differs from the stored
                ' junction's and is not empty, so the change of reference is recorded as
                ' ChangeRef.
                TempRawDataOverwrite = ComponentData.overwriteCode.ChangeRef
            End If
        End If

        ' Only a junction with a custom name is checked. Its current data is built as an
        ' unformatted string and then formatted against OriginalCustomData.
        If Not EmptyString(FormJctObj.CustomName) Then

            'Build unformatted string of sizing and geometry data to store in the custom data string
            strUnformattedJunction = FormJctObj.JCheckvalve.BuildJctTypeData(True)
            'This function places scenario data in a consistent format.  It strips
            '   the data from any fields that are not being re-used in a custom table.
            'Also, required fields are filled in with default values when those fields
            '   have been turned off in the sizing tab.
            strFormattedJunction = FormJctObj.JCheckvalve.BuildJctTypeScenarioData(3, _
                                                          2, _
                                                          strUnformattedJunction, _
                                                          0, _
                                                          2, _
                                                          OriginalCustomData, _
                                                          0, _
                                                          0, _
                                                          DataSourceType, _
                                                          "", _
                                                          -1, _
                                                          0, _
                                                          0, _
                                                          0 _
                                                         )
            ' While a custom junction is being edited, the full formatted string is kept. In every
            ' other usage, fields that do not belong to the custom data are stripped before the
            ' null test.
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then
                strFormattedJunction = FormJctObj.JCheckvalve.RemoveNonCustomData(strFormattedJunction)
            End If

            'If this string is not empty, replace the custom name with "None"
            'so that the customization gets deleted when the user presses "OK".
            If Not AreAllFieldsNull(strFormattedJunction, 0) Then
                FormJctObj.CustomName = "None"

            End If
        End If

        ' Design alerts are rebuilt from scratch: all are cleared, and one junction alert is added
        ' for each checked list item, using its Value. Unchecking an item therefore removes that
        ' alert.
        With FormJctObj
            'Create design alerts from what is checked on the list
            .ClearAllDesignAlerts()
            For Each CurrentAlert As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(CurrentAlert.Value, ComponentData.alertStateEnum.Alert, ComponentData.objtypesEnum.objtypeJct)
            Next

        End With
    End Sub
    ''' <summary>
    ''' Runs the full transfer with ChangeTag False, so the junction's undefined-items list reflects
    ''' the controls as they are now, not as they were last saved.
    ''' </summary>
    Private Sub UpdateStatusList()
        If EXE_Mode Then On Error Resume Next

        Transfer_CheckValve_Data(False)

        With FormJctObj
            .ShowSpecWindowStatus(LST_Undefined)
        End With
    End Sub

    ''' <summary>
    ''' Index selects the opening or the closing transient; any other value does nothing. The chosen
    ''' array is cleared and refilled from the grid rows where both columns are numeric. For
    ''' example, three data rows with one blank Y cell store two points. The row 0 headers then
    ''' become the units, and the data is graphed.
    ''' </summary>
    Private Sub UpdateTransGraph(ByRef Index As Integer)

        Select Case Index
            Case ComponentData.transientDataIndexEnum.OpeningTransientIndex
                With GRD_TransientData_OpeningTransient
                    ' Clear current data
                    FormJctObj.JCheckvalve.ClearAllTransientData(Index, False)
                    Dim i As Integer
                    For i = 1 To .Rows - 1

                        ' Transfer x and y values from the grid into the proper array, assuming X is numeric
                        If IsNumeric(.TextMatrix(i, 1)) Then
                            If IsNumeric(.TextMatrix(i, 2)) Then
                                FormJctObj.JCheckvalve.AddTransientData(Index, CSingle(.TextMatrix(i, 1), False, False) _
                                                                            , CSingle(.TextMatrix(i, 2), False, False))
                            End If
                        End If
                    Next i
                End With ' GRD_TransientData_OpeningTransient

                ' now that we have X,Y data, check to see that we have datapoints
                ' to graph for the current transients data point in Pump Station Arrow.
                ' This is needed to get the right graph title
                With FormJctObj.JCheckvalve.TransientData(Index)
                    ' With no points, nothing is graphed and the units are left as they were.
                    If .NumDataPoints > 0 Then
                        .XUnits = GRD_TransientData_OpeningTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_OpeningTransient.TextMatrix(0, 2)
                        Call DisplayQuickGraphData(Me, FormJctObj.JCheckvalve.TransientData(Index), "", "", _
                                                   "Junction J" & ToSTR(FormJctObj.Number) & _
                                                   " Transient Data", _
                                                    0, "", "", "", 1, -1, 100000, -1, -1, True)

                    End If
                End With 'FormJctObj.JCheckvalve.

            ' Follows the same steps as the opening branch, using the closing grid and array.
            Case ComponentData.transientDataIndexEnum.ClosingTransientIndex
                With GRD_TransientData_ClosingTransient
                    ' Clear current data
                    FormJctObj.JCheckvalve.ClearAllTransientData(Index, False)

                    Dim i As Integer
                    For i = 1 To .Rows - 1

                        ' Transfer x and y values from the grid into the proper array, assuming X is numeric
                        If IsNumeric(.TextMatrix(i, 1)) Then
                            If IsNumeric(.TextMatrix(i, 2)) Then
                                FormJctObj.JCheckvalve.AddTransientData(Index, CSingle(.TextMatrix(i, 1), False, False) _
                                                                            , CSingle(.TextMatrix(i, 2), False, False))
                            End If
                        End If
                    Next i
                End With ' GRD_TransientData_ClosingTransient

                ' now that we have X,Y data, check to see that we have datapoints
                ' to graph for the current transients data point in Pump Station Arrow.
                ' This is needed to get the right graph title
                With FormJctObj.JCheckvalve.TransientData(Index)

                    If .NumDataPoints > 0 Then
                        .XUnits = GRD_TransientData_ClosingTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_ClosingTransient.TextMatrix(0, 2)
                        Call DisplayQuickGraphData(Me, FormJctObj.JCheckvalve.TransientData(Index), "", "", _
                                                   "Junction J" & ToSTR(FormJctObj.Number) & _
                                                   " Transient Data", _
                                                    ComponentData.transientDataIndexEnum.OpeningTransientIndex, "", "", "", 1, -1, 100000, -1, -1, True)


                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' The design alerts tab shows image 3 while any alert is checked and no image (-1) otherwise.
    ''' Its text is trimmed each time.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()

        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim()
            If LST_DesignAlerts.CheckedItems.Count > 0 Then .ImageIndex = 3 Else .ImageIndex = -1

        End With 'TAB_DesignAlerts

    End Sub
    ''' <summary>
    ''' With no selection, the user base area text is cleared. List values 0, 1, 4 and 5 disable
    ''' user entry and clear the text, 2 loads area units, and 3 loads diameter units. Afterwards
    ''' the base area display and highlighting are refreshed.
    ''' </summary>
    Private Sub CMB_BaseAreaType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next

        With CMB_BaseAreaType
            If .SelectedIndex < 0 Then
                CMB_UserBaseAreaUnits.BindStart()
                TXT_UserBaseArea.Text = ""
            Else
                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue

                    Case 0, 1, 4, 5
                        'Outlet Area, Nominal Diameter, Diameter By Lookup, Area By Lookup

                        CMB_UserBaseAreaUnits.BindStart()
                        TXT_UserBaseArea.Text = ""
                        CMB_UserBaseAreaUnits.Enabled = False
                        EnableTextBox(TXT_UserBaseArea, False, True, False)

                    Case 2
                        'User Area
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Units_Mod.Load_Area_Units(CMB_UserBaseAreaUnits)
                        If TXT_UserBaseArea.Enabled And TXT_UserBaseArea.Visible Then TXT_UserBaseArea.Focus()

                    Case 3
                        'User Diameter
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Units_Mod.Load_Diameter_Units(CMB_UserBaseAreaUnits)
                        If TXT_UserBaseArea.Enabled And TXT_UserBaseArea.Visible Then TXT_UserBaseArea.Focus()

                End Select
            End If
            ' BindEnd runs on every path, closing the unit combo update for each case above.
            CMB_UserBaseAreaUnits.BindEnd()
        End With

        SetBaseAreaOnSpecWindow(Me)


        ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' ListSelect with 0 clears every constraint. The tab indicator is then updated from the cost
    ''' option: the pairs -1,0 / 0,1 / 1,2 go with do-not-include, report-only and all, together
    ''' with the selected count. If no cost option is checked, the tab is not updated.
    ''' </summary>
    Private Sub BTN_SelectConstraint_None_Click(sender As Object, e As EventArgs)
        ' Purpose: Uncheck all the constraints shown in list box
        ListSelect(0, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' "None" means no pipe is connected. Otherwise the label text is read as a pipe number, mapped
    ''' to a pipe index, and the jump handler is called directly as if its button had been clicked.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        '  Change system to bring up the selected pipe

        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub

        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text, False))

        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        '  Change system to bring up the selected pipe

        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub

        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))

        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub


    ''' <summary>
    ''' ListSelect with -1 checks every constraint, then the tab indicator is updated with the same
    ''' cost-option pairs as the clear button.
    ''' </summary>
    Private Sub BTN_SelectConstraint_All_Click(sender As Object, e As EventArgs)
        ' Purpose: Check all the constraints shown in list box

        ListSelect(-1, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' ListSelect with 1 inverts the constraint selection, followed by the same tab update.
    ''' </summary>
    Private Sub BTN_SelectConstraint_Invert_Click(sender As Object, e As EventArgs)
        'Inverts the selected constraints
        ListSelect(1, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the opening transient array from its grid and graphs it.
    ''' </summary>
    Private Sub BTN_ShowGraph_Opening_Click(sender As Object, e As EventArgs) Handles BTN_ShowGraph_OpeningTransient.Click
        UpdateTransGraph(ComponentData.transientDataIndexEnum.OpeningTransientIndex)

    End Sub


    Private Sub BTN_ShowGraph_Closing_Click(sender As Object, e As EventArgs) Handles BTN_ShowGraph_ClosingTransient.Click

        UpdateTransGraph(ComponentData.transientDataIndexEnum.ClosingTransientIndex)

    End Sub

    ''' <summary>
    ''' Makes the add-time and Cv-vs-time items visible, then opens the edit menu at the button's
    ''' lower left corner, using its height as the Y offset. The closing button below does the same.
    ''' </summary>
    Private Sub BTN_EditTransGrid_OpeningTransient_Click(sender As Object, e As EventArgs) Handles BTN_EditTransGrid_OpeningTransient.Click

        mAddTime.Visible = True
        mCvVsTime.Visible = True

        mEditGrid.Show(sender, 0, CType(sender, Button).Height)
    End Sub

    Private Sub BTN_EditTransGrid_ClosingTransient_Click(sender As Object, e As EventArgs) Handles BTN_EditTransGrid_ClosingTransient.Click
        mAddTime.Visible = True
        mCvVsTime.Visible = True

        mEditGrid.Show(sender, 0, CType(sender, Button).Height)

    End Sub


    ''' <summary>
    ''' Enabling one transient frame and disabling the other keeps only the selected tab's grid
    ''' editable.
    ''' </summary>
    Private Sub TAB_OpeningTransient_Click(sender As Object, e As EventArgs) Handles TAB_OpeningTransient.Click
        FRM_TransientTab_ClosingTransient.Enabled = False
        FRM_TransientTab_OpeningTransient.Enabled = True
    End Sub

    Private Sub TAB_ClosingTransient_Click(sender As Object, e As EventArgs)
        FRM_TransientTab_OpeningTransient.Enabled = False
        FRM_TransientTab_ClosingTransient.Enabled = True
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both the button gaining and the button losing its check, so
    ''' switching between absolute and relative reloads the headers twice.
    ''' </summary>
    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged
        ' Purpose: Loading transient grid headers 
        LoadTransientGridHeaders()
    End Sub

    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged
        LoadTransientGridHeaders()
    End Sub

    ''' <summary>
    ''' The custom value check is skipped while the form is loading. Length units reload on every
    ''' CheckedChanged, including when this button is unchecked, but the label changes only when it
    ''' becomes checked.
    ''' </summary>
    Private Sub OPT_DeltaPressureType_Head_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DeltaPressureType_Head.CheckedChanged
        'Checks to see if the delta of choice is pressure or head
        If EXE_Mode Then On Error Resume Next

        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

        Units_Mod.Load_Length_Units(CMB_DeltaPressureUnits)

        'Change the deltaP label from Pressure to Head
        If OPT_DeltaPressureType_Head.Checked Then LBL_DeltaPressure.Text = "Delta Head:"

        'Convert show values if the spec window is highlighted.	 Make sure order is Head, Pressure
        If HighlightOn Then ToggleHighlightTwice()

    End Sub


    ''' <summary>
    ''' Loads pressure differential units on every change of this button; the label changes to
    ''' pressure only when it is checked.
    ''' </summary>
    Private Sub OPT_DeltaPressureType_Pressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DeltaPressureType_Pressure.CheckedChanged
        'Checks to see if the delta of choice is pressure or head
        If EXE_Mode Then On Error Resume Next

        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

        Units_Mod.Load_PressureDifferential_Units(CMB_DeltaPressureUnits)

        'Change the deltaP label for Head to Pressure
        If OPT_DeltaPressureType_Pressure.Checked Then LBL_DeltaPressure.Text = "Delta Pressure:"

        'Convert show values if the spec window is highlighted.	 Make sure order is Head, Pressure
        If HighlightOn Then ToggleHighlightTwice()

    End Sub


    ''' <summary>
    ''' Outside loading, this resets the junction's curve fit type to polynomial. It shows the xt,
    ''' FD, FL and ID controls and disables the restricted area frame, which matches the transfer
    ''' reading TXT_xt for Cv.
    ''' </summary>
    Private Sub OPT_Loss_Cv_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Loss_Cv.CheckedChanged


        'Disable Frames
        If EXE_Mode Then On Error Resume Next

        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
        If Not LoadFlag Then FormJctObj.SpecificJunctionType.CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial

        LossControlArrangement(Me, 0)

        LBL_Loss.Text = "C&v:"

        LBL_xt.Visible = True
        TXT_xt.Visible = True
        BTN_CVInfo.Enabled = True
        BTN_CVGuide.Visible = True
        BTN_IDInfo.Visible = True
        LBL_ID.Visible = True
        LBL_IDOptional.Visible = True
        TXT_ID.Visible = True
        CMB_IDUnits.Visible = True
        BTN_FLInfo.Visible = True
        BTN_FDInfo.Visible = True
        LBL_FD.Visible = True
        LBL_FDOptional.Visible = True
        TXT_FD.Visible = True
        LBL_FL.Visible = True
        LBL_FLOptional.Visible = True
        TXT_FL.Visible = True
        EnableControlsInContainer(Me, FRM_RestrictedArea, False, False, True)

        ' A loss of "0" is cleared so the box appears empty; the transfer then stores -1 for it.
        If TXT_Loss.Text = "0" Then
            TXT_Loss.Text = ""
        End If
        ' With any automated sizing in use, the curve tab moves to its first page and its graph
        ' and parameter pages are hidden. Otherwise the whole curve tab is hidden.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
            TAB_Curve_Graph.TabVisible = False
            TAB_Parameters.TabVisible = False
        Else
            TAB_Curve.Visible = False
        End If

        ' Multiplier headers are relabelled for Cv. The transient headers and the constants grid
        ' are then resized, and highlighting is refreshed last so it uses the new layout.
        SpecWindowLoadMultiplierHeaders(Me, True, "Cv", True, False, False, 0)

        If TXT_Loss.Enabled And TXT_Loss.Visible Then TXT_Loss.Focus()


        ' Update transient grid headers
        LoadTransientGridHeaders()

        ' Update curve data headers
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)

        'Re-bias highlighted variables:
        If HighlightOn = True Then
            ToggleHighlightTwice()
        End If

    End Sub
End Class
