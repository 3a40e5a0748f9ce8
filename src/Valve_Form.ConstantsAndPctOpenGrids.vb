Option Compare Text
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Math

Partial Friend Class Valve_Form
#Region "Form Object"
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform
    Implements iSpecWinOptimization
    Implements iFillingDraining
#End Region
#Region "Global Variables and Common Methods"

    'This temporary variable is used to collect data in the curve fit form from the user

#End Region

#Region "Controls"
    Public WithEvents OPT_Loss_KvConstant As System.Windows.Forms.RadioButton
#End Region

#Region "Grid Constants"
    Private Sub GRD_Constants_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit
        Dim tmpString As String
        Dim flowUnitsString As String, flowUnitsStringDisplay As String

        RowOnFocusConst = 0
        ColOnFocusConst = 0

        With GRD_Constants

            Select Case .RowData(eventArgs.Row)

                Case GridDataType.gridDataTypeFlowParameter

                    'Check if flowtype change
                    If FormJctObj.SpecificJunctionType.FlowType <> NewGridComboIndex Then

                        'Set new flow type
                        FormJctObj.SpecificJunctionType.FlowType = NewGridComboIndex

                        'Change flow units to default
                        flowUnitsString = GetConstantGridFlowUnits_AFTInternal(CType(FormJctObj.SpecificJunctionType.FlowType, FlowTypeEnum), "")
                        flowUnitsStringDisplay = GetConstantGridFlowUnits_CustomDisplay(CType(FormJctObj.SpecificJunctionType.FlowType, FlowTypeEnum), flowUnitsString)
                        ' The flow units cell is assumed to be the row directly below the flow
                        ' parameter row. The grid shows the display string, while the object keeps
                        ' the internal one.
                        .TextMatrix(eventArgs.Row + 1, eventArgs.Col) = flowUnitsStringDisplay

                        FormJctObj.SpecificJunctionType.FlowUnits = flowUnitsString

                    End If

                    ' A flow type change redraws with both 2 and 3, while unit and constant edits
                    ' redraw only with 2.
                    DisplaySpecWinCurveData(Me, FormJctObj, 2)

                    DisplaySpecWinCurveData(Me, FormJctObj, 3)

                Case GridDataType.gridDataTypeFlowUnits

                    'If flow units change with same flow type then change to new flow units
                    tmpString = GetConstantGridFlowUnits_AFTInternal(CType(FormJctObj.SpecificJunctionType.FlowType, FlowTypeEnum), .Text)

                    FormJctObj.SpecificJunctionType.FlowUnits = tmpString

                    DisplaySpecWinCurveData(Me, FormJctObj, 2)

                Case GridDataType.gridDataTypePressureParameter

                Case GridDataType.gridDataTypePressureUnits

                    tmpString = GetConstantGridPressureUnits_AFTInternal(CType(FormJctObj.SpecificJunctionType.PressureType, PressureTypeEnum), True, .Text)

                    FormJctObj.SpecificJunctionType.PressureUnits = tmpString

                    DisplaySpecWinCurveData(Me, FormJctObj, 2)

                ' Every RowData at or above GridDataTypeLossConstants is taken as a loss-constant
                ' row, so other row types must be tagged below it.
                Case Is >= GridDataType.GridDataTypeLossConstants

                    'Add temporary data to form object

                    Dim tempValveObj As Object = FormJctObj.SpecificJunctionType
                    ' An axis of zero or less is replaced with 50 before the constant is stored.
                    ' After this, MaxGraphX is always positive, so the text box is always
                    ' refreshed.
                    If tempValveObj.MaxGraphX <= 0 Then
                        tempValveObj.MaxGraphX = 50
                    End If
                    If tempValveObj.MaxGraphX > 0 Then
                        TXT_MaxAxisValue.Text = CommonStrings.ToSTR(tempValveObj.MaxGraphX)
                    End If
                    tempValveObj = Nothing

                    ' RowData minus GridDataTypeLossConstants is the constant index, so a row
                    ' tagged GridDataTypeLossConstants + 2 writes CurveFitConstant(2). If rows are
                    ' tagged any other way, the wrong constant is overwritten.
                    FormJctObj.SpecificJunctionType.CurveFitConstant(.RowData(eventArgs.Row) - GridDataType.GridDataTypeLossConstants) = CommonNumbers.CSingle(.Text, False, False)

                    DisplaySpecWinCurveData(Me, FormJctObj, 2)

            End Select

        End With

    End Sub

    Private Sub GRD_Constants_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit

        ' Column 0 and rows whose RowData is zero or negative are never editable.
        If (eventArgs.Col < 1) Or GRD_Constants.RowData(eventArgs.Row) <= 0 Then
            'Do not allow cell to be selected
            ColOnFocusConst = 0
            RowOnFocusConst = 0
            eventArgs.Cancel = True

        Else

            ' Clearing ComboList first makes every cell other than the column 1 parameter and unit
            ' rows edit as plain text, instead of reusing the last dropdown.
            GRD_Constants.ComboList = ""

            'Only go through this process if Column = 1.
            If eventArgs.Col = 1 Then

                With GRD_Constants

                    Select Case .RowData(eventArgs.Row)

                        Case GridDataType.gridDataTypeFlowParameter

                            .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), 0, False, False, True)

                        Case GridDataType.gridDataTypeFlowUnits

                            ' The units list depends on the current flow type, which is why
                            ' AfterEdit resets the units when the type changes.
                            .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.FlowType, False, False, True)

                        Case GridDataType.gridDataTypePressureParameter

                            .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), 0, False, False, True)

                        Case GridDataType.gridDataTypePressureUnits

                            .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.PressureType, False, False, True)

                    End Select

                End With

            End If
        End If

    End Sub

    Private Sub GRD_Constants_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_Constants.ValidateEdit

        Dim RowDataValue As Integer
        Dim ConstantIndex As Integer
        Dim Entry As Single
        Dim EntryText As String

        Select Case GRD_Constants.RowData(eventArgs.Row)

            Case Is < GridDataType.GridDataTypeLossConstants

        Case Else

            With GRD_Constants

                If String.IsNullOrEmpty(.EditText) Then
                    ' An empty entry becomes "0" instead of being rejected.
                    .EditText = "0"
                Else

                End If

                RowDataValue = CInt(.RowData(eventArgs.Row))
                ' 1000 / 10 is 100, so a RowData of 305 gives 3.
                ConstantIndex = CInt(Int(RowDataValue / (1000 / 10)))

                eventArgs.Cancel = False

            End With

        End Select

    End Sub
