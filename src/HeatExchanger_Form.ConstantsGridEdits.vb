' Handles edits to the two curve-constant grids on the heat exchanger form: GRD_Constants for the
' main curve and GRD_HeatRateConstants for the heat rate curve. It also handles the graph update
' button and two small list and menu handlers. For each grid, BeforeEdit decides whether a cell
' may be edited and fills the column-1 drop-down, ValidateEdit checks that a constant is numeric,
' and AfterEdit writes the value into FormJctObj.SpecificJunctionType and redraws the curve. Rows
' are told apart by RowData: fixed GridDataType codes mark parameter and unit rows, and codes at
' or above GridDataTypeLossConstants mark fit constants. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text

Partial Friend Class HeatExchanger_Form
	
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization
	
	'Variables for keeping track of which cell has focus in grid.
	'These are used to set focus back to cell if user clicks on another
	'object on the screen.  The setting of these variable occurs
	'when the cursor is moved in the grid and when a row is added or deleted.
	''' <summary>
	''' Zero means no cell is remembered. Every edit and every refused edit resets both values.
	''' </summary>
	Private RowOnFocusConst As Integer
	''' <summary>
	''' Column half of the remembered focus cell; it is always cleared together with
	''' RowOnFocusConst.
	''' </summary>
	Private ColOnFocusConst As Integer
	''' <summary>
	''' Drop-down index of the chosen flow type. Both AfterEdit handlers read it when a flow
	''' parameter row changes, so it must already hold the new choice when AfterEdit runs.
	''' </summary>
	Private NewGridComboIndex As Integer
	
	''' <summary>
	''' Decides whether a heat rate grid cell may be edited and sets up its drop-down. It refuses
	''' column 0 and any row whose RowData is zero or negative, which marks rows that are not data
	''' rows.
	''' </summary>
	Private Sub GRD_HeatRateConstants_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_HeatRateConstants.BeforeEdit
		If eventArgs.Col < 1 Or GRD_HeatRateConstants.RowData(eventArgs.Row) <= 0 Then
			ColOnFocusConst = 0
			RowOnFocusConst = 0
			eventArgs.Cancel = True
		Else
			' Clearing ComboList first means columns past 1, and row types not listed below, edit
			' as plain text instead of keeping the previous row's drop-down.
			GRD_HeatRateConstants.ComboList = ""
			If eventArgs.Col = 1 Then
				Select Case GRD_HeatRateConstants.RowData(eventArgs.Row)
					Case GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
						GRD_HeatRateConstants.ComboList = GetGridPipeString((GRD_HeatRateConstants.RowData(eventArgs.Row)), 0, True, False, True)
					Case GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
						' The unit list depends on the stored heat rate flow type, so the choices
						' follow the last flow parameter picked.
						GRD_HeatRateConstants.ComboList = GetGridPipeString(CInt(GRD_HeatRateConstants.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.HeatRateFlowType, False, False, True)
                    Case GlobalDeclarations.GridDataType.gridDataTypePowerParameter
                        ' Power parameter rows are read-only in this grid, so the edit is
                        ' cancelled before any list is built.
                        eventArgs.Cancel = True
                        Return
					Case GlobalDeclarations.GridDataType.gridDataTypePowerUnits
						GRD_HeatRateConstants.ComboList = GetGridPipeString((GRD_HeatRateConstants.RowData(eventArgs.Row)), 1, False, False, True)
                End Select
            End If
        End If
	End Sub
	
	''' <summary>
	''' Applies a finished heat rate grid edit to the junction data and redraws the heat rate curve.
	''' Select Case takes the first matching case, so parameter and unit rows are matched before the
	''' open-ended constants case.
	''' </summary>
	Private Sub GRD_HeatRateConstants_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_HeatRateConstants.AfterEdit
        Dim FlowGridStr As String
        Dim FlowStr, FlowGridStr2, UnitStr As String

        RowOnFocusConst = 0
		ColOnFocusConst = 0

		Select Case GRD_HeatRateConstants.RowData(eventArgs.Row)
			Case GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
                'change flow type to new value
                If FormJctObj.SpecificJunctionType.HeatRateFlowType <> NewGridComboIndex Then
                    FormJctObj.SpecificJunctionType.HeatRateFlowType = NewGridComboIndex
                    ' An empty text argument asks for the internal units string of the new flow
                    ' type. That string is stored, and its display form is written below.
                    FlowGridStr = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.HeatRateFlowType, "")
                    FlowGridStr2 = GetConstantGridFlowUnits_CustomDisplay(FormJctObj.SpecificJunctionType.HeatRateFlowType, FlowGridStr)
                    ' Row + 1 is the flow units row, which is expected to sit directly under the
                    ' flow parameter row. Its text is reset so it never shows units from the old
                    ' flow type.
                    GRD_HeatRateConstants.TextMatrix(eventArgs.Row + 1, eventArgs.Col) = FlowGridStr2
                    FormJctObj.SpecificJunctionType.HeatRateFlowUnits = FlowGridStr

                End If

                ' Both redraw modes run even when the flow type did not change, so picking the
                ' same value still refreshes the display.
                DisplaySpecWinHeatRateCurveData(2)
                DisplaySpecWinHeatRateCurveData(3)

            Case GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
                ' Converts the unit text the user chose into the internal form before storing it.
                ' The grid shows display units, but the junction keeps internal ones.
                FlowStr = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.HeatRateFlowType, GRD_HeatRateConstants.Text)

                FormJctObj.SpecificJunctionType.HeatRateFlowUnits = FlowStr
                DisplaySpecWinHeatRateCurveData(2)

            Case GlobalDeclarations.GridDataType.gridDataTypePowerParameter
                DisplaySpecWinHeatRateCurveData(2)

                DisplaySpecWinHeatRateCurveData(3)

            Case GlobalDeclarations.GridDataType.gridDataTypePowerUnits
                ' The typed power unit text is converted to an internal unit string before it is
                ' saved as the curve's units.
                UnitStr = GetRENVEVIAInternalUnit(25, GRD_HeatRateConstants.Text)

                FormJctObj.SpecificJunctionType.HeatRateCurveUnits = UnitStr
                DisplaySpecWinHeatRateCurveData(2)

            ' Covers every fit constant row. A zero or negative maximum X is replaced with 50 so
            ' the graph has a usable axis.
            Case Is >= GlobalDeclarations.GridDataType.GridDataTypeLossConstants
                With FormJctObj.SpecificJunctionType
                    If .HeatRateMaxGraphX <= 0 Then
                        .HeatRateMaxGraphX = 50
                    End If

                    If .HeatRateMaxGraphX > 0 Then
                        TXT_HeatRateMaxAxisValue.Text = CommonStrings.ToSTR(.HeatRateMaxGraphX)
                    End If
                End With

			'update constants string
			FormJctObj.SpecificJunctionType.HeatRateCurveFitConstant(GRD_HeatRateConstants.RowData(eventArgs.Row) - GlobalDeclarations.GridDataType.GridDataTypeLossConstants) = CommonNumbers.CSingle(GRD_HeatRateConstants.Text)
			'update graphing constants
			DisplaySpecWinHeatRateCurveData(2)
			
		End Select
	End Sub
	
	''' <summary>
	''' Main-curve version of the heat rate AfterEdit. It stores flow, pressure units and constants
	''' on SpecificJunctionType and redraws through Junction_Mod.DisplaySpecWinCurveData.
	''' </summary>
	Private Sub GRD_Constants_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit
        Dim FlowGridStr As String
        Dim FlowStr As String
        Dim PressureGridStr As String

        RowOnFocusConst = 0
		ColOnFocusConst = 0

		Select Case GRD_Constants.RowData(eventArgs.Row)
			Case GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
                'change flow type to new value
                If FormJctObj.SpecificJunctionType.FlowType <> NewGridComboIndex Then
                    FormJctObj.SpecificJunctionType.FlowType = NewGridComboIndex
                    FlowGridStr = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, "")
                    FlowStr = GetConstantGridFlowUnits_CustomDisplay(FormJctObj.SpecificJunctionType.FlowType, FlowGridStr)
                    ' Writes the display form of the new flow type's units into the flow units row
                    ' directly below, keeping grid and stored FlowUnits in step.
                    GRD_Constants.TextMatrix(eventArgs.Row + 1, eventArgs.Col) = FlowStr
                    FormJctObj.SpecificJunctionType.FlowUnits = FlowGridStr

                End If

                Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 2)
                Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 3)
            Case GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
                FlowStr = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, GRD_Constants.Text)

                FormJctObj.SpecificJunctionType.FlowUnits = FlowStr
                Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 2)
            ' VB Case branches do not fall through, so an edit to a pressure parameter row makes
            ' no change here.
            Case GlobalDeclarations.GridDataType.gridDataTypePressureParameter
            Case GlobalDeclarations.GridDataType.gridDataTypePressureUnits

                ' Converts the chosen pressure unit text to internal units for the current
                ' PressureType before storing it.
                PressureGridStr = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, True, GRD_Constants.Text)

                FormJctObj.SpecificJunctionType.PressureUnits = PressureGridStr
                Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 2)
            ' The constant index is RowData minus GridDataTypeLossConstants. For example, a row
            ' coded GridDataTypeLossConstants + 2 writes CurveFitConstant(2), the third constant.
            Case Is >= GlobalDeclarations.GridDataType.GridDataTypeLossConstants
                With FormJctObj.SpecificJunctionType
                    If .MaxGraphX <= 0 Then
                        .MaxGraphX = 50
                    End If

                    If .MaxGraphX > 0 Then
                        TXT_MaxAxisValue.Text = CommonStrings.ToSTR(.MaxGraphX)
                    End If
                End With

			'update constants string
			FormJctObj.SpecificJunctionType.CurveFitConstant(GRD_Constants.RowData(eventArgs.Row) - GlobalDeclarations.GridDataType.GridDataTypeLossConstants) = CommonNumbers.CSingle(GRD_Constants.Text)
			'update graphing constants
			Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 2)
			
		End Select
	End Sub
	
	''' <summary>
	''' Same gatekeeping as the heat rate BeforeEdit. Here pressure parameter rows stay editable and
	''' get a drop-down instead of being refused.
	''' </summary>
	Private Sub GRD_Constants_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit
		If eventArgs.Col < 1 Or GRD_Constants.RowData(eventArgs.Row) <= 0 Then
			ColOnFocusConst = 0
			RowOnFocusConst = 0
			eventArgs.Cancel = True
		Else
			GRD_Constants.ComboList = ""
			If eventArgs.Col = 1 Then
				Select Case GRD_Constants.RowData(eventArgs.Row)
					Case GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
						GRD_Constants.ComboList = GetGridPipeString((GRD_Constants.RowData(eventArgs.Row)), 0, False, False, True)
					Case GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
						GRD_Constants.ComboList = GetGridPipeString((GRD_Constants.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.FlowType, False, False, True)
                    Case GlobalDeclarations.GridDataType.gridDataTypePressureParameter
                        GRD_Constants.ComboList = GetGridPipeString((GRD_Constants.RowData(eventArgs.Row)), 0, False, False, True)
                    Case GlobalDeclarations.GridDataType.gridDataTypePressureUnits
                        ' Pressure unit choices depend on the stored PressureType, just as flow
                        ' units depend on FlowType.
                        GRD_Constants.ComboList = GetGridPipeString(CInt(GRD_Constants.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.PressureType, False, False, True)
                End Select
            End If
        End If
	End Sub
	
	''' <summary>
	''' Checks a typed constant before the grid accepts it. Rows 0 to 3 hold parameters and units,
	''' so they are skipped.
	''' </summary>
	Private Sub GRD_Constants_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim RowData As Integer
        Dim CurveNum As Integer
        With GRD_Constants
            'check the row number.  Only constants should be validated
            If eventArgs.Row < 4 Then Exit Sub
            If String.IsNullOrEmpty(.EditText) Then
                ' A blank constant is stored as zero instead of being refused.
                .EditText = "0"
            Else
                ' Double.TryParse decides what counts as a number. "1.5e3" passes, while "abc"
                ' shows the message and Cancel keeps the editor open for a new value.
                If Double.TryParse(.EditText, Nothing) = False Then
                    ShowMessage("Only real numbers are allowed for constants. Please enter a new constant.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If

            RowData = .RowData(eventArgs.Row)
            CurveNum = Int((RowData / 100))
            eventArgs.Cancel = False
        End With
    End Sub
	
	''' <summary>
	''' Takes the typed maximum X for the main curve and redraws it with mode 0. The heat rate axis
	''' box is not read here.
	''' </summary>
	Private Sub BTN_UpdateGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph.Click
		FormJctObj.SpecificJunctionType.MaxGraphX = CommonNumbers.CSingle(TXT_MaxAxisValue.Text)
		
		Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 0)
	End Sub
	
	''' <summary>
	''' Heat rate copy of the constants check, with the same row cutoff, blank-to-zero rule and
	''' numeric test.
	''' </summary>
	Private Sub GRD_HeatRateConstants_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim RowData As Integer
        Dim CurveNum As Integer
        With GRD_HeatRateConstants
            'check the row number.  Only constants should be validated
            If eventArgs.Row < 4 Then Exit Sub
            If String.IsNullOrEmpty(.EditText) Then
                .EditText = "0"
            Else
                If Double.TryParse(.EditText, Nothing) = False Then
                    ShowMessage("Only real numbers are allowed for constants. Please enter a new constant.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If

            RowData = .RowData(eventArgs.Row)
            CurveNum = Int((RowData / 100))
            eventArgs.Cancel = False
        End With
    End Sub
	
	''' <summary>
	''' Clears any selection as soon as one is made while the list has items, so the list only shows
	''' entries and cannot be used to choose one.
	''' </summary>
	Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
		With LST_Undefined
			If .RENVEVIAList.Count > 0 Then .SelectedIndex = -1
		End With
	End Sub
	
	''' <summary>
	''' Hides the mAddTime entry, then opens the mEditGrid menu just below the clicked button, at
	''' offset (0, button height). Sender must be a Button for the cast to succeed.
	''' </summary>
	Private Sub BTN_EditLossGrid_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditLossGrid.Click
		mAddTime.Visible = False
		mEditGrid.Show(CType(Sender, System.Windows.Forms.Control), 0, CType(Sender, System.Windows.Forms.Button).Height)
	End Sub
End Class
