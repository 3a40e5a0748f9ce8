' Handles three events of the curve fit form: choosing a fit type, flashing the create button on a
' timer, and key presses. Choosing a type sets which order controls, constants grid and equation
' image are shown, writes the type into each Y column's constants and refills the order combo.
' Unless the form is loading, it then clears the graphs and zeroes the constant counts, and it
' always refreshes the equation. The timer alternates BTN_Create's back color until
' GeneralPref.NumFlashes is reached, then stops itself.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form
	

	Private Sub LST_CurveFitType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_CurveFitType.SelectedIndexChanged
		
		Dim ColNum As Integer
		
		' In EXE_Mode, errors in this handler are skipped and execution continues on the next
		' line.
		If EXE_Mode Then On Error Resume Next
		
		' A negative index means no item is selected, so no state is changed.
		If LST_CurveFitType.SelectedIndex < 0 Then Exit Sub
		
		Select Case LST_CurveFitType.RENVEVIAListSelectedValue
			Case curvefittypeEnums.curvefittypePolynomial, curvefittypeEnums.curvefittypePower
				CMB_CurveOrder.Visible = True
				LBL_CurveOrder.Visible = True
				BTN_PerformCurveFit.text = "         Generate Curve &Fit Now"
				GRD_Constants.Visible = True
				IMG_Equation.Visible = True
				For ColNum = 1 To NumDataCols
					If ColDependantType(ColNum) = colDependantTypeEnum.colDependantY Then
						' Each Y column records the selected fit type, Polynomial or Power.
						ColCurveFitConstants(ColNum).CurveFitType = LST_CurveFitType.RENVEVIAListSelectedValue
					End If
				Next ColNum
				' The two derivative pressure modes and the Herschel-Bulkley mode offer only order
				' 1, while other modes offer orders 0 to 4 with 2 preselected.
				Select Case mvarFormUsageType
					Case formusageEnum.formusageDerivativeOutletPressure, formusageEnum.formusageDerivativeInletPressure, formusageEnum.formusageNSLHerschelBulkley
						With CMB_CurveOrder
							.BindStart()
							.RENVEVIAListAdd("1", 1)
							For ColNum = 1 To 1
								.BindEnd()
							Next ColNum
							.RENVEVIAListSetSelectedItem("1")
						End With

					Case Else
						With CMB_CurveOrder
							.BindStart()
							For ColNum = 0 To 4
								.RENVEVIAListAdd(CStr(ColNum), ColNum)
								.BindEnd()
							Next ColNum
							.RENVEVIAListSetSelectedItem("2")
						End With

				End Select
				LBL_CurveOrder.Text = "Curve Fit Order"
			Case curvefittypeEnums.curvefittypeVariableK
				CMB_CurveOrder.Visible = True
				LBL_CurveOrder.Visible = True
				BTN_PerformCurveFit.Text = "         Generate Curve &Fit Now"
				GRD_Constants.Visible = True
				IMG_Equation.Visible = True
				For ColNum = 1 To NumDataCols
					If ColDependantType(ColNum) = colDependantTypeEnum.colDependantY Then
						ColCurveFitConstants(ColNum).CurveFitType = curvefittypeEnums.curvefittypeVariableK
					End If
				Next ColNum
				With CMB_CurveOrder
					.BindStart()
					For ColNum = 0 To 2
						' All three entries carry the value -1, so the default is picked by
						' position: item 2, whose text is "2".
						.RENVEVIAListAdd(CStr(ColNum), -1)
						.BindEnd()
					Next ColNum
					.SelectedItem = .RENVEVIAList.Item(2)
				End With
				LBL_CurveOrder.Text = "# of Constants"
			Case curvefittypeEnums.curvefittypeXYInterpolation
				CMB_CurveOrder.Visible = False
				LBL_CurveOrder.Visible = False
				BTN_PerformCurveFit.Text = "Graph Data Now"
				GRD_Constants.Visible = False
				IMG_Equation.Visible = False
				For ColNum = 1 To NumDataCols
					If ColDependantType(ColNum) = colDependantTypeEnum.colDependantY Then
						ColCurveFitConstants(ColNum).CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation
					End If
				Next ColNum
		End Select
		
		' The first change marks the pump configuration as being edited, and other statuses are
		' left unchanged.
		If mvarPumpConfigDataStatus = ConfigStatus.statusNONE Then mvarPumpConfigDataStatus = ConfigStatus.statusEditing
		
		' While loading, saved constants are kept; otherwise a type change clears graphs and
		' resets NumConstants to 0 for every Y column.
		If Not LoadFlag Then
			ClearGraphs()
			For ColNum = 1 To NumDataCols
				If ColDependantType(ColNum) = colDependantTypeEnum.colDependantY Then
					ColCurveFitConstants(ColNum).NumConstants = 0
				End If
			Next ColNum
		End If
		
		UpdateEqn()
		
	End Sub
	
	
	Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick
		With BTN_Create
			' Ticks while the button is hidden or disabled, or while the form is loading, leave
			' both the count and the color unchanged.
			If .Visible And .Enabled And Not LoadFlag Then
				If ButtonFlashCount < GeneralPref.NumFlashes Then
					' Only the switch to FlashColor is counted, so with NumFlashes of 3 the tick
					' after the third flash restores Control, resets the count and stops the
					' timer.
					If .BackColor = System.Drawing.SystemColors.Control Then
						ButtonFlashCount = ButtonFlashCount + 1
						.BackColor = FlashColor
					Else
						.BackColor = System.Drawing.SystemColors.Control
					End If
				Else
					ButtonFlashCount = 0
					TIM_ButtonFlash.Enabled = False
					.BackColor = System.Drawing.SystemColors.Control
				End If
			End If
		End With
	End Sub
	
	Private Sub CurveFitConfigurationForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' Dividing by &H10000 shifts the modifier bits of KeyData down, giving 1 for Shift, 2 for
		' Control and 4 for Alt.
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
			
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then 
			' F1 reuses the help button's click handler and passes the button as the sender.
			BTN_Help_Click(BTN_Help, New System.EventArgs())
		End If
	End Sub
	
End Class