#End Region

#Region "Focus Sub"

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        ' CheckState goes through its integer text to a Boolean. Unchecked (0) enables the size
        ' controls and Checked (1) disables them.
        LBL_IconSize.Enabled = Not CommonNumbers.CBoolean(CommonStrings.ToSTR(CInt(CHK_DefaultIconSize.CheckState)))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled

        If CHK_DefaultIconSize.CheckState = CheckState.Unchecked Then
            Try
                ' Unchecking the default resets the combo to the workspace icon size; any failure
                ' leaves the current selection as it was.
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(ComponentData.WorkspacePref.JunctionIconSize)
            Catch ex As Exception

            End Try
        End If

    End Sub

#End Region

#Region "Button Clicks"

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Me.Cancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        SuppressClearOutput = False
        Me.Close()
    End Sub

    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
        TXT_Notes.Text = ""
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

#End Region

#Region "GRID % OPEN"
    Private Sub GRD_PctOpen_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PctOpen.AfterEdit
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub

    Private Sub GRD_PctOpen_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PctOpen.BeforeEdit
        If (eventArgs.Col < 1) Then

            'Do not allow cell to be selected
            ColOnFocus = 0
            RowOnFocus = 0
            eventArgs.Cancel = True

        Else

        End If

    End Sub

    Private Sub GRD_PctOpen_KeyDownEdit(ByVal eventSender As System.Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_PctOpen.KeyDownEdit

        ' Ctrl+V pastes into the grid and then still falls through to the key handling below.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then SpecWindowPasteMultipliers(GRD_PctOpen, False)

        With GRD_PctOpen

            ''Move to the right if arrow key is pressed
            If e.KeyCode = Keys.Right Then
                ' On the last column, reselecting the same cell and finishing the edit commits the
                ' value instead of letting the arrow leave the cell.
                If e.Col < .Cols - 1 Then  'only select cell to the right if the currently selected cell is not the last one
                    .Select(e.Row, .Col + 1)
                    'otherwise the current cell will remain which is the last one, no need to use elseif
                Else
                    'do not allow pressed key arrow to do anything if on last cell
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If

                ''Move to the left if the arrow key is pressed.
            ElseIf e.KeyCode = Keys.Left Then
                ' Column 0 holds row numbers, so Left stops at column 1.
                If e.Col > 1 Then  'only select cell to the left if the currently selected cell is not the first one
                    .Select(e.Row, .Col - 1)
                    'otherwise the current cell will remain which is the first one, no need to use elseif
                Else
                    'do not allow pressed key arrow to do anything if on first cell
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If

                ''Move to the down if the arrow key is pressed.
            ElseIf e.KeyCode = Keys.Return Then
                ' Return moves down a row; on the last row it commits the edit in place.
                If e.Row < .Rows - 1 Then  'only select cell downword to the if the currently selected cell is not the last one
                    .Select(e.Row + 1, .Col)
                    'otherwise the current cell will remain which is the last one, no need to use elseif
                Else
                    'do not allow pressed key arrow to do anything if on last cell
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If

        End With

    End Sub

    Private Sub GRD_PctOpen_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        Dim ErrorFound As Boolean
        Dim Response As String

        With GRD_PctOpen

            ' Empty cells skip every check and are accepted.
            If Not String.IsNullOrEmpty(.EditText) Then

                ' Non-numeric text is refused before any range check, so CheckParameterMagnitude
                ' only sees numbers.
                If Not Double.TryParse(.EditText, 0) Then

                    Response = ("Only real numbers are allowed. Please enter a new value.")
                    ShowMessage(Response, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    eventArgs.Cancel = True
                    Exit Sub

                End If

                ErrorFound = False

                ' The cell text is copied into TXT_CheckOpenPct because CheckParameterMagnitude
                ' checks a text box, not a grid cell.
                TXT_CheckOpenPct.Text = .EditText

                Select Case eventArgs.Col
                    Case 1
                        CommonControls.CheckParameterMagnitude(TXT_CheckOpenPct, "Open Percentage", 0, 0, 100, 0, ErrorFound, False, True, "")
                    Case 2
                        ' The label is read from the header, so the message names Cv or Kv as
                        ' currently shown.
                        CommonControls.CheckParameterMagnitude(TXT_CheckOpenPct, GRD_PctOpen.TextMatrix(0, 2), 0, 0, 0, 2, ErrorFound, False, True, "")
                    Case 3
                        CommonControls.CheckParameterMagnitude(TXT_CheckOpenPct, "Flow Area", 0, 0, 0, 2, ErrorFound, False, True, "")
                    Case 4
                        CommonControls.CheckParameterMagnitude(TXT_CheckOpenPct, "xT", 0, 1, 1, 0, ErrorFound, False, True, "")
                End Select

                If ErrorFound = True Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If

            End If

            eventArgs.Cancel = False

        End With

    End Sub

	'Load grid ready for when user decides to use it
	Private Sub LoadPctOpenGridHeaders()

		Dim PctOpenCount As Integer

		With GRD_PctOpen

			CommonControls.SetGridMaxRows(GRD_PctOpen, 1)

			' The columns are row number, open percentage, Cv or Kv, flow area and xT.
			.Cols = 5

			.TextMatrix(0, 0) = ""
			.TextMatrix(0, 1) = "Open Pct."
			' Any loss option other than Kv, including K, heads column 2 with Cv.
			If OPT_Loss_KvConstant.Checked = True Then
				.TextMatrix(0, 2) = "Kv"
			Else
				.TextMatrix(0, 2) = "Cv"
			End If
			.TextMatrix(0, 3) = "Flow Area"
			.TextMatrix(0, 4) = "xT"

			'Add number of show 1
			For PctOpenCount = 1 To .Rows - 1
				.TextMatrix(PctOpenCount, 0) = CommonStrings.ToSTR(PctOpenCount)
			Next PctOpenCount
			CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_PctOpen, 10, 0)

			Dim width1 As Single = CSng((.Width - 53) / 3)
			Dim width2 As Single = CSng((.Width - 53) / 4)

			.ColWidth(0) = 31
			.ColWidth(1) = CType(width1, Integer)
			.ColWidth(2) = CType(width1, Integer)
			.ColWidth(3) = CType(width1, Integer)
			.FixedAlignment(0) = AlignmentSettings.flexAlignCenterBottom
			.FixedAlignment(1) = AlignmentSettings.flexAlignCenterBottom
			.FixedAlignment(2) = AlignmentSettings.flexAlignCenterBottom
			.FixedAlignment(3) = AlignmentSettings.flexAlignCenterBottom
			'Resize columns
			.ColWidth(0) = 31
			' Columns 1 to 3 are set again here with width2. For example, with a 453-pixel grid
			' each of the four data columns ends at (453 - 53) / 4 = 100 pixels.
			.ColWidth(1) = CType(width2, Integer)
			.ColWidth(2) = CType(width2, Integer)
			.ColWidth(3) = CType(width2, Integer)
			.ColWidth(4) = CType(width2, Integer)
			.FixedAlignment(4) = AlignmentSettings.flexAlignCenterBottom
			.ColAlignment(4) = AlignmentSettings.flexAlignGeneral

			' Flow Area cells share OptionalColor with LBL_OpenPctOptionalData to mark that column
			' as optional.
			.Cell(CellPropertySettings.flexcpBackColor, 1, 3, .Rows - 1, 3) = OptionalColor

		End With

		LBL_OpenPctOptionalData.BackColor = OptionalColor

	End Sub

	'Load AutoFill grid
	Private Sub LoadAutoFillgrid()

		With CMB_AutofillGrid
			.BindStart()

			.RENVEVIAListAdd("1", -1)
			.RENVEVIAListAdd("2", -1)
			.RENVEVIAListAdd("5", -1)
			.RENVEVIAListAdd("10", -1)
			.RENVEVIAListAdd("20", -1)
			.RENVEVIAListAdd("25", -1)

			.BindEnd()

			.Text = "10"
		End With

	End Sub

#End Region

#Region "Notes Box"

    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

#End Region

#Region "Transient Methods"
	Private Sub CheckTransientOnTab()
		Dim TransientExists As Boolean

		'If the user has specified that their is a transient, set the update matrix flag so that the graph is drawn
		'if the user presses the graph button on the main form
        With TAB_Transient

            If OPT_ApplyTransient_None.Checked = False Then

                Dim TempMultiRaw As New RawDataSet

                With TempMultiRaw
                    .ResetNumYGroups(2)
                    .XUnits = ComponentData.ParameterData.PreferredUnits(24)

                    .YUnits(1) = "None"
                    ' Absolute open percentage reads one Y column from the grid; otherwise two
                    ' columns are read.
                    If OPT_AbsoluteTransient_OpenPct.Checked = True Then
                        .TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 1, 1, 0)
                    Else
                        .YUnits(2) = "None"
                        .TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                    End If


                    ' A transient counts only when a K, Cv or Kv constant option is selected and
                    ' the table values actually vary. A table of unchanging values counts as no
                    ' transient.
                    If OPT_Loss_CvConstant.Checked Or OPT_Loss_KvConstant.Checked Or OPT_Loss_KConstant.Checked Then
                        TransientExists = .YDataVaries(1) Or .YDataVaries(2)
                    Else
                        TransientExists = False
                    End If

                End With

                TempMultiRaw = Nothing
            Else
                'None selected
                TransientExists = False
            End If

            ' The flag is written to the valve every time this check runs, not only when the
            ' dialog is accepted.
            FormJctObj.JValve.TransientExists = TransientExists

            .Text = If(String.IsNullOrEmpty(TAB_Transient.Text), "", TAB_Transient.Text.Trim)

            'Check if transient is valid
            If TransientExists Then
                ' Image 1 marks the tab as holding a transient; -1 removes the mark.
                .ImageIndex = 1
            Else
                .ImageIndex = -1
            End If

        End With

	End Sub
