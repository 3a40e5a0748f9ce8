' Exposes this spray junction form's designer controls through interface properties, so that
' shared junction, transient and filling/draining code can reach them without knowing the concrete
' form. The failure-transient properties return Nothing. The rest of the file handles closing,
' usage mode, the transient tab image and graphs, the read-only layout and loading from a custom
' case. It also covers the constants grid, where an edit runs in a fixed order: BeforeEdit picks
' the combo list, ComboCloseUp records the chosen index, AfterEdit writes the value into
' FormJctObj.SpecificJunctionType and redraws the curve. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text
Imports DevExpress.XtraEditors
Imports EGIS.ShapeFileLib
Imports System.Windows.Forms
Partial Class Spray_Form
Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform, iFillingDraining
''' <summary>
''' Each accessor in this group returns the control of the matching name, so code typed against
''' iCommonJunctionTransientform can reach the second-event combo boxes on this form.
''' </summary>
Public ReadOnly Property cCMB_EventFirstObject_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstObject_SecondEvent
    Get
        Return CMB_EventFirstObject_SecondEvent
    End Get
End Property
Public ReadOnly Property cCMB_EventFirstLocation_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstLocation_SecondEvent
    Get
        Return CMB_EventFirstLocation_SecondEvent
    End Get
End Property
Public ReadOnly Property cCMB_EventSecondObject_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondObject_SecondEvent
    Get
        Return CMB_EventSecondObject_SecondEvent
    End Get
End Property
Public ReadOnly Property cCMB_EventSecondLocation_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondLocation_SecondEvent
    Get
        Return CMB_EventSecondLocation_SecondEvent
    End Get
End Property
''' <summary>
''' The Absolute and Relative radio buttons are exposed as a pair, and shared code reads whichever
''' is checked to decide how transient times are interpreted.
''' </summary>
Public ReadOnly Property cOPT_AbsoluteTransient_Absolute As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Absolute
    Get
        Return OPT_AbsoluteTransient_Absolute
    End Get
End Property
Public ReadOnly Property cOPT_AbsoluteTransient_Relative As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Relative
    Get
        Return OPT_AbsoluteTransient_Relative
    End Get
