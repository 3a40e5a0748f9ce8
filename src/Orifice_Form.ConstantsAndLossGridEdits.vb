Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Partial Friend Class Orifice_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iSpecWinOptimization
    Implements Junction_Mod.iFillingDraining

    Public Property FormUsage() As GlobalDeclarations.specwinUsageEnum
        Get
            'Returns a value indicates the form usage.
            '<isPublic> True </isPublic>
            FormUsage = mvarFormUsage
        End Get
        Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
            'Sets a value indicating the form usage.
            '<isPublic> True </isPublic>
            mvarFormUsage = Value
            ' Only global edit hides the status tab. Other usages do not show it again here.
            If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then TAB_Status.Visible = False
        End Set
    End Property

    'Set globals with a temporary junction obj to avoid
    'major changes to code.
    Private Sub SetFormObj()
        'Create a junction obj to attached to the form
        FormJctObj = Nothing
        'create the orifices object
        FormJctObj = New JunctionCommon
        ' FormJctObj is replaced on every call, so any earlier form object is dropped.
        FormJctObj.ThisIsATempObj = True
        FormJctObj.InitializeJctType(12)
    End Sub

    Private Sub TransferOptimizationData()

        ' Errors are only suppressed when EXE_Mode is set; otherwise they are raised to the
        ' caller.
        If GlobalDeclarations.EXE_Mode = True Then
            On Error Resume Next
        End If
        Dim J As Orifice = FormJctObj.JOrifice

        'set orifice opt data
        If OPT_IncludeCost_DoNotInclude.Checked Then
            J.OptimizeFlag = 0

        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            J.OptimizeFlag = 2

        ElseIf OPT_IncludeCost_All.Checked Then
            J.OptimizeFlag = 3

        End If

    End Sub

    Private Sub SetupReadOnly()
        'enable contol for read only mode
        BTN_OK.Visible = False
        ' With OK hidden, this button is the only way to close the form.
        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False
        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False

        ' The read-only label takes the place of the hidden OK button.
        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With

    End Sub
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)

        If GlobalDeclarations.EXE_Mode = True Then
            On Error Resume Next
        End If

        ' LoadFlag stays True while controls are filled in code and is cleared at the end of the
        ' routine.
        LoadFlag = True
        Dim C As CustomJct
        C = CustomJctObj(CustomIndex)
        'load from custom
        Dim QData As String
        Dim QArray As Integer

        'setup the custom component for use
        C.SetUpCustomData(QArray, "")

        'set the junction data
        FormJctObj.SetInternalToCustomJct(CustomJctObj(CustomIndex))

        'set the remaining data
        FormJctObj.CustomName = CustomJctObj(CustomIndex).CustomName

        'Set the custom data to the exisitng change object
        TransferOptimizationData()

        'get performance data
        If CustomJctObj(CustomIndex).IsThereRawData(1) Then
            TempRawDataObj = Nothing
            TempRawDataObj = New RawDataSet
            FormJctObj.RawDataFileName = "None"
            QData = CustomJctObj(CustomIndex).RawDataSet(1).BuildDataSetData(True)
            TempRawDataObj.ParseDataSetData(QData, 1, True)
            TempRawDataObj.RefKey = "None"
        End If

        ' unload the current rate case obj
        CustomJctObj(CustomIndex).UnloadCustomData()

        'Load the form with the current change data
        Call Load_OrificeData()

        'set freesings present globals
        TXT_FlowArea_Leave(TXT_FlowArea, New System.EventArgs())

        LoadFlag = False

        'set the spec window for highlighting if required
        If HighlightOn = True Then ToggleHighlightTwice()

    End Sub
    Private Sub BTN_SizingSummary_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_SizingSummary.Click
        'the button show the sizing summary
        Dim cForm As CostSummary_Form = New CostSummary_Form
        ' The summary is modal and owned by this form.
        cForm.ShowDialog(Me)
        cForm.Dispose()

    End Sub
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_SetJctCost.Click
        'THIS SUBROUTINE SHOWS COSTWIN AND ALLOWS THE USER TO SET COSTS AND
        'OPTIMIZATION INFO FOR COMPONENTS.

        Dim RetValue As System.Windows.Forms.DialogResult

        'setup on form NODEOBJ
        'we used nodeobj on form in spec window. That data
        'is not linked to jctobj in the silent system. In order to
        'handle custom stronment and costing, we need jctobj to be
        'setup correctly., because cost allocation needs that connectivity.
        'we also need to set the jctobj costing to be jctobj on the form, since
        'in costwin. This is done after the form is shown on okay.

        If CurrentJctIndex > 0 Then
            ' Slot 0 of the global junction list is used as scratch space for the cost dialog. It
            ' is only rebuilt from the form object when CurrentJctIndex > 0.
            GlobalDeclarations.JctObj(0) = Nothing
            GlobalDeclarations.JctObj(0) = New JunctionCommon

            'setup the junction type for the comp
            GlobalDeclarations.JctObj(0).InitializeJctType(FormJctObj.JctType)

            ' The same copy flag is used here and when copying back, so the round trip moves the
            ' same set of data.
            GlobalDeclarations.JctObj(0).CopyMeFrom(FormJctObj, 9)

        End If

        Dim jCostApp As New CostApplicationMgr_Form
        ' The cost dialog works on slot 0, the scratch junction set up above.
        jCostApp.SetupForm(ComponentData.objtypesEnum.objtypeJct, 0)

        RetValue = jCostApp.ShowDialog(Me)

        'if cancel, do not act on any changes

        If RetValue = System.Windows.Forms.DialogResult.OK Then
            'need to copy costinfo from jctobj to nodeobj
            FormJctObj.CopyMeFrom(GlobalDeclarations.JctObj(0), 9)
            ' Cost info is copied back and the list refreshed only on OK. Cancel leaves the form
            ' object untouched.
            Junction_Mod.FillJctCostInfo(LST_CostsInfo, FormJctObj)
        Else
            'no change on cancel
        End If

        jCostApp.Dispose()
    End Sub
    Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CHK_ElevationSame.CheckStateChanged
        Select Case CHK_ElevationSame.CheckState
            ' Only Checked (1) and Unchecked (0) are handled. Indeterminate changes nothing except
            ' running validation.
            Case 1
                'set the elevation data
                TXT_ElevationOut.Enabled = False
                TXT_ElevationOut.Cursor = Me.Cursor
                TXT_ElevationOut.BackColor = Me.BackColor
                ' The outlet elevation is cleared while it is the same as the inlet.
                TXT_ElevationOut.Text = ""

            Case 0
                'set the elevation data
                TXT_ElevationOut.Enabled = True
                TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
                TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
                ' When unchecked, the inlet elevation is copied in as a starting value.
                TXT_ElevationOut.Text = TXT_Elevation.Text
                With TXT_ElevationOut
                    If .Enabled = True And .Visible = True Then .Focus()
                End With

        End Select

        ' Validation runs for every check state.
        ValidateControlInputs()
    End Sub
    Private Sub CMB_BaseAreaType_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged
        If GlobalDeclarations.EXE_Mode = True Then
            On Error Resume Next
        End If
        With CMB_BaseAreaType
            ' With nothing selected, the user value and its units are cleared, but their enabled
            ' state is not changed.
            If .SelectedItem Is Nothing Then
                CMB_UserBaseAreaUnits.BindStart()
                TXT_UserBaseArea.Text = ""
            Else
                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
                    ' These base area types take no user value, so the value and units are cleared
                    ' and disabled.
                    Case 0, 1, 4, 5
                        CMB_UserBaseAreaUnits.BindStart()
                        TXT_UserBaseArea.Text = ""
                        CMB_UserBaseAreaUnits.Enabled = False
                        EnableTextBox(TXT_UserBaseArea, False, True, False)

                    Case 2
                        'enable area units
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Units_Mod.Load_Area_Units(CMB_UserBaseAreaUnits)
                        ' The user base area is prefilled from the flow area and its units only
                        ' when a flow area is entered. The diameter case below is not prefilled.
                        If String.IsNullOrEmpty(TXT_FlowArea.Text) = False Then
                            TXT_UserBaseArea.Text = TXT_FlowArea.Text
                            CMB_UserBaseAreaUnits.SelectedItem = CMB_FlowAreaUnits.SelectedItem
                        End If
                        With TXT_UserBaseArea
                            If .Enabled = True And .Visible = True Then
                                .Focus()
                            End If
                        End With

                    Case 3
                        'enable diameter untis
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Units_Mod.Load_Diameter_Units(CMB_UserBaseAreaUnits)
                        With TXT_UserBaseArea
                            If .Enabled = True And .Visible = True Then
                                .Focus()
                            End If
                        End With

                End Select

            End If
        End With

        ' BindEnd runs on every path through the selection above.
        CMB_UserBaseAreaUnits.BindEnd()

        'allow the calculation of the orifice area based on the diameters selected.

        FindAreaDimensions()

        'Allow changes to the baseareatype

        Junction_Mod.SetBaseAreaOnSpecWindow(Me)

        ' ** Update the loss value
        UpdateLossValue()
        ToggleHighlightTwice()

    End Sub

    Private Sub CHK_ExitOrifice_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CHK_ExitOrifice.CheckStateChanged
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' The exit orifice frame controls are enabled only while the box is checked.
        EnableControlsInContainer(Me, FRM_ExitOrifice, CHK_ExitOrifice.CheckState = CheckState.Checked, False, True)

        If CHK_ExitOrifice.CheckState = CheckState.Checked Then
            Units_Mod.Load_Pressure_Units(CMB_BackPressureUnits)
            Units_Mod.Load_Temperature_Units(CMB_BackTemperatureUnits)
            LBL_GasVentWarning.Visible = False
        Else
            ' Unchecking shows the gas vent warning and clears the back pressure. The back
            ' temperature text is kept.
            LBL_GasVentWarning.Visible = True
            TXT_BackPressure.Text = ""
        End If

        'orifice is determined now versus user specified
        FindAreaDimensions()

        'Be sure to update the loss value
        UpdateLossValue()
        If HighlightOn Then ToggleHighlightTwice()

        ' Connected pipe labels are only set for a junction that has an index above 0.
        If CurrentJctIndex > 0 Then SetConnectedPipeLabels()

        ToggleHighlightTwice()

        If CHK_ExitOrifice.CheckState = CheckState.Checked Then
            ' With an exit orifice, the undefined icon is hidden on the downstream pipe label.
            HideControlUndefinedIcon(LBL_ConnectedPipe_Downstream)
        End If

    End Sub

    Private Sub CMB_UserBaseAreaUnits_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_UserBaseAreaUnits.SelectedIndexChanged
        'when changing the base area unit we should
        'always update the loss value
        UpdateLossValue()
    End Sub
    Private Sub GRD_Constants_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit
        With GRD_Constants
            RowOnFocusConst = 0
            ColOnFocusConst = 0

            Select Case .get_RowData(eventArgs.Row)
                Case GlobalDeclarations.GridDataType.gridDataTypeFlowParameter

                    ' Units are only rebuilt when the flow type really changed. Picking the same
                    ' type again keeps the current units.
                    If FormJctObj.SpecificJunctionType.FlowType <> NewGridComboIndex Then
                        'set the new flow type, then get the internal and display units
                        FormJctObj.SpecificJunctionType.FlowType = NewGridComboIndex
                        Dim OrigFlowUnits As String
                        Dim maxrow As String
                        OrigFlowUnits = Junction_Mod.GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, "")
                        maxrow = Junction_Mod.GetConstantGridFlowUnits_CustomDisplay(FormJctObj.SpecificJunctionType.FlowType, OrigFlowUnits)
                        ' The units row must sit directly below its parameter row, because the new
                        ' display units are written to Row + 1.
                        .set_TextMatrix(eventArgs.Row + 1, eventArgs.Col, maxrow)
                        FormJctObj.SpecificJunctionType.FlowUnits = OrigFlowUnits
                    End If

                    'update both
                    'update the curve data now
                    Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 2)
                    Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 3)

                Case GlobalDeclarations.GridDataType.gridDataTypeFlowUnits

                    Dim newunits As String
                    newunits = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType,
                            .Text)
                    FormJctObj.SpecificJunctionType.FlowUnits = newunits

                    'update the curve data now
                    Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 2)

                Case GlobalDeclarations.GridDataType.gridDataTypePressureParameter
                    'if switched back to original then skip
                    If FormJctObj.SpecificJunctionType.PressureType <> NewGridComboIndex Then
                        'for the named build type unit. need to handle when pressure
                        'type is trasition between the standard and compound pressure 
                        'displays. This requires that we build the whole unit string
                        'we get the full pressure types unit. Then, get the right display
                        'value.
                        'build internal, then display value
                        FormJctObj.SpecificJunctionType.PressureType = NewGridComboIndex
                        Dim newpressure As String = Junction_Mod.GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, True, "")
                        Dim newdisplay As String = Junction_Mod.GetConstantGridPressureUnits_CustomDisplay(FormJctObj.SpecificJunctionType.PressureType, True, newpressure)
                        ' The units cell below is rewritten so the grid matches the new internal
                        ' pressure units stored on the next line.
                        .set_TextMatrix(eventArgs.Row + 1, eventArgs.Col, newdisplay)
                        FormJctObj.SpecificJunctionType.PressureUnits = newpressure
                    End If

                    'update the curve data now
                    'update both
                    Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 2)
                    Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 3)

                Case GlobalDeclarations.GridDataType.gridDataTypePressureUnits
                    Dim newunits As String
                    newunits = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, True, .Text)
                    FormJctObj.SpecificJunctionType.PressureUnits = newunits
                    'update the curve data now
                    Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 2)

                Case Is >= GlobalDeclarations.GridDataType.GridDataTypeLossConstants
                    ' A zero or negative MaxGraphX is reset to 50 so the axis box always receives
                    ' a positive value.
                    If FormJctObj.SpecificJunctionType.MaxGraphX <= 0 Then FormJctObj.SpecificJunctionType.MaxGraphX = 50
                    If FormJctObj.SpecificJunctionType.MaxGraphX > 0 Then TXT_MaxAxisValue.Text = CommonStrings.ToSTR(FormJctObj.SpecificJunctionType.MaxGraphX)
                    ' The row data of a constants row minus GridDataTypeLossConstants gives the
                    ' constant index, so a row tagged GridDataTypeLossConstants + 2 writes
                    ' CurveFitConstant(2). Any row tagged at or above that base is treated as a
                    ' loss constant.
                    FormJctObj.SpecificJunctionType.CurveFitConstant(.get_RowData(eventArgs.Row) - GlobalDeclarations.GridDataType.GridDataTypeLossConstants) =
                                                            CommonNumbers.CSingle(GRD_Constants.Text, False, False)
                    Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 2)
            End Select

        End With
    End Sub
    Private Sub GRD_Constants_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit
        ' Column 0 and rows whose row data is zero or negative cannot be edited, and any recorded
        ' edit focus is dropped.
        If eventArgs.Col < 1 Or GRD_Constants.get_RowData(eventArgs.Row) <= 0 Then
            ColOnFocusConst = 0
            RowOnFocusConst = 0
            eventArgs.Cancel = True
            Exit Sub
        End If

        ' The combo list is cleared first so that only the four parameter and unit rows in column
        ' 1 show a drop-down. Every other cell edits as plain text.
        GRD_Constants.ComboList = ""
        If eventArgs.Col = 1 Then
            With GRD_Constants
                Select Case .get_RowData(eventArgs.Row)
                    Case GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
                        .ComboList = GetGridPipeString(.get_RowData(eventArgs.Row), 0, False, False, True)
                    Case GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
                        ' The unit choices depend on the flow type that is currently stored.
                        .ComboList = GetGridPipeString(.get_RowData(eventArgs.Row),
                                FormJctObj.SpecificJunctionType.FlowType, False, False, True)
                    Case GlobalDeclarations.GridDataType.gridDataTypePressureParameter
                        .ComboList = GetGridPipeString(.get_RowData(eventArgs.Row), 0, False, False, True)
                    Case GlobalDeclarations.GridDataType.gridDataTypePressureUnits
                        .ComboList = GetGridPipeString(.get_RowData(eventArgs.Row),
                                    FormJctObj.SpecificJunctionType.PressureType, False, False, True)
                End Select
            End With
        End If

    End Sub
    Private Sub BTN_EditLossGrid_Click(ByVal Sender As Object, ByVal eventArgs As EventArgs) Handles BTN_EditLossGrid.Click
        'button click, popop the menu at the cell location

        mEditGrid.Show(Sender, 0, CType(Sender, Button).Height)

    End Sub
    Private Sub GRD_LossMultiplier_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.AfterEdit
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub
    Private Sub GRD_LossMultiplier_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.BeforeEdit
        'set initiate edit - set focus globals to indicate currently having and edit focus
        If ColOnFocus = 0 And RowOnFocus = 0 Then
            ColOnFocus = eventArgs.Col
            RowOnFocus = eventArgs.Row
            GRD_LossMultiplier.EditCell()
        End If

    End Sub
    Private Sub GRD_LossMultiplier_KeyDownEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_LossMultiplier.KeyDownEdit
        ' Ctrl+V first moves focus off the grid to end the in-cell edit, then pastes the
        ' multipliers into the whole grid.
        If (eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.V) Then
            BTN_EditLossGrid.Focus()

            SpecWindowPasteMultipliers(GRD_LossMultiplier, False)
        End If
    End Sub
    Private Sub GRD_LossMultiplier_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        'new grid function to update the multipliers grid

        Dim myOwner As Object

        Dim BadData As Boolean
        With GRD_LossMultiplier
            Try
                'if entered data is a number, check it.
                'if not a number, than set back to original format
                If String.IsNullOrEmpty(.EditText) = False Then
                    Dim TempValue As Double
                    Dim ErrMessage As String
                    If Double.TryParse(.EditText, TempValue) = False Then
                        ErrMessage = "Only real numbers are allowed. Please enter a new value."
                        myOwner = Me
                        ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, myOwner, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                        eventArgs.Cancel = True
                        Exit Sub
                    Else
                        BadData = False
                        'Enter validation code, use following line only to change text box on form
                        'the text box must be on the form for this to work. Otherwise the form
                        'needs to be redesigned to include a pull down point selector
                        TXT_Check.Text = .EditText

                        Select Case eventArgs.Col
                            Case 1
                                CheckParameterMagnitude(TXT_Check,
                                            "Diameter",
                                            0, 0, 0, 2,
                                            BadData, False, True, "")
                            Case 2
                                CheckParameterMagnitude(TXT_Check,
                                            "Multiplier",
                                            0, 0, 0, 2,
                                            BadData, False, True, "")
                            Case 3
                                ' Column 3 is only range-checked for the Cd, inline Cd and K
                                ' constant loss models. Its header text in row 0 is used as the
                                ' parameter name.
                                If OPT_Loss_Cd.Checked Or OPT_Loss_Cd_Inline.Checked Or OPT_Loss_KConstant.Checked Then
                                    CheckParameterMagnitude(TXT_Check, .get_TextMatrix(0, 3), 0, 0, 0, 2, BadData, False, True, "")
                                End If

                        End Select

                        ' Cancelling keeps the editor open with the rejected text so the user can
                        ' correct it.
                        If BadData = True Then
                            eventArgs.Cancel = True
                            Exit Sub
                        End If
                    End If

                End If

                eventArgs.Cancel = False

            Catch ex As Exception
                myOwner = Me
                ShowMessage(ex, myOwner, "")
                eventArgs.Cancel = True

            End Try

        End With

    End Sub
    Private Sub BTN_GetNominalID_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_GetNominalID.Click
        GetNominalID(Me)

    End Sub
    Private Sub BTN_ScaleMultiplier_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ScaleMultiplier.Click
        SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 2, 3)
    End Sub
    Private Sub GRD_Constants_KeyDownEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Constants.KeyDownEdit

    End Sub

End Class
