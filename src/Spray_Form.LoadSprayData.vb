' Loads a spray junction's stored settings into this form and handles mouse and edit events on the
' pipe grid. Load_SprayData reads FormJctObj and its JSpray part and fills the text boxes, option
' buttons, pipe grid, both transient grids, event combos, constraint and design alert lists, then
' refreshes the tab icons. The order of steps matters: SetupJctName runs before any data is read,
' the custom-data snapshot is taken before controls change, and each list or combo is filled
' before its saved items are looked up in it. The methods share form state: FillGrid,
' CurrentJctIndex, the focus arrays, OriginalCustomData and SaveDAIDs. Option Compare Text makes
' every string comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraBars.Alerter
Imports C1.Win.C1FlexGrid.Classic

Partial Class Spray_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iFillingDraining, iSpecWinCurveData, iCommonJunctionTransientform
#Region "Form Class Members and Form-Specific Methods"
    ''' <summary>
    ''' On a right click in the pipe-number column below the header, this finds the pipe under the
    ''' cursor and shows its pipe tooltip; MouseUp hides it again, and any exception is dropped
    ''' without a message.
    ''' </summary>
    Private Sub GRD_PipeData_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeData.MouseDown
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Try
                ' All three tests run because And does not short-circuit; CurrentJctIndex 0 is the
                ' placeholder junction, whose single "All" row has no real pipe to show.
                If eventArgs.X < GRD_PipeData.get_ColWidth(0) And eventArgs.Y > GRD_PipeData.get_RowHeight(0) And CurrentJctIndex > 0 Then
                    Dim Index As Integer
                    Index = GridPipeNumber(GRD_PipeData, eventArgs.Y)
                    globalToolTipShow(objTypesEnum.objtypePipe, Index, GRD_PipeData, PopUpConstants.popupSelectData, False)
                End If
            Catch exc As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Hides the tooltip opened by the right-button MouseDown handler once the right button is
    ''' released; other buttons do nothing.
    ''' </summary>
    Private Sub GRD_PipeData_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeData.MouseUp
        If EXE_Mode Then On Error Resume Next

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Accepts an empty cell as 0, rejects negative numbers only in the two loss-factor columns (2
    ''' and 3), and rejects any text that is not a number in every column; for example "-1.5" is
    ''' refused in column 2 but accepted in column 1, and "abc" is refused in any column.
    ''' </summary>
    Private Sub GRD_PipeData_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim Msg As String
        Dim Value As Single

        With GRD_PipeData
            ' An empty edit is replaced by "0" and accepted through the exit label, so a cleared
            ' cell never leaves a blank loss factor.
            If String.IsNullOrEmpty(.EditText) Then
                .EditText = CStr(0)
                GoTo EventExitSub
            End If
            If Single.TryParse(.EditText, Value) Then
                ' Only columns 2 and 3 hold loss factors, so a negative value in the pipe or
                ' direction columns passes this check.
                If (Value < 0 And eventArgs.Col = 2) Or (Value < 0 And eventArgs.Col = 3) Then
                    Msg = "Loss factors cannot be negative. Please enter a new loss factor."
                    ShowMessage(Msg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            Else
                ' TryParse failed, so the text is not a Single; the edit is cancelled and the user
                ' stays in the cell.
                Msg = "Only real numbers are allowed for loss factors. Please enter a new loss factor."
                ShowMessage(Msg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                eventArgs.Cancel = True
                Exit Sub
            End If
        End With
' Reached for an empty edit or a parsed value that passed the sign check; either way the edit is
' accepted.
EventExitSub:
        eventArgs.Cancel = False
        Exit Sub
    End Sub
    ''' <summary>
    ''' Returns True as soon as one column width differs from GridWidth, the header row is not 450
    ''' high or any data row is not 285 high, otherwise False; for example, a grid whose row 2 is
    ''' 300 high returns True. The result is a Boolean held in an Object.
    ''' </summary>
    Private Function GridResize() As Object
        If EXE_Mode Then On Error Resume Next

        Dim Col As Integer
        With GRD_PipeData
            GridResize = False
            For Col = 0 To .Cols - 1
                If .get_ColWidth(Col) <> GridWidth(Col) Then
                    GridResize = True
                    Exit Function
                End If
            Next Col
            If .get_RowHeight(0) <> 450 Then
                GridResize = True
                Exit Function
            Else
                ' Col is reused here as the row counter, from row 1 to the last row.
                For Col = 1 To .Rows - 1
                    If .get_RowHeight(Col) <> 285 Then
                        GridResize = True
                        Exit Function
                    End If
                Next Col
            End If
        End With
    End Function
    ''' <summary>
    ''' Copies the current junction's spray data into every control on the form; FormJctObj must
    ''' already point at the junction to show.
    ''' </summary>
    Private Sub Load_SprayData()
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim Result As Integer
        Dim NumPipes As Integer
        Dim Index As Integer
        Dim NumEntries As Integer
        Dim entry As Integer
        Dim row As Integer
        Dim CheckConstraint As Integer

        'Clear transient data
        GRD_TransientData_FirstTransient.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
        GRD_TransientData_SecondTransient.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
        'convert junction type, return the index and make it current
        SetupJctName(Me)

        ' Keeps the existing pipe count for SizeGrid when FillGrid is False; with only a header
        ' row NumPipes stays 0.
        If GRD_PipeData.Rows > 1 Then NumPipes = GRD_PipeData.Rows - 1

        TXT_FlowArea.Text = ""
        TXT_Loss.Text = ""
        TXT_BackPressure.Text = ""
        ' Reset so a non-custom junction keeps an empty snapshot and only custom junctions get one
        ' below.
        OriginalCustomData = ""

        'there was a problem reported where custom knows were being saved
        'when the user entered values.  basically when the user exited the junction form without saving
        'but using ok, the code was saving the customknows even though no save was performed.
        'orignaldata = buildjcttypedata to determine the current state of the
        'junction data so that upon exit, we can determine if changes were made and do we need to set
        'the recalc button.  Also if the junction is custom, then set the appropriate custom button.
        If Not EmptyString(FormJctObj.CustomName) Then
            SetCustomCombo(Me)
            ' The snapshot is taken before any control is filled, so it reflects the stored data
            ' and not values changed by event handlers during loading.
            OriginalCustomData = FormJctObj.JSpray.BuildJctTypeData(True)
        End If

        With FormJctObj.JSpray
            'Enable all the Column On Focus entries
            For entry = 0 To 2
                ' Clears the three remembered focus cells so the form starts with no column or row
                ' in focus.
                ColOnFocus(entry) = 0
                RowOnFocus(entry) = 0
            Next entry

            ' Rebuilds the pipe rows only when FillGrid is set: a real junction gets one row per
            ' pipe plus the header (3 pipes give Rows = 4), or one blank data row when it has
            ' none, and the placeholder junction gets a single row.
            If FillGrid = True Then
                GRD_PipeData.Rows = 1
                If (CurrentJctIndex > 0) Then
                    NumPipes = FormJctObj.NumberOfPipes
                    If NumPipes >= 1 Then
                        GRD_PipeData.Rows = NumPipes + 1
                    Else
                        GRD_PipeData.Rows = 2
                    End If
                Else
                    NumPipes = 1
                    GRD_PipeData.Rows = NumPipes + 1
                End If
            End If

            TXT_BackPressure.Text = ""
            ' The pressure is shown only if the unit combo could be set to the stored units, so a
            ' value is never shown beside the wrong units.
            If Change_ComboBox_ListIndex(CMB_BackPressureUnits, .ExitPressureUnits, False, False, False) Then
                TXT_BackPressure.Text = ToSTR(.ExitPressure)
            End If
            'Exit Pressure Temperature
            If IsHeatTransferModeled() Then
                TXT_BackTemperature.Text = ""
                If Change_ComboBox_ListIndex(CMB_BackTemperatureUnits, .ExitTemperatureUnits, False, False, False) Then
                    TXT_BackTemperature.Text = ToSTR(.ExitTemperature)
                Else
                End If
            Else
                TXT_BackTemperature.Text = ""
                TXT_BackTemperature.Enabled = False
                CMB_BackTemperatureUnits.Enabled = False
                LBL_BackTemperature.Enabled = False
            End If


            ' SprayType 0 selects spray nozzle and 1 sparger; any other value leaves both options
            ' as they were.
            Select Case .SprayType
                Case 0 'CodeBase.JctGeometryConst.SprayNozzle
                    OPT_Geometry_SprayNozzle.Checked = True
                Case 1 'CodeBase.JctGeometryConst.Sparger
                    OPT_Geometry_Sparger.Checked = True
            End Select


            ' LossType values 0, 1 and 3 each select an option; other values select none.
            Select Case .LossType
                Case 0 'CodeBase.JctLossConstantsMod.CdSpray
                    OPT_Loss_CdSpray.Checked = True
                Case 1 'CodeBase.JctLossConstantsMod.KFireSprinkler
                    OPT_Loss_KFireSprinkler.Checked = True
                Case 3 'CodeBase.JctLossConstantsMod.ResistanceCurve
                    OPT_Loss_ResistanceCurve.Checked = True
            End Select


            ' Fills the loss value for the chosen type: the discharge coefficient only when
            ' nonnegative, the sprinkler factor always, and a negative hole count is shown as an
            ' empty box.
            Select Case .LossType
                Case 0 'CodeBase.JctLossConstantsMod.CdSpray
                    If .LossValue >= 0 Then
                        TXT_Loss.Text = ToSTR(.LossValue)
                    End If
                    Select Case .SprayType
                        Case 0 'CodeBase.JctGeometryConst.SprayNozzle
                            OPT_Geometry_SprayNozzle.Checked = True
                        Case 1 'CodeBase.JctGeometryConst.Sparger
                            OPT_Geometry_Sparger.Checked = True
                    End Select
                    If OPT_Geometry_Sparger.Checked Then
                        If .SpargerHoles >= 0 Then
                            TXT_SpargerHoles.Text = ToSTR(.SpargerHoles)
                        Else
                            TXT_SpargerHoles.Text = ""
                        End If
                    End If
                Case 1 'CodeBase.JctLossConstantsMod.KFireSprinkler
                    TXT_Loss.Text = ToSTR(.LossValue)
                    If OPT_Geometry_Sparger.Checked Then
                        If .SpargerHoles >= 0 Then
                            TXT_SpargerHoles.Text = ToSTR(.SpargerHoles)
                        Else
                            TXT_SpargerHoles.Text = ""
                        End If
                    End If
                Case 3 'CodeBase.JctLossConstantsMod.ResistanceCurve
                    ' Calls the option's own CheckedChanged handler so the resistance curve
                    ' controls are set up the same way as when the user clicks the option.
                    OPT_Loss_ResistanceCurve_CheckedChanged(OPT_Loss_ResistanceCurve, New System.EventArgs())
            End Select

            TXT_FlowArea.Text = ""
            ' Result is not checked, so the area text is filled even if the unit combo could not
            ' be set, unlike the back pressure above.
            If UnitsExist(.FlowAreaUnits) Then
                Result = Change_ComboBox_ListIndex(CMB_FlowAreaUnits, .FlowAreaUnits, False, False, False)
                TXT_FlowArea.Text = ToSTR(.FlowArea)
            End If

            ' Same pattern for the restricted area, shown only when its units exist.
            If UnitsExist(.RestrictedAreaUnits) Then
                Result = Change_ComboBox_ListIndex(CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False)
                TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
            End If


        End With

        'put customdata into the globalized original data this is so that we can save custom data
        'when the user presses ok, otherwise we won't save it
        'part of new fix to present custom knows to prevent storing
        '               them when values entered but not save performed by the user.

        'set default values
        If FillGrid = True Then
            ' The placeholder junction shows one "All" row with direction "In" and zero loss
            ' factors.
            If CurrentJctIndex = 0 Then
                With GRD_PipeData
                    .set_TextMatrix(1, 0, "All")
                    .set_TextMatrix(1, 1, "In")
                    .set_TextMatrix(1, 2, "0")
                    .set_TextMatrix(1, 3, "0")
                End With
            Else
                With GRD_PipeData
                    For I = 1 To .Rows - 1
                        .set_RowData(I, System.Math.Abs(FormJctObj.PipeNumber(I)))
                        .set_TextMatrix(I, 0, ToSTR(System.Math.Abs(FormJctObj.PipeNumber(I))))
                        If FormJctObj.PipeNumber(I) > 0 Then
                            .set_TextMatrix(I, 1, "In")
                        Else
                            .set_TextMatrix(I, 1, "Out")
                        End If
                        ' An index of 0 means the pipe was not found, so both loss factors show 0
                        ' instead of stored values.
                        Index = PipeIndexFromTag(FormJctObj.PipeNumber(I))
                        If Index = 0 Then
                            .set_TextMatrix(I, 2, "0")
                            .set_TextMatrix(I, 3, "0")
                            GRD_PipeData.Text = "0"
                        Else
                            ' K values of zero or less are shown as "0".
                            If FormJctObj.JSpray.K_In(I) > 0 Then
                                .set_TextMatrix(I, 2, ToSTR(FormJctObj.JSpray.K_In(I)))
                            Else
                                .set_TextMatrix(I, 2, "0")
                            End If
                            If FormJctObj.JSpray.K_Out(I) > 0 Then
                                .set_TextMatrix(I, 3, ToSTR(FormJctObj.JSpray.K_Out(I)))
                            Else
                                .set_TextMatrix(I, 3, "0")
                            End If
                        End If
                    Next

                    .set_ColAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)

                End With
            End If
        End If

        'Depending on the geometry type, set up for only one pipe and only the Center for the location
        'SSme Junctions that have a geometry of Endwall must allow access to all pipes since the endwall will be attached
        'to a pipe proceeding, or following the junction
        SizeGrid(NumPipes)

        ' Loads the two transient tables, the transient and event options, constraints and cost
        ' settings from the spray data.
        With FormJctObj.JSpray
            'load up transient Grids Fields should already be validated
            LoadTransientGridHeaders()
            ' Both transients are loaded by identical branches; only the target grid and repeat
            ' check box differ.
            For I = 0 To 1
                Select Case I
                    Case 0
                        ' Called with the transient's point count before any row is written, so
                        ' the grid is prepared for NumDataPoints rows.
                        CodeBase.ResetMaxGridRowsOnDataLoad(GRD_TransientData_FirstTransient, FormJctObj.JSpray.TransientData(I).NumDataPoints, 1, True)
                        With .TransientData(I)
                            For row = 1 To .NumDataPoints
                                ' X values go in column 1, shown as stored when their units match
                                ' the preferred units of category 24, otherwise multiplied by the
                                ' conversion factor to those units and formatted.
                                If ParameterData.PreferredUnits(24) = .XUnits Then
                                    Me.GRD_TransientData_FirstTransient.set_TextMatrix(row, 1, ToSTR(.XValue(row)))
                                Else
                                    Me.GRD_TransientData_FirstTransient.set_TextMatrix(
                                        row, 1, FormatStandard(
                                            (.XValue(row) *
                                            GetConversionFactor(24, .XUnits, ParameterData.PreferredUnits(24))), True))
                                End If
                                ' A Y value is shown only when it is greater than
                                ' GetSpecialOutputFlags(0, True); otherwise the cell is left
                                ' blank.
                                If .YValue(row, 1) > GetSpecialOutputFlags(0, True) Then
                                    Me.GRD_TransientData_FirstTransient.set_TextMatrix(
                                        row, 2, ToSTR(.YValue(row, 1)))
                                Else
                                    Me.GRD_TransientData_FirstTransient.set_TextMatrix(row, 2, "")
                                End If
                                If .YValue(row, 2) > GetSpecialOutputFlags(0, True) Then
                                    Me.GRD_TransientData_FirstTransient.set_TextMatrix(
                                        row, 3, ToSTR(.YValue(row, 2)))
                                Else
                                    Me.GRD_TransientData_FirstTransient.set_TextMatrix(row, 3, "")
                                End If
                            Next row
                        End With
                        SetCheckBox(Me.CHK_RepeatTransient_FirstTransient, FormJctObj.JSpray.RepeatTransient(I))
                    Case 1
                        ' Same steps as the first transient, written to the second grid.
                        CodeBase.ResetMaxGridRowsOnDataLoad(GRD_TransientData_SecondTransient, FormJctObj.JSpray.TransientData(I).NumDataPoints, 1, True)
                        With .TransientData(I)
                            For row = 1 To .NumDataPoints
                                If ParameterData.PreferredUnits(24) = .XUnits Then
                                    Me.GRD_TransientData_SecondTransient.set_TextMatrix(row, 1, ToSTR(.XValue(row)))
                                Else
                                    Me.GRD_TransientData_SecondTransient.set_TextMatrix(
                                        row, 1, FormatStandard(
                                            .XValue(row) *
                                            GetConversionFactor(24, .XUnits, ParameterData.PreferredUnits(24)), True))
                                End If
                                If .YValue(row, 1) > GetSpecialOutputFlags(0, True) Then
                                    Me.GRD_TransientData_SecondTransient.set_TextMatrix(
                                        row, 2, ToSTR(.YValue(row, 1)))
                                Else
                                    Me.GRD_TransientData_SecondTransient.set_TextMatrix(row, 2, "")
                                End If
                                If .YValue(row, 2) > GetSpecialOutputFlags(0, True) Then
                                    Me.GRD_TransientData_SecondTransient.set_TextMatrix(
                                        row, 3, ToSTR(.YValue(row, 2)))
                                Else
                                    Me.GRD_TransientData_SecondTransient.set_TextMatrix(row, 3, "")
                                End If
                            Next row
                        End With
                        SetCheckBox(Me.CHK_RepeatTransient_SecondTransient, FormJctObj.JSpray.RepeatTransient(I))
                End Select
            Next I

            ' Negative settings are reset to 0 in the data object itself, so the selects below
            ' pick the first option (Absolute, Time) instead of leaving none checked.
            If (.PctDependentValues < 0) Then .PctDependentValues = 0
            If (.TransientSpecialCondition < 0) Then .TransientSpecialCondition = 0
            If (.AbsoluteTime < 0) Then .AbsoluteTime = 0

            ' Every option in these frames is cleared first, so only the matching case stays
            ' checked and an unmatched value leaves the group empty.
            ClearOptions(Me.FRM_TransientData)
            ClearOptions(Me.FRM_ApplyTransient)
            ClearOptions(Me.FRM_Event)

            Select Case .PctDependentValues
                Case 0 'CNST_PCT_ABS 
                    OPT_AbsoluteTransient_Absolute.Checked = True
                Case 1 'CNST_PCT_REL 
                    OPT_AbsoluteTransient_Relative.Checked = True
            End Select

            Select Case .AbsoluteTime
                Case 0 'CodeBase.TIME 
                    OPT_StartTransient_Time.Checked = True
                Case 1 'CodeBase.SINGLE_EVENT 
                    OPT_StartTransient_Single.Checked = True
                Case 2 'CodeBase.DUAL_EVENT_CYCLIC 
                    OPT_StartTransient_DualCyclic.Checked = True
                Case 3 'CodeBase.DUAL_EVENT_SEQUENTIAL 
                    OPT_StartTransient_DualSequential.Checked = True
            End Select

            ' The first event is loaded when AbsoluteTime is 1 or more and the second when it is 2
            ' or more; AbsoluteTime 1 loads only the first event, 3 loads both.
            For I = 0 To 1
                Select Case I
                    Case 0
                        If .AbsoluteTime >= 1 Then 'CNST_SGL_EVENT
                            ' The parameter combo is filled before the lookup, otherwise the saved
                            ' parameter could not be found in it.
                            LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                            'first event
                            If .EventParameter(I) >= 0 Then
                                ' An index of -1 means the saved value is not in the list, so the
                                ' selection is left unchanged.
                                Index = CMB_EventParameter_FirstEvent.RENVEVIAListGetIndex(.EventParameter(I))
                                If Index >= 0 Then
                                    CMB_EventParameter_FirstEvent.SelectedIndex = Index
                                End If
                                'MultiCondition
                                If Index = 0 Then
                                    ' For the list entry at index 0, the operator number becomes
                                    ' the multi-condition ID, for example operator 5 gives "M005",
                                    ' and is passed to the control stored in the tab's Tag.
                                    CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID =
                                         "M" & Format(.EventOperator(I), "000")
                                End If
                                Index = CMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(.EventOperator(I))
                                ' Parameters 8, 9 and 10 select the saved operator whenever it is
                                ' found; for the others, operator 2 or an operator not in the list
                                ' clears the combo and marks the value box as undefined.
                                Select Case .EventParameter(I)
                                    Case 8, 10, 9
                                        If Index >= 0 Then CMB_EventOperator_FirstEvent.SelectedIndex = Index
                                    Case Else
                                        If .EventOperator(I) = 2 Or Index = -1 Then
                                            CMB_EventOperator_FirstEvent.ResetText()
                                            CMB_EventOperator_FirstEvent.SelectedIndex = -1
                                            ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
                                        Else
                                            If Index >= 0 Then CMB_EventOperator_FirstEvent.SelectedIndex = Index
                                        End If
                                End Select
                                ' The event value is shown only when its unit combo accepts the
                                ' saved units.
                                If Change_ComboBox_ListIndex(CMB_EventValueUnits_FirstEvent, .EventValueUnits(I), False, False, False) Then
                                    TXT_EventValue_FirstEvent.Text = ToSTR(.EventValue(I))
                                End If
                                ' Each location and object combo is set only when its saved entry
                                ' is found.
                                Index = CMB_EventFirstLocation_FirstEvent.RENVEVIAListGetIndex(.EventFirstLocation(I))
                                If Index >= 0 Then CMB_EventFirstLocation_FirstEvent.SelectedIndex = Index
                                Index = CMB_EventFirstObject_FirstEvent.RENVEVIAListGetIndex(.EventFirstObject(I))
                                If Index >= 0 Then CMB_EventFirstObject_FirstEvent.SelectedIndex = Index
                                Index = CMB_EventSecondLocation_FirstEvent.RENVEVIAListGetIndex(.EventSecondLocation(I))
                                If Index >= 0 Then CMB_EventSecondLocation_FirstEvent.SelectedIndex = Index
                                Index = CMB_EventSecondObject_FirstEvent.RENVEVIAListGetIndex(.EventSecondObject(I))
                                If Index >= 0 Then CMB_EventSecondObject_FirstEvent.SelectedIndex = Index
                            End If
                        End If
                    Case 1
                        ' Same steps as the first event, applied to the second-event controls.
                        If .AbsoluteTime >= 2 Then 'CNST_DUAL_EVENT_SEQ
                            LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                            'second event
                            If .EventParameter(I) >= 0 Then
                                Index = CMB_EventParameter_SecondEvent.RENVEVIAListGetIndex(.EventParameter(I))
                                If Index >= 0 Then
                                    CMB_EventParameter_SecondEvent.SelectedIndex = Index
                                End If
                                'MultiCondition
                                If Index = 0 Then
                                    CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID =
                                         "M" & Format(.EventOperator(I), "000")
                                End If
                                Index = CMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(.EventOperator(I))
                                Select Case .EventParameter(I)
                                    Case 8, 10, 9
                                        If Index >= 0 Then
                                            CMB_EventOperator_SecondEvent.SelectedIndex = Index
                                        End If
                                    Case Else
                                        If .EventOperator(I) = 2 Or Index = -1 Then
                                            CMB_EventOperator_SecondEvent.ResetText()
                                            CMB_EventOperator_SecondEvent.SelectedIndex = -1
                                            ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
                                        Else
                                            If Index >= 0 Then
                                                CMB_EventOperator_SecondEvent.SelectedIndex = Index
                                            End If
                                        End If
                                End Select
                                If Change_ComboBox_ListIndex(CMB_EventValueUnits_SecondEvent, .EventValueUnits(I), False, False, False) Then
                                    TXT_EventValue_SecondEvent.Text = ToSTR(.EventValue(I))
                                End If
                                Index = CMB_EventFirstLocation_SecondEvent.RENVEVIAListGetIndex(.EventFirstLocation(I))
                                If Index >= 0 Then CMB_EventFirstLocation_SecondEvent.SelectedIndex = Index
                                Index = CMB_EventFirstObject_SecondEvent.RENVEVIAListGetIndex(.EventFirstObject(I))
                                If Index >= 0 Then CMB_EventFirstObject_SecondEvent.SelectedIndex = Index
                                Index = CMB_EventSecondLocation_SecondEvent.RENVEVIAListGetIndex(.EventSecondLocation(I))
                                If Index >= 0 Then CMB_EventSecondLocation_SecondEvent.SelectedIndex = Index
                                Index = CMB_EventSecondObject_SecondEvent.RENVEVIAListGetIndex(.EventSecondObject(I))
                                If Index >= 0 Then CMB_EventSecondObject_SecondEvent.SelectedIndex = Index
                            End If
                        End If
                End Select
            Next I

            'load all constraints/ associate data alerts
            If IsAutomatedSizingUsedAny() = True Then
                ' The list is rebuilt for this junction type, then each saved constraint name
                ' found in it is checked; names not found are skipped.
                Call JctConstraints.LoadConstraintList(LST_Constraints, FormJctObj.JctType)
                NumEntries = .NumConstraints
                'Find constraint name in control, select name if found
                For entry = 1 To NumEntries
                    CheckConstraint = Find_ListBox_ListIndex(LST_Constraints, .ConstraintName(entry), False, False)
                    If CheckConstraint >= 0 Then Me.LST_Constraints.SetItemChecked(CheckConstraint, True)
                Next entry
                ' The three selection buttons are enabled only when the list has at least one
                ' entry.
                Me.BTN_SelectConstraint_All.Enabled = (Me.LST_Constraints.RENVEVIAList.Count > 0)
                Me.BTN_SelectConstraint_None.Enabled = (Me.LST_Constraints.RENVEVIAList.Count > 0)
                Me.BTN_SelectConstraint_Invert.Enabled = (Me.LST_Constraints.RENVEVIAList.Count > 0)
            End If

            ' OptimizeFlag 0 selects Do Not Include and 2 Cost Report Only; 3 selects Cost Report
            ' Only unless automated sizing is used, in which case nothing is checked; any other
            ' value leaves all options cleared.
            ClearOptions(FRM_Sizing)

            Select Case .OptimizeFlag
                Case 0 'CNST_CAPIT_OPT_NONE
                    OPT_IncludeCost_DoNotInclude.Checked = True
                Case 2 'CNST_CAPIT_REPORT_ONLY
                    OPT_IncludeCost_CostReportOnly.Checked = True
                Case 3 'CNST_AUTO_DIAMETER_SIZING 
                    If IsAutomatedSizingUsedAny() = True Then
                        'let these settings pass.  these are set by the optimizer - no need to set them now.
                    Else
                        'this is a loaded cost system that has been fixed but it does not have the CNST_CONSTRN_DIAMETER_SIZING
                        'enabled.  All other cost systems are handled by the AFTEngine.
                        OPT_IncludeCost_CostReportOnly.Checked = True
                    End If
            End Select
            ' Fills the cost information list for this junction.
            Call FillJctCostInfo(LST_CostsInfo, FormJctObj)

        End With

        With FormJctObj
            ' Keeps a copy of the junction's design alert set IDs; the array is 1-based, so a
            ' count of 3 gives slots 0 to 3 with slot 0 unused.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For I = 1 To .NumDesignAlerts
                SaveDAIDs(I) = .DesignAlertSetID(I)
            Next
            ' The list is filled before checking, so the saved IDs can be found by their item
            ' data.
            ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)
            For I = 1 To .NumDesignAlerts
                ' Only alerts of version 2 or higher are checked; IDs not found in the list are
                ' skipped.
                If .DesignAlertVersion(I) >= 2 Then
                    Result = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(I))
                    If Result >= 0 Then
                        LST_DesignAlerts.SetItemChecked(Result, True)
                    End If
                End If
            Next I
        End With
        ' Runs after the spray-specific data so the common junction fields are loaded last.
        LoadCommonJctData(Me)
        RawDataFileName = FormJctObj.RawDataFileName

        'set nbr of tabs with Transient Data
        CheckTransientOnTab()

        'check the optional data
        CheckOptionalDataOnTab()

        ' The three tab checks run after every control is filled, so each tab icon reflects the
        ' loaded values.
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' Shows image 4 on the optional tab when the design factor text is not exactly "1", a special
    ''' condition other than None is chosen, or the filling/draining vent box is checked, and no
    ''' image otherwise.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()
        'common code for bends, branch, elbows, equalenlarg, ells, tee, valves
        With TAB_Optional
            'remove leading and trailing spaces
            .Text = .Text.Trim()
            ' The design factor is compared as text, so "1.0" counts as changed and shows the
            ' icon.
            If Me.TXT_DesignFactorJct.Text <> "1" Or
           Not Me.OPT_SpecialCondition_None.Checked Then
                .ImageIndex = 4
            Else
                If Not (Me.CHK_FillingDrainingVentProperties.Checked) Then
                    .ImageIndex = -1
                Else
                    .ImageIndex = 4
                End If
            End If

        End With

    End Sub

#End Region
End Class