#End Region

#Region "Constant Button Specifications Screen"
    Private Sub BTN_Constants_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Click

        ' In EXE_Mode, any error in this handler is skipped and the next statement runs.
        If EXE_Mode Then On Error Resume Next

        'Check user added valve
        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)

        Dim ValveCurveForm As CurveFit_Form
        Dim fResponse As DialogResult

        Call ButtonFlash(False)

        ValveCurveForm = New CurveFit_Form

        ValveCurveForm.ShowJctData(Me, False)
        fResponse = ValveCurveForm.ShowDialog(Me)
        Me.BringToFront()

        If fResponse = System.Windows.Forms.DialogResult.OK Then

            ' Data is taken from the curve fit form before LossControlArrangement, since the
            ' arrangement follows the loss factors just chosen there.
            ValveCurveForm.XferJctDataFromForm(Me)
            'Arrange controls on the screen based on the loss factors selected
            LossControlArrangement(Me, 1)
			'Display new data
			DisplaySpecWinCurveData(Me, FormJctObj, 0)
			TAB_Curve.SelectedTab = TAB_Curve_Graph

			CommonControls.DisposeControls(ValveCurveForm)

		Else

            'Delete temporary data if nothing was collected
            With TempRawDataObj
                ' On cancel, the temporary data is dropped only when its index is 0 and it holds
                ' no points; otherwise it stays on the form.
                If (.TempObjIndex = 0) And (.NumDataPoints = 0) Then
                    TempRawDataObj = Nothing
                End If
            End With

            CommonControls.DisposeControls(ValveCurveForm)

        End If

    End Sub
#End Region

#Region "Help Button"
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        'Open the valve help file
        HelpSource.HelpLinks(HelpSource.HelpEnum.Valve_Specifications_Window).OpenHelpFile()

    End Sub
#End Region
End Class
