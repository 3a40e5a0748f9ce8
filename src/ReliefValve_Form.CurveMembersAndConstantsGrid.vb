' Exposes the relief valve form's controls to shared spec-window routines through four interfaces
' (common junction, curve data, optimization, filling/draining), so those routines can read and
' change this form through a common contract. It also runs the loss-constants grid, where editing
' goes in three steps: BeforeEdit builds the dropdown list, ComboCloseUp stores the picked index
' in NewGridComboIndex, and AfterEdit writes the change into FormJctObj.SpecificJunctionType
' before calling DisplaySpecWinCurveData to recalculate and redraw. FormJctObj is a temporary
' junction object that the grid, the graph button, the axis text box and the custom-component
' loader all read and write. Custom components are copied into FormJctObj and TempRawDataObj while
' LoadFlag is held True, and then the controls are filled from that data.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.Utils
Imports DevExpress.XtraEditors.ViewInfo


Partial Friend Class ReliefValve_Form
	Inherits System.Windows.Forms.Form

    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization
    Implements iFillingDraining

    ''' <summary>
    ''' Each getter in this group returns the form's own control by assigning it to the property
    ''' name, so callers get the live control rather than a copy of its state.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientNone As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            cOPT_ApplyTransientNone = OPT_ApplyTransient_None
        End Get
    End Property

    ''' <summary>
    ''' Every read returns a fresh RadioButton that is not placed on this form, so anything a caller
    ''' sets on it changes no control here.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton
        End Get
    End Property


    Public ReadOnly Property cOPT_SpecialCondition_None As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            cOPT_SpecialCondition_None = OPT_SpecialCondition_None
        End Get
    End Property

    ''' <summary>
    ''' The generic Alt slots map to this form's own options: Alt1 is the failed-open option and
    ''' Alt2 the ignore option.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt1 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            cOPT_SpecialCondition_Alt1 = OPT_SpecialCondition_FailedOpen
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_Alt2 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            cOPT_SpecialCondition_Alt2 = OPT_SpecialCondition_Ignore
        End Get
    End Property
    ''' <summary>
    ''' Alt3 returns Nothing, so shared code must handle a null control for this slot.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The base-area combo, user base-area text and units, and the computed base-area text box are
    ''' handed out directly so common junction code can fill and read them.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return CMB_BaseAreaType
        End Get
    End Property

    Public ReadOnly Property cTXT_UserBaseArea As TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return TXT_UserBaseArea
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return CMB_UserBaseAreaUnits
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return TXT_BaseArea
        End Get
    End Property
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            cLBL_ConnectedPipe_Upstream = LBL_ConnectedPipe_Upstream
        End Get
    End Property
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            cLBL_ConnectedPipe_Downstream = LBL_ConnectedPipe_Downstream
        End Get
    End Property

    Public ReadOnly Property cBTN_Constants As Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            cBTN_Constants = BTN_Constants
        End Get
    End Property

    Public ReadOnly Property cTXT_Loss As TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            cTXT_Loss = TXT_Loss
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss As Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            cLBL_Loss = LBL_Loss
        End Get
    End Property

    ''' <summary>
    ''' The members from here on back the curve-data interface: the graph, the loss-model frame, the
    ''' equation picture and the axis controls that DisplaySpecWinCurveData works on.
    ''' </summary>
    Public ReadOnly Property cGRA_Curve As RENVEVIAGraph Implements iSpecWinCurveData.cGRA_Curve
        Get
            cGRA_Curve = GRA_Curve
        End Get
    End Property

    ''' <summary>
    ''' This is read-write so shared curve routines can swap in a new RawDataSet, which replaces the
    ''' form's TempRawDataObj for every later reader.
    ''' </summary>
    Public Property cTempRawDataObj As RawDataSet Implements iSpecWinCurveData.cTempRawDataObj
        Get
            cTempRawDataObj = TempRawDataObj
        End Get
        Set(Value As RawDataSet)
            TempRawDataObj = Value
        End Set
    End Property

    Public ReadOnly Property cFRM_LossModel As GroupBox Implements iSpecWinCurveData.cFRM_LossModel
        Get
            cFRM_LossModel = FRM_LossModel
        End Get
    End Property

    Public ReadOnly Property cIMG_Equation As PictureBox Implements iSpecWinCurveData.cIMG_Equation
        Get
            cIMG_Equation = IMG_Equation
        End Get
    End Property

    Public ReadOnly Property cTXT_MaxAxisValue As TextBox Implements iSpecWinCurveData.cTXT_MaxAxisValue
        Get
            cTXT_MaxAxisValue = TXT_MaxAxisValue
        End Get
    End Property
    Public ReadOnly Property cBTN_UpdateGraph As Button Implements iSpecWinCurveData.cBTN_UpdateGraph
        Get
            cBTN_UpdateGraph = BTN_UpdateGraph
        End Get
    End Property

    ''' <summary>
    ''' One property implements both interface members, so curve code and common junction code
    ''' always work on the same FormJctObj.
    ''' </summary>
    Public ReadOnly Property cFormJctObj As JunctionCommon Implements iSpecWinCurveData.cFormJctObj, iCommonJunctionForm.cFormJCTObj
        Get
            cFormJctObj = FormJctObj
        End Get
    End Property

    Public ReadOnly Property cGRD_Constants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinCurveData.cGRD_Constants
        Get
            cGRD_Constants = GRD_Constants
        End Get
    End Property

    ''' <summary>
    ''' The loss-multiplier grid is exposed for optimization data.
    ''' </summary>
    Public ReadOnly Property cGRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinOptimization.cGRD_LossMultiplier
        Get
            cGRD_LossMultiplier = GRD_LossMultiplier
        End Get
    End Property

    ''' <summary>
    ''' The setter replaces the form's field, so later reads through either the field or this
    ''' property return the new combo rather than the designer-placed one.
    ''' </summary>
    Public Property cCMB_MultiplierDiameterUnits As UnitComboBox Implements iSpecWinOptimization.cCMB_MultiplierDiameterUnits
        Get
            cCMB_MultiplierDiameterUnits = CMB_MultiplierDiameterUnits
        End Get
        Set(Value As UnitComboBox)
            CMB_MultiplierDiameterUnits = Value
        End Set
    End Property

    Public Property cLBL_OptionalColor As Label Implements iSpecWinOptimization.cLBL_OptionalColor
        Get
            Return LBL_OptionalColor
        End Get
        Set(value As Label)
            LBL_OptionalColor = value
        End Set
    End Property


    ''' <summary>
    ''' This member is private and reachable only through the optimization interface. Its setter
    ''' replaces the same field that the public upstream-pipe property returns.
    ''' </summary>
    Private Property iSpecWinOptimization_cLBL_ConnectedPipe_Upstream As Label Implements iSpecWinOptimization.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
        Set(Value As Label)
            LBL_ConnectedPipe_Upstream = Value
        End Set
    End Property

    ''' <summary>
    ''' These members expose the filling/draining vent controls (enable check box, gas CdA and
    ''' temperature with their units) to shared filling/draining code.
    ''' </summary>
    Public ReadOnly Property cFRM_FillingDrainingVentProperties As GroupBox Implements iFillingDraining.cFRM_FillingDrainingVentProperties
        Get
            cFRM_FillingDrainingVentProperties = FRM_FillingDrainingVentProperties
        End Get
    End Property

    Public ReadOnly Property cCHK_FillingDrainingVentProperties As CheckBox Implements iFillingDraining.cCHK_FillingDrainingVentProperties
        Get
            cCHK_FillingDrainingVentProperties = CHK_FillingDrainingVentProperties
        End Get
    End Property

    Public ReadOnly Property cTXT_FillingDrainingGasCdA As TextBox Implements iFillingDraining.cTXT_FillingDrainingGasCdA
        Get
            cTXT_FillingDrainingGasCdA = TXT_FillingDrainingGasCdA
        End Get
    End Property

    Public ReadOnly Property cCMB_FillingDrainingGasCdAUnits As UnitComboBox Implements iFillingDraining.cCMB_FillingDrainingGasCdAUnits
        Get
            cCMB_FillingDrainingGasCdAUnits = CMB_FillingDrainingGasCdAUnits
        End Get
    End Property

    Public ReadOnly Property cTXT_FillingDrainingGasTemperature As TextBox Implements iFillingDraining.cTXT_FillingDrainingGasTemperature
        Get
            cTXT_FillingDrainingGasTemperature = TXT_FillingDrainingGasTemperature
        End Get
    End Property

    Public ReadOnly Property cCMB_FillingDrainingGasTemperatureUnits As UnitComboBox Implements iFillingDraining.cCMB_FillingDrainingGasTemperatureUnits
        Get
            cCMB_FillingDrainingGasTemperatureUnits = CMB_FillingDrainingGasTemperatureUnits
        End Get
    End Property

    ''' <summary>
    ''' The setter hides the Status tab only for global edit usage. Setting any other value
    ''' afterwards does not make the tab visible again.
    ''' </summary>
    Public Property FormUsage As GlobalDeclarations.specwinUsageEnum

#Region "Property"
        Get
            FormUsage = mvarFormUsage
        End Get
        Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
            mvarFormUsage = Value
            If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then
                TAB_Status.TabVisible = False
            End If
        End Set
#End Region
    End Property

    ''' <summary>
    ''' Flashing is skipped entirely when the user preference sets the flash count to zero. The
    ''' timer starts at 250 ms only if it is asked to turn on and is not already running; any other
    ''' call, including a True call while the timer is already on, stops it and restores the arrow
    ''' button's normal colour. The flash counter is reset to 0 in every case.
    ''' </summary>
    Private Sub ButtonFlash(ByRef State As Boolean)
        If ComponentData.GeneralPref.NumFlashes = 0 Then Exit Sub

        ButtonFlashCount = 0
        With TIM_ButtonFlash
            If State = True And .Enabled = False Then
                .Interval = 250
                .Enabled = True
            Else
                .Enabled = False
                Dim JustTurnedOn As Boolean = False
                BTN_ConstantsArrow.BackColor = SystemColors.Control

            End If
        End With
    End Sub

    ''' <summary>
    ''' Leaving the constants button stops any flashing in progress.
    ''' </summary>
    Private Sub BTN_Constants_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call ButtonFlash(False)
    End Sub

    Private Sub BTN_ConstantsArrow_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ConstantsArrow.Leave
        Call ButtonFlash(False)
    End Sub

    ''' <summary>
    ''' Any previous junction object is dropped and replaced by a new one initialised as type 21.
    ''' </summary>
    Private Sub SetFormObj()
        FormJctObj = Nothing

        FormJctObj = New JunctionCommon
        FormJctObj.InitializeJctType(21)

        ' The temporary flag marks this object as form-only, so it must stay set or edits made in
        ' the form could reach the drawing.
        FormJctObj.ThisIsATempObj = True 'DO NOT SEND THIS TO THE CAD DRAWING

    End Sub

    ''' <summary>
    ''' This mode is used when the form shows data from the user's file without allowing edits.
    ''' </summary>
    Private Sub SetupReadOnly()
        ' this subroutine used with the spec window when form is called FROM the user's file

        BTN_OK.Visible = False
        BTN_Cancel.Text = "Close"

        BTN_Jump.Enabled = False 'since there is no table menu, remove jump button

        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False

        ' The read-only label takes the hidden OK button's position, so the user sees it where
        ' they would have confirmed changes.
        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' Load order matters here: the custom component's data is brought into memory, copied into
    ''' FormJctObj, its optimization data is transferred, and its first raw data set is rebuilt as
    ''' text and parsed into a new TempRawDataObj. The custom data is then unloaded, and only after
    ''' that are the controls filled from FormJctObj, with LoadFlag held True for the whole time.
    ''' </summary>
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
        ' The error handler is armed only in EXE mode; otherwise errors go straight to the caller.
        If EXE_Mode Then On Error GoTo ErrHandler

        Dim RawData As String
        Dim ResetCnt As Integer

        LoadFlag = True

        With ComponentData.CustomJctObj(CustomIndex)

            'Set up the custom comp - first make sure all the variables required are
            'loaded into memory

            Dim RecordCount As String = ""
            ' RecordCount is passed in empty and may be filled by the setup call; it is not read
            ' afterwards.
            Call .SetUpCustomData(CShort(0), RecordCount)

            'the data is valid so put the data from the custom comp into this form's komp obj
            Call FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))
            FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName

            Call TransferOptimizationData()

            ' Raw data set 1 is checked; if it is absent, TempRawDataObj keeps whatever it held
            ' before.
            If .IsThereRawData(CShort(1)) Then
                'need to load the raw data obj
                TempRawDataObj = Nothing
                TempRawDataObj = New RawDataSet

                'don't use customjct method for rawdata - load it directly
                FormJctObj.RawDataFileName = "None"
                RawData = ComponentData.CustomJctObj(CustomIndex).RawDataSet(1).BuildDataSetData(True)
                ResetCnt = 1
                Call TempRawDataObj.ParseDataSetData(RawData, ResetCnt, True)

                TempRawDataObj.RefKey = "None"
            End If

            ' The unload must come after every read from the custom component above, since its
            ' data is no longer needed in memory once copied into FormJctObj.
            ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()

            Call Load_ReliefValveData()

            LoadFlag = False

            ' Turning highlighting off and on again makes the colours reflect the newly loaded
            ' custom component.
            If HighlightOn Then 'issue 377 - needs to refresh the colors from the custom comp
                Call ToggleHighlightTwice()
            End If

        End With

        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' When checked, the outlet elevation is cleared and disabled so it follows the inlet value.
    ''' When unchecked, it is enabled and seeded with the current inlet elevation text, and it takes
    ''' focus if shown. Inputs are revalidated either way.
    ''' </summary>
    Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged
        Select Case CHK_ElevationSame.CheckState
            Case CheckState.Checked
                With TXT_ElevationOut
                    .Enabled = False
                    .Cursor = Me.Cursor
                    .BackColor = Me.BackColor
                    .Text = ""
                End With
            Case CheckState.Unchecked
                With TXT_ElevationOut
                    .Enabled = True
                    .Cursor = System.Windows.Forms.Cursors.IBeam
                    .BackColor = TXT_Elevation.BackColor
                    .Text = TXT_Elevation.Text
                    If .Enabled = True And .Visible = True Then .Focus()
                End With
        End Select

        Call ValidateControlInputs()
    End Sub

    ''' <summary>
    ''' The focus trackers are cleared first. The row's RowData code then picks the branch: a
    ''' parameter-type change also resets that row's units, a units change only stores units, and
    ''' any code at or above the loss-constants base writes one curve constant. Every branch ends by
    ''' refreshing through DisplaySpecWinCurveData, and parameter rows are refreshed twice with
    ''' different modes.
    ''' </summary>
    Private Sub GRD_Constants_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit
        Dim RowDesc As Object
        Dim textstring As String
        Dim GridPressureUnits As String
        Dim GridFlowUnits As String


        RowOnFocusConst = 0
        ColOnFocusConst = 0

        With GRD_Constants
            'Here, you can use the GRID ROW VARIABLE TO TEST WHICH ROW was being edited
            RowDesc = .RowData(eventArgs.Row)
            ' RowDesc is an Object, so these comparisons with enum values are late-bound under
            ' Option Strict Off.
            If RowDesc = GridDataType.gridDataTypeFlowParameter Then
                'the form variables do not get updated until the combo is closed

                'the flow rate combo has been changed
                If FormJctObj.SpecificJunctionType.FlowType <> NewGridComboIndex Then
                    FormJctObj.SpecificJunctionType.FlowType = NewGridComboIndex

                    ' update the unit type to reflect the change
                    GridFlowUnits = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, "")
                    textstring = GetConstantGridFlowUnits_CustomDisplay(FormJctObj.SpecificJunctionType.FlowType, GridFlowUnits) 'QUERY THE USER'S PREFERENCE FOR TEXT
                    ' Row + 1 is taken as the units row, which assumes the units row sits directly
                    ' below its parameter row in the grid.
                    .TextMatrix(eventArgs.Row + 1, eventArgs.Col) = textstring
                    FormJctObj.SpecificJunctionType.FlowUnits = GridFlowUnits

                End If

                DisplaySpecWinCurveData(Me, FormJctObj, 2)

                'recalc the loss and redraw the graph
                DisplaySpecWinCurveData(Me, FormJctObj, 3)

            ElseIf RowDesc = GridDataType.gridDataTypeFlowUnits Then

                ' The selected display text in the cell is turned back into internal units for the
                ' current flow type.
                GridFlowUnits = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, .Text)
                FormJctObj.SpecificJunctionType.FlowUnits = GridFlowUnits

                'recalc the loss and redraw the graph
                DisplaySpecWinCurveData(Me, FormJctObj, 2)

            ElseIf RowDesc = GridDataType.gridDataTypePressureParameter Then

                'the pressure combo has changed
                If FormJctObj.SpecificJunctionType.PressureType <> NewGridComboIndex Then
                    FormJctObj.SpecificJunctionType.PressureType = NewGridComboIndex

                    ' update the unit type to reflect the change
                    GridPressureUnits = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, Not CHK_ConstantBackpressure.Checked, "")
                    textstring = GetConstantGridPressureUnits_CustomDisplay(FormJctObj.SpecificJunctionType.PressureType, Not CHK_ConstantBackpressure.Checked, GridPressureUnits) 'QUERY THE USER'S PREFERENCE FOR TEXT
                    .TextMatrix(eventArgs.Row + 1, eventArgs.Col) = textstring
                    FormJctObj.SpecificJunctionType.PressureUnits = GridPressureUnits

                End If

                DisplaySpecWinCurveData(Me, FormJctObj, 2)

                'recalc the loss and redraw the graph
                DisplaySpecWinCurveData(Me, FormJctObj, 3)

            ElseIf RowDesc = GridDataType.gridDataTypePressureUnits Then

                GridPressureUnits = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, Not CHK_ConstantBackpressure.Checked, .Text)

                FormJctObj.SpecificJunctionType.PressureUnits = GridPressureUnits

                'recalc the loss and redraw the graph
                DisplaySpecWinCurveData(Me, FormJctObj, 2)

            ElseIf RowDesc >= GridDataType.GridDataTypeLossConstants Then

                With FormJctObj.SpecificJunctionType
                    ' An unset or negative axis maximum defaults to 50 before a constant is
                    ' changed, and the text box is updated to match.
                    If .MaxGraphX <= 0 Then .MaxGraphX = 50

                    If .MaxGraphX > 0 Then TXT_MaxAxisValue.Text = ToSTR(.MaxGraphX)
                End With

                ' The constant index is the row's code minus the loss-constants base; for example,
                ' a row coded base + 2 writes CurveFitConstant(2).
                FormJctObj.SpecificJunctionType.CurveFitConstant(.RowData(eventArgs.Row) - GridDataType.GridDataTypeLossConstants) = CSingle(.Text, False, False)

                'recalc the loss and redraw the graph
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Edits are cancelled in column 0 and on rows whose RowData is zero or less. Only column 1
    ''' gets a dropdown list; every other editable cell gets a plain text editor because ComboList
    ''' is cleared first.
    ''' </summary>
    Private Sub GRD_Constants_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit
        Dim RowDesc As Object

        If eventArgs.Col < 1 Or GRD_Constants.RowData(eventArgs.Row) <= 0 Then
            ColOnFocusConst = 0
            RowOnFocusConst = 0
            eventArgs.Cancel = True
            Exit Sub
        End If

        GRD_Constants.ComboList = ""

        ' determine which column is being edited for this row
        If eventArgs.Col = 1 Then
            'Here, you can use the GRID ROW VARIABLE TO TEST WHICH ROW is being edited
            With GRD_Constants
                RowDesc = .RowData(eventArgs.Row) 'THIS GRID ROW HAS BEEN HIDDEN - IT IS ACTUALLY WHERE UNITS ARE HELD - THIS IS A TKT 180 FIX
                If RowDesc = GridDataType.gridDataTypeFlowParameter Then
                    'Here, you use the GRID ROW VARIABLE TO TEST WHICH ROW is being editted

                    'insert flow type list

                    .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), 0, False, False, True)

                ElseIf RowDesc = GridDataType.gridDataTypeFlowUnits Then

                    ' The units list is built from the flow type already stored, so the units
                    ' offered follow the parameter chosen in the row above.
                    .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.FlowType, False, False, True)

                ElseIf RowDesc = GridDataType.gridDataTypePressureParameter Then

                    ' A checked constant-backpressure box passes True here, which changes the
                    ' pressure list offered; the units row below follows the same rule.
                    If CHK_ConstantBackpressure.Checked = True Then
                        .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), 0, False, True, True)
                    Else
                        .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), 0, False, False, True)
                    End If

                ElseIf RowDesc = GridDataType.gridDataTypePressureUnits Then
                    If CHK_ConstantBackpressure.Checked = True Then
                        .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.PressureType, False, True, True)
                    Else
                        .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.PressureType, False, False, True)
                    End If

                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' The index is captured when the dropdown closes because AfterEdit compares it against the
    ''' stored type to detect a change.
    ''' </summary>
    Private Sub GRD_Constants_ComboCloseUp(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.ComboCloseUp
        NewGridComboIndex = GRD_Constants.ComboIndex
    End Sub

    Private Sub GRD_Constants_KeyDownEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Constants.KeyDownEdit

    End Sub

    ''' <summary>
    ''' Rows below 4 are not checked. A blank entry becomes "0" and any non-numeric text cancels the
    ''' edit after warning the user, so only numbers reach AfterEdit.
    ''' </summary>
    Private Sub GRD_Constants_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        If eventArgs.Row < 4 Then
            Exit Sub
        End If

        Dim NewNoteNumber As Integer
        Dim NewNoteLevel As Integer

        With GRD_Constants
            If String.IsNullOrEmpty(.EditText) Then
                .EditText = "0"
            Else
                ' TryParse follows the current culture, so the decimal separator the user types
                ' must match the system setting.
                If Not Double.TryParse(.EditText, Nothing) Then
                    Call ShowMessage("Only real numbers are allowed for constants. Please enter a new constant.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If

            ' For a RowData of 1234, dividing by 100 gives 12.34, and Int truncates that to a
            ' level of 12.
            NewNoteNumber = CInt(.RowData(eventArgs.Row))
            '10's digit indicates which note # to retrieve
            '100's digit and up indicates the level of the note
            NewNoteLevel = Int(NewNoteNumber / 100)

            eventArgs.Cancel = False

        End With
    End Sub

    ''' <summary>
    ''' The axis text is read again here, so a click applies whatever maximum is typed, and mode 0
    ''' redraws the graph.
    ''' </summary>
    Private Sub BTN_UpdateGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph.Click
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text, False, False)
        DisplaySpecWinCurveData(Me, FormJctObj, 0)
    End Sub

	''' <summary>
	''' Tabs are disabled first and then re-enabled by the checks below. While the spec window is
	''' still opening, the handler only processes pending messages and leaves.
	''' </summary>
	Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged

        Call DisableTabs(TAB_Specs)
        'Disable the tabs here - need to be sure that the tabpages are visible = false
        'Then use the code to check what should appear

        If FORMWorkspace.OpeningSpecWindow = True Then Application.DoEvents() : Exit Sub


        ' The status list is rebuilt only when the Status tab is the one being shown.
        If TAB_Status.IsSelected = True Then
            Call UpdateStatusList()
        End If

        With Me
            Call .CheckOptionalDataOnTab()
            Call .CheckDesignAlertsOnTab()
        End With

    End Sub

	''' <summary>
	''' Every text change writes the axis maximum into the junction object at once, but the graph
	''' itself waits until the enabled Update Graph button is clicked.
	''' </summary>
	Private Sub TXT_MaxAxisValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxAxisValue.TextChanged
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text, False, False) 'if invalid, something is wrong with the validation code
        BTN_UpdateGraph.Enabled = True
	End Sub

    ''' <summary>
    ''' Cancelled and the Cancel result let the caller discard the edits, and closing the form
    ''' disposes it instead of reusing it.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        SuppressClearOutput = False
        Me.Close() 'do not just show the form again - get rid of it COMPLETELY
    End Sub

    ''' <summary>
    ''' After the notes are cleared, the tab's notes indicator is refreshed so it no longer shows
    ''' notes as present.
    ''' </summary>
    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        TXT_Notes.Text = ""
        Call CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

	''' <summary>
	''' The notes indicator is refreshed whenever focus leaves the notes box, so typed or deleted
	''' text is reflected on the tab.
	''' </summary>
	Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
		Call CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
	End Sub

#Region "Form Declarations"

#End Region


End Class