End Property
''' <summary>
''' The first and second transient tabs each expose the same set of controls (tab, panel, grid, edit
''' button, graph button, repeat check box), which lets shared code treat both transients through
''' identical members.
''' </summary>
Public ReadOnly Property cTAB_TransientData_FirstTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_FirstTransient
    Get
        Return TAB_TransientData_FirstTransient
    End Get
End Property
Public ReadOnly Property cFRM_TransientTab_FirstTransient As Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_FirstTransient
    Get
        Return FRM_TransientTab_FirstTransient
    End Get
End Property
Public ReadOnly Property cGRD_TransientData_FirstTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
    Get
        Return GRD_TransientData_FirstTransient
    End Get
End Property
Public ReadOnly Property cBTN_EditTransGrid_FirstTransient As Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
    Get
        Return BTN_EditTransGrid_FirstTransient
    End Get
End Property
Public ReadOnly Property cBTN_ShowGraph_FirstTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_FirstTransient
    Get
        Return BTN_ShowGraph_FirstTransient
    End Get
End Property
Public ReadOnly Property cCHK_RepeatTransient_FirstTransient As CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_FirstTransient
    Get
        Return CHK_RepeatTransient_FirstTransient
    End Get
End Property
Public ReadOnly Property cTAB_TransientData_SecondTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_SecondTransient
    Get
        Return TAB_TransientData_SecondTransient
    End Get
End Property
Public ReadOnly Property cFRM_TransientTab_SecondTransient As Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_SecondTransient
    Get
        Return FRM_TransientTab_SecondTransient
    End Get
End Property
Public ReadOnly Property cGRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
    Get
        Return GRD_TransientData_SecondTransient
    End Get
End Property
Public ReadOnly Property cBTN_EditTransGrid_SecondTransient As Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_SecondTransient
    Get
        Return BTN_EditTransGrid_SecondTransient
    End Get
End Property
Public ReadOnly Property cBTN_ShowGraph_SecondTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_SecondTransient
    Get
        Return BTN_ShowGraph_SecondTransient
    End Get
End Property
Public ReadOnly Property cCHK_RepeatTransient_SecondTransient As CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
    Get
        Return CHK_RepeatTransient_SecondTransient
    End Get
End Property
''' <summary>
''' This form has no failure-transient controls, so every failure-transient property below returns
''' Nothing; any caller going through the interface must check for Nothing before using the result.
''' </summary>
Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient As Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient As Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient As Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient As Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
    Get
        Return Nothing
    End Get
End Property
Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
    Get
        Return Nothing
    End Get
End Property
''' <summary>
''' These accessors expose the vent property controls (group box, enable check box, gas CdA and gas
''' temperature with their unit combos) through iFillingDraining.
''' </summary>
Public ReadOnly Property cFRM_FillingDrainingVentProperties As System.Windows.Forms.GroupBox Implements iFillingDraining.cFRM_FillingDrainingVentProperties
    Get
        Return FRM_FillingDrainingVentProperties
    End Get
End Property
Public ReadOnly Property cCHK_FillingDrainingVentProperties As System.Windows.Forms.CheckBox Implements iFillingDraining.cCHK_FillingDrainingVentProperties
    Get
        Return CHK_FillingDrainingVentProperties
    End Get
End Property
Public ReadOnly Property cTXT_FillingDrainingGasCdA As System.Windows.Forms.TextBox Implements iFillingDraining.cTXT_FillingDrainingGasCdA
    Get
        Return TXT_FillingDrainingGasCdA
    End Get
End Property
Public ReadOnly Property cCMB_FillingDrainingGasCdAUnits As UnitComboBox Implements iFillingDraining.cCMB_FillingDrainingGasCdAUnits
    Get
        Return CMB_FillingDrainingGasCdAUnits
    End Get
End Property
Public ReadOnly Property cTXT_FillingDrainingGasTemperature As System.Windows.Forms.TextBox Implements iFillingDraining.cTXT_FillingDrainingGasTemperature
    Get
        Return TXT_FillingDrainingGasTemperature
    End Get
End Property
Public ReadOnly Property cCMB_FillingDrainingGasTemperatureUnits As UnitComboBox Implements iFillingDraining.cCMB_FillingDrainingGasTemperatureUnits
    Get
        Return CMB_FillingDrainingGasTemperatureUnits
    End Get
End Property
Private Property IsLoadingUnits As Boolean
#Region "Initialization Routines"
'============================================================
'Name: FrmClosing
'
'Inputs: None
'
'Outputs: None
'
'This routine is called when the form is unloaded.
'============================================================
Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Any exception raised while disposing the controls is swallowed, so a disposal failure never
    ' stops the form from closing.
    Try
        CommonControls.DisposeControls(Me)
    Catch ex As Exception

    End Try
End Sub
'============================================================
'Name: FormUsage
'
'Inputs: None
'
'Outputs: None
'
'Based on FORM USAGE, hides the status tab when the form
'is used for global editing
'============================================================
Public Property FormUsage() As GlobalDeclarations.specwinUsageEnum
    Get
        Return mvarFormUsage
    End Get
    Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
        mvarFormUsage = Value
        ' Only the global-edit usage hides the status tab; setting any other usage afterwards does
        ' not make it visible again.
        If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then
            TAB_Status.TabVisible = False
        End If
    End Set
End Property

#End Region
'============================================================
'Name: CheckTransientOnTab
'
'Inputs: None
'
'Outputs: TRANSIENT TAB Image
'
'Changes the tab's image based on the transient data
'============================================================
Private Sub CheckTransientOnTab()
    Dim ThisTab As RENVEVIATabPage
    Dim ContainsData As Boolean
    Dim TempRawDataObjTrans As RawDataSet

    'Jct Transient
    ThisTab = TAB_Transient
    ' The grid is examined only while the None option is checked; for every other option
    ' ContainsData stays False and the tab image is cleared.
    If OPT_ApplyTransient_None.Checked Then       '  None
        '
        'Create temp rawdata to transfer grid to handle multiple transient grid tabes
        TempRawDataObjTrans = New RawDataSet
        ' A temporary RawDataSet receives the grid contents, so checking for data leaves the
        ' junction's own raw data untouched.
        With TempRawDataObjTrans
            ' One Y group is enough here, because only the first Y column is tested by
            ' YDataVaries(1).
            .ResetNumYGroups(1)
            .XUnits = ParameterData.PreferredUnits(GlobalDeclarations.ParamType.ParamTypeTime)
            .YUnits(1) = "None"

            .TransferDataFromGrid(GRD_TransientData_FirstTransient)
            ContainsData = .YDataVaries(1)
        End With
    Else
        ContainsData = False
    End If
    ' The trimmed caption is written back to the tab each time this runs.
    ThisTab.Text = TAB_Transient.Text.Trim
    If ContainsData Then
        ' Image index 1 flags the tab as holding transient data, and -1 removes the image.
        ThisTab.ImageIndex = 1
    Else
        ThisTab.ImageIndex = -1
    End If
End Sub
'============================================================
'Name: UpdateTransGraph
'
'Inputs: Index - Transient Property Index
'
'Outputs: Transient raw data of the junction
'
'Transfers the grid data to the junction's raw data objects
'and displays the data in a graph
'============================================================
Private Sub UpdateTransGraph(ByRef Index As Integer)
    'This routine shows the graph for the specified transient variable.
    Select Case Index
        ' Index picks both the source grid and the JSpray element, so 0 pairs the first transient
        ' grid with JSpray(0) and 1 pairs the second grid with JSpray(1); any other Index does
        ' nothing.
        Case 0
            'NON-II spray First Transient (PressureProfile)
            With FormJctObj.JSpray(Index)
                ' The Y groups are reset to two before the transfer, so that grid columns 1 and 2
                ' fill two fresh Y series instead of adding to old ones.
                .ResetNumYGroups(2)
                .TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2)
                If .NumDataPoints > 0 Then
                    ' Units come from header row 0: column 1 gives the X units and columns 2 and 3
                    ' give the two Y units.
                    .XUnits = GRD_TransientData_FirstTransient.get_TextMatrix(0, 1)
                    .YUnits(1) = GRD_TransientData_FirstTransient.get_TextMatrix(0, 2)
                    .YUnits(2) = GRD_TransientData_FirstTransient.get_TextMatrix(0, 3)
                    ' The graph is shown only when at least one data point was transferred. Line
                    ' breaks in the unit headers are replaced by spaces so the axis labels stay on
                    ' one line, and the title reads "Junction J" followed by the junction number.
                    CommonControls.DisplayQuickGraphData(Me, FormJctObj.JSpray(Index), "", "", "Junction J" & FormJctObj.Number.ToString & " Transient Data", 2, FormJctObj.JSpray(Index).YUnits(2), .YUnits(1).Replace(Environment.NewLine, " "), .YUnits(2).Replace(Environment.NewLine, " "), 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                End If
            End With
        Case 1
            'PERMITTH Spray Second Transient (FlowProfile)
            With FormJctObj.JSpray(Index)
                ' Same steps as the first transient, but the data comes from the second transient
                ' grid and goes into JSpray(1).
                .ResetNumYGroups(2)
                .TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2)
                If .NumDataPoints > 0 Then
                    .XUnits = GRD_TransientData_SecondTransient.get_TextMatrix(0, 1)
                    .YUnits(1) = GRD_TransientData_SecondTransient.get_TextMatrix(0, 2)
                    .YUnits(2) = GRD_TransientData_SecondTransient.get_TextMatrix(0, 3)
                    CommonControls.DisplayQuickGraphData(Me, FormJctObj.JSpray(Index), "", "", "Junction J" & FormJctObj.Number.ToString & " Transient Data", 2, FormJctObj.JSpray(Index).YUnits(2), .YUnits(1).Replace(Environment.NewLine, " "), .YUnits(2).Replace(Environment.NewLine, " "), 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                End If
            End With
    End Select
End Sub
'============================================================
'Name: SetFormObj
'
'Inputs: None
'
'Outputs: FormJctObj
'
'Re-instantiates form object and sets specific junction class
'============================================================
Private Sub SetFormObj()
    'Reinstantiate form objects
    FormJctObj = Nothing
    ' A new JunctionCommon replaces any earlier one, so edits held in the previous form object are
    ' discarded.
    FormJctObj = New JunctionCommon
    FormJctObj.InitializeJctType(16)
    ' Marks the new object as temporary, so it is kept apart from the model's real junctions.
    FormJctObj.ThisIsATempObj = True
End Sub
'============================================================
'Name: SetupReadOnly
'
'Inputs: None
'
'Outputs:
'
'Used to set up certain controls to readonly
'============================================================
Private Sub SetupReadOnly()
    Dim ThisLabel As System.Windows.Forms.Label
    ' In read-only mode the OK button is hidden and Cancel becomes Close, so the dialog cannot
    ' commit changes.
    BTN_OK.Visible = False
    BTN_Cancel.Text = "Close"
    BTN_Jump.Enabled = False
    CMB_SameAs.Enabled = False
    LBL_SameAs.Enabled = False
    CMB_CustomList.Enabled = False
    LBL_CustomList.Enabled = False
    ' The read-only label is moved to the OK button's position, so it takes the place of the
    ' hidden button.
    ThisLabel = LBL_ReadOnly
    ThisLabel.Left = BTN_OK.Left
    ThisLabel.Top = BTN_OK.Top
    ThisLabel.Visible = True
End Sub
'============================================================
'Name: LoadDataFromCustomObj
'
'Inputs: CustomIndex - Index the custom data
'
'Outputs: ComponentData.CustomJctObj
'         ParameterData.CustomJctObj
'
'This routine loads the data from a custom case object into
'the current form
'============================================================
Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
    ' Run-time errors are skipped only in EXE mode; otherwise an error stops the load.
    If EXE_Mode Then
        On Error Resume Next
    End If
    ' LoadFlag stays True for the whole load and is cleared only after Load_SprayData has filled
    ' the controls.
    LoadFlag = True
    With ComponentData.CustomJctObj(CustomIndex)
        ' The custom object's data is set up before anything is copied from it, and it is unloaded
        ' again once the copying is done.
        .SetUpCustomData(0)
        FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))
        FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName
        TransferOptimizationData()
        TransferTransientData()
        ' Raw data is copied only when the custom case has a first raw data set; otherwise
        ' TempRawDataObj keeps whatever it held before.
        If .IsThereRawData(1) Then
            TempRawDataObj = Nothing
            TempRawDataObj = New RawDataSet
            FormJctObj.RawDataFileName = "None"
            Dim IncludeJctCurveDesc As Boolean = True
            'Set the values from the custom jct to the form.
            Dim OutputString As String = ComponentData.CustomJctObj(CustomIndex).RawDataSet(1).BuildDataSetData(IncludeJctCurveDesc)
            Dim IndexInOut As Integer = 1
            TempRawDataObj.ParseDataSetData(OutputString, IndexInOut, IncludeJctCurveDesc)
            ' The file name and the reference key are both set to "None", so the copied curve is
            ' not tied to a file or a stored reference.
            TempRawDataObj.RefKey = "None"
        End If
        ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()
    End With
    Load_SprayData()
    LoadFlag = False
    ' The highlight is toggled twice only when highlighting is on, so the newly loaded values go
    ' through the highlight routine.
    If HighlightOn <> 0 Then
        ToggleHighlightTwice()
    End If
End Sub

Private Sub CMB_FlowAreaUnits_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles CMB_FlowAreaUnits.Leave
    ' The transient grid headers are rebuilt when the focus leaves a units combo, because
    ' UpdateTransGraph reads its X and Y units from header row 0 of those grids.
    LoadTransientGridHeaders()
End Sub

Private Sub CMB_SprinklerFlowUnits_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles CMB_SprinklerFlowUnits.Leave
    LoadTransientGridHeaders()
End Sub

Private Sub CMB_SprinklerPressureUnits_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles CMB_SprinklerPressureUnits.Leave
    LoadTransientGridHeaders()
End Sub

Private Sub GRD_Constants_AfterEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit
    ' Clears the remembered focus cell for the constants grid once an edit has finished.
    RowOnFocusConst = 0
    ColOnFocusConst = 0
    With GRD_Constants
        Select Case .get_RowData(eventArgs.Row)
            Case Is = GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
                ' NewGridComboIndex was set by ComboCloseUp. Only a change of flow type resets the
                ' units, because the internal unit string is recomputed from an empty starting
                ' value.
                If FormJctObj.SpecificJunctionType.FlowType <> NewGridComboIndex Then
                    FormJctObj.SpecificJunctionType.FlowType = NewGridComboIndex
                    Dim FlowUnits As String = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, "")
                    Dim FlowUnitsCustomDisplay As String = GetConstantGridFlowUnits_CustomDisplay(FormJctObj.SpecificJunctionType.FlowType, FlowUnits)
                    ' The converted unit text is written to the row below, so the flow units row
                    ' must come directly after the flow parameter row.
                    .set_TextMatrix(eventArgs.Row + 1, eventArgs.Col, FlowUnitsCustomDisplay)
                    FormJctObj.SpecificJunctionType.FlowUnits = FlowUnits
                End If
                ' Changing the flow parameter redraws curves 2 and 3, while a change to flow
                ' units, pressure units or a loss constant redraws only curve 2.
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
                DisplaySpecWinCurveData(Me, FormJctObj, 3)
            Case Is = GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
                Dim FlowUnits As String = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, .Text)
                FormJctObj.SpecificJunctionType.FlowUnits = FlowUnits
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
            ' Choosing the pressure parameter does not change the junction object.
            Case Is = GlobalDeclarations.GridDataType.gridDataTypePressureParameter
            Case Is = GlobalDeclarations.GridDataType.gridDataTypePressureUnits
                ' The displayed unit text is converted to the internal unit string before it is
                ' stored on the junction.
                Dim PressureUnits As String = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, True, .Text)
                FormJctObj.SpecificJunctionType.PressureUnits = PressureUnits
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
            ' Every row type at or above GridDataTypeLossConstants is a curve-fit constant. Its
            ' index is the offset from that base, so a RowData of base+2 writes
            ' CurveFitConstant(2).
            Case Is >= GlobalDeclarations.GridDataType.GridDataTypeLossConstants
                With FormJctObj.SpecificJunctionType
                    ' A maximum X that is zero or negative is replaced by 50 before it is shown in
                    ' the axis text box, so the graph always gets a positive range.
                    If .MaxGraphX <= 0 Then
                        .MaxGraphX = 50
                    End If
                    If .MaxGraphX > 0 Then
                        TXT_MaxAxisValue.Text = CommonStrings.ToSTR(.MaxGraphX)
                    End If
                End With
                FormJctObj.SpecificJunctionType.CurveFitConstant(.get_RowData(eventArgs.Row) - GlobalDeclarations.GridDataType.GridDataTypeLossConstants) = CommonNumbers.CSingle(.Text)
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
        End Select
    End With
End Sub

Private Sub GRD_Constants_BeforeEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit
    ' An edit is cancelled in column 0 and in any row whose RowData is zero or less, and the
    ' remembered focus cell is cleared.
    If eventArgs.Col < 1 Or
        GRD_Constants.get_RowData(eventArgs.Row) <= 0 Then
        ColOnFocusConst = 0
        RowOnFocusConst = 0
        eventArgs.Cancel = True
        Exit Sub
    End If
    ' The combo list is cleared first, so a cell gets a drop-down only when its row is one of the
    ' four parameter or unit types in column 1; every other editable cell gets plain text entry.
    GRD_Constants.ComboList = ""
    'Use combos for the flow type, pressure type, and units for these parameters
    If eventArgs.Col = 1 Then
        With GRD_Constants
            Select Case .get_RowData(eventArgs.Row)
                Case Is = GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
                    .ComboList = GetGridPipeString(.get_RowData(eventArgs.Row), 0, False, False, True)
                Case Is = GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
                    ' The unit choices depend on the junction's current flow type, and pressure
                    ' unit choices likewise depend on its pressure type.
                    .ComboList = GetGridPipeString(.get_RowData(eventArgs.Row), FormJctObj.SpecificJunctionType.FlowType, False, False, True)
                Case Is = GlobalDeclarations.GridDataType.gridDataTypePressureParameter
                    .ComboList = GetGridPipeString(.get_RowData(eventArgs.Row), 0, False, False, True)
                Case Is = GlobalDeclarations.GridDataType.gridDataTypePressureUnits
                    .ComboList = GetGridPipeString(.get_RowData(eventArgs.Row), FormJctObj.SpecificJunctionType.PressureType, False, False, True)
            End Select
        End With
    End If
End Sub
Private Sub GRD_Constants_ComboCloseUp(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.ComboCloseUp
    ' Stores the picked combo position, which AfterEdit compares with the current flow type.
    NewGridComboIndex = GRD_Constants.ComboIndex
End Sub

Private Sub GRD_Constants_KeyDownEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Constants.KeyDownEdit

End Sub

Private Sub GRD_Constants_ValidateEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
    ' Rows 0 to 3 skip this validation.
    If eventArgs.Row < 4 Then
        Exit Sub
    End If
    Dim NewRowType As Integer
    Dim TempDbl As Double
    With GRD_Constants
        ' An empty entry is replaced with "0" rather than rejected.
        If String.IsNullOrEmpty(.EditText) Then
            .EditText = "0"
        Else
            ' Text that Double.TryParse cannot read, such as "abc", brings up a warning, and
            ' Cancel keeps the editor open so a new value can be typed.
            If Not Double.TryParse(.EditText, TempDbl) Then
                Dim Message As String = "Only real numbers are allowed for constants. Please enter a new constant."
                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
        NewRowType = CInt(.get_RowData(eventArgs.Row))
        NewRowType = Int(NewRowType / 100)
        eventArgs.Cancel = False
    End With
End Sub
Private Sub BTN_UpdateGraph_Click(eventSender As Object, eventArgs As System.EventArgs) Handles BTN_UpdateGraph.Click
    ' The maximum X axis value is taken from the text box before curve 0 is redrawn.
    FormJctObj.SpecificJunctionType.MaxGraphX = CommonNumbers.CSingle(TXT_MaxAxisValue.Text)
    DisplaySpecWinCurveData(Me, FormJctObj, 0)
End Sub

Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As System.EventArgs) Handles BTN_Cancel.Click
    ' Cancelled and DialogResult both report the cancel to the caller, and SuppressClearOutput is
    ' reset to False before the form closes.
    Cancelled = True
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    GlobalDeclarations.SuppressClearOutput = False
    Me.Close()
End Sub

Private Sub BTN_ClearText_Click(eventSender As Object, eventArgs As System.EventArgs) Handles BTN_ClearText.Click
    ' After the notes are cleared, CheckNotesOnTab updates the Notes tab to match the now empty
    ' text.
    TXT_Notes.Text = ""
    CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
End Sub


End Class
