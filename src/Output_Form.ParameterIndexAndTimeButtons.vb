' Maps a clicked output-grid column back to a parameter ID, offers the user a Goal Seek and
' Control adjustment of the gradient step size and steady-state tolerances, and moves the
' time-step and transient-grid sliders from navigation buttons. Every column lookup reads the
' shared ComponentData.OutputData display-order arrays. Most categories hand their used-parameter
' count and display-order array to CodeBase.Output_Mod.GetDisplayIndexFromColumn, while the
' transient max/min case scans grid start columns against QuickGrid.MouseDownCol.
' ChangeGSCParameters reads ComponentData.SolutionData and GSCData, asks the user through a
' General_RadioButtons_Form, writes back the chosen values and then clears the output windows.
Option Strict Off
Option Explicit On
Partial Friend Class Output_Form
    Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Resolves a grid column to a parameter for the given object type. The result is -1 when the
    ''' type has no case or the column does not map to a display entry. Column is passed ByRef but
    ''' only read.
    ''' </summary>
    Friend Function GetOutputParameterIndex(ByRef ObjType As ComponentData.objtypesEnum, ByRef Column As Integer) As Integer
		
		
		Dim j As Integer
		Dim DisplayIndex As Integer
		
		
		' -1 stays as the result for every path that finds no match.
		Dim GetOutputParameterIndex_Renamed As Integer = -1
		
		Select Case ObjType
			Case ComponentData.objtypesEnum.objtypePipe 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumPipeParamsUsed, .DisplayOrderPipe, Column)
					' A display index of 0 or below is treated as no match, so the result stays
					' -1.
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderPipe(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypePipeTransient 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumPipeTransParamsUsed, .DisplayOrderPipeTrans, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderPipeTrans(DisplayIndex).ParamID
					End If
				End With
			' The max/min grid ignores Column and uses QuickGrid.MouseDownCol instead. Each entry
			' with a nonzero TransMaxMinGridCol starts a block of grid columns that runs up to the
			' next nonzero start. The block holding the clicked column gives the result, which is
			' that entry's GridColumn rather than a ParamID.
			Case ComponentData.objtypesEnum.objtypePipeTransientMaxMin 
				For j = 1 To ComponentData.OutputData.DisplayOrderPipeTrans.Length - 1
					With ComponentData.OutputData.DisplayOrderPipeTrans(j)
						If ComponentData.OutputData.DisplayOrderPipeTrans(j).TransMaxMinGridCol <> 0 Then
							Dim EndTransAcross As Integer = 0
							Dim K As Integer = j + 1
							' Finds the start of the next block. Example: entry 1 starts at 2,
							' entry 2 is 0, entry 3 starts at 5, and the array length is 4. Entry
							' 1 then covers 2 to 4, so a click on 3 matches it. A click on 5 fails
							' entry 1 and matches entry 3, whose block is open-ended.
							Do Until K = ComponentData.OutputData.DisplayOrderPipeTrans.Length OrElse EndTransAcross > 0
								EndTransAcross = ComponentData.OutputData.DisplayOrderPipeTrans(K).TransMaxMinGridCol
								K = K + 1
							Loop
							
							' The last block has no later start, so it covers every column from
							' its start onward.
							If EndTransAcross = 0 Then
								EndTransAcross = Integer.MaxValue
							End If
							
							If QuickGrid.MouseDownCol >= .TransMaxMinGridCol And QuickGrid.MouseDownCol < EndTransAcross Then
								GetOutputParameterIndex_Renamed = .GridColumn
								' The first matching block wins, and the scan stops.
								Exit For
							End If
						End If
					End With
				Next 
			Case ComponentData.objtypesEnum.objtypePipeHTOutput 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumPipeHTParamsUsed, .DisplayOrderPipeHT, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderPipeHT(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypePipeOptOutput 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumPipeOptParamsUsed, .DisplayOrderPipeOpt, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderPipeOpt(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypePipeInternal 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumPipeInternalParamsUsed, .DisplayOrderPipeInternal, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderPipeInternal(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeForceSet 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumForceSumParamsUsed, .DisplayOrderForceSum, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderForceSum(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeJct 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumJctParamsUsed, .DisplayOrderJct, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderJct(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeJctTransient 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumJctTransParamsUsed, .DisplayOrderJctTrans, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderJctTrans(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypePumpSummary 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumPumpSumParamsUsed, .DisplayOrderPumpSum, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderPumpSum(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypePumpTransient 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumPumpTransSumParamsUsed, .DisplayOrderPumpTrans, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderPumpTrans(DisplayIndex).ParamID
					End If
				End With
				
			Case ComponentData.objtypesEnum.objtypeValveSummary 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumValveSumParamsUsed, .DisplayOrderValveSum, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderValveSum(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeValveTransient 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumValveTransSumParamsUsed, .DisplayOrderValveTrans, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderValveTrans(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeHexSummary 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumHexSumParamsUsed, .DisplayOrderHexSum, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderHexSum(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeHexTransient 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumHexTransSumParamsUsed, .DisplayOrderHexTrans, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderHexTrans(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeTankSummary 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumTankSumParamsUsed, .DisplayOrderTankSum, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderTankSum(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeTankTransient 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumTankTransSumParamsUsed, .DisplayOrderTankTrans, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderTankTrans(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeSlurryOutput 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumSlurryParamsUsed, .DisplayOrderSlurry, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderSlurry(DisplayIndex).ParamID
					End If
				End With
			Case ComponentData.objtypesEnum.objtypeSlurryTransient 
				With ComponentData.OutputData
					DisplayIndex = CodeBase.Output_Mod.GetDisplayIndexFromColumn(.NumSlurryTransParamsUsed, .DisplayOrderSlurryTrans, Column)
					If DisplayIndex > 0 Then
						GetOutputParameterIndex_Renamed = .DisplayOrderSlurryTrans(DisplayIndex).ParamID
					End If
				End With
		End Select 'ObjType
		
		Return GetOutputParameterIndex_Renamed
		
	End Function
	
	''' <summary>
	''' Runs only when FORMMDI.gscAccess is gscAccessUse. It works out a candidate tolerance,
	''' TolValue, where -1 means no tolerance change is offered, and a new step size, DeltaValue. It
	''' then applies whatever the user picks in the dialog. Output windows are cleared only after
	''' OK.
	''' </summary>
	Private Sub ChangeGSCParameters()
		
		
		
		
		Dim TolValue As Single
		Dim DeltaValue As Double
		Dim num As Single
		Dim AllEqual As Boolean
		Dim CurTolValue As Single
		Dim GSCResult As DialogResult
		Dim OptChosen As Integer
		Dim qmsg As String
		Dim GeneralRadioButtonsFrm As General_RadioButtons_Form
		
		If FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse Then
			Exit Sub
		End If
		
		
		'Begin by deciding what to set the steady state convergence criteria parameters
		With ComponentData.SolutionData
			' A type of 0 counts as heuristic here. The temperature/enthalpy tolerance takes part
			' only when heat transfer is modeled.
			If .FlowType = 0 And .PressureType = 0 And (.TemperatureEnthalpyType = 0 Or Not IsHeatTransferModeled()) Then
				'All heuristic tolerances; no point in changing anything
				TolValue = -1
			Else
				'Set the steady state convergence criteria parameters
				'  to the smallest solution control tolerance value currently being used
				num = 1.0E+30
				' AllEqual records whether every active tolerance matches the one before it within
				' NearRealNumbers at 0.99999.
				AllEqual = True
				' -1 marks that no active tolerance has been seen yet, so the first one is never
				' compared.
				CurTolValue = -1
				If .FlowType <> 0 Then
					num = CommonNumbers.Minimum(num, .RelFlow)
					CurTolValue = .RelFlow
				End If
				If .PressureType <> 0 Then
					num = CommonNumbers.Minimum(num, .RelPressure)
					If CurTolValue > 0 Then
						If Not NearRealNumbers(.RelPressure, CurTolValue, 0.99999) Then AllEqual = False
					End If
					CurTolValue = .RelPressure
				End If
				If .TemperatureEnthalpyType <> 0 And IsHeatTransferModeled() Then
					num = CommonNumbers.Minimum(num, .RelTemperatureEnthalpy)
					If CurTolValue > 0 Then
						If Not NearRealNumbers(.RelTemperatureEnthalpy, CurTolValue, 0.99999) Then AllEqual = False
					End If
					CurTolValue = .RelTemperatureEnthalpy
				End If
				' Equal tolerances are tightened by one decade. For example, 0.001 becomes 0.0001,
				' 0.00005 becomes 0.00001, and anything at or near 0.000001 or below gives -1, so
				' no tolerance option is offered. Unequal tolerances are instead unified to the
				' smallest of them.
				If AllEqual Then
					If NearRealNumbers(num, 0.000001, 0.99999) Or num < 0.000001 Then
						'Minimum values are suggested
						TolValue = -1
					ElseIf NearRealNumbers(num, 0.00001, 0.99999) Or num < 0.00001 Then
						TolValue = 0.000001!
					ElseIf NearRealNumbers(num, 0.0001, 0.99999) Or num < 0.0001 Then
						TolValue = 0.00001!
					Else
						TolValue = 0.0001!
					End If
				Else
					TolValue = num
				End If
			End If
		End With 'ComponentData.SolutionData
		
		'Now decide what to do with Goal Seek/Control parameters
		If NearRealNumbers(GSCData.DOTCtrlData(9).ParamVal, 0.01, 0.99999) Then
			DeltaValue = 0.005
		Else
			If NearRealNumbers(GSCData.DOTCtrlData(9).ParamVal, 0.005, 0.99999) Then
				DeltaValue = 0.001
			Else
				DeltaValue = 0.01
			End If
		End If
		
		'Now set up the radio button form
		GeneralRadioButtonsFrm = New General_RadioButtons_Form
		
		With GeneralRadioButtonsFrm
			.Text = "Goal Seek & Control Parameter Adjustment"
			.ShowCancel = True
			.ShowRemember = False
			.HelpID = 143
			qmsg = "Adjustments can be made here to Solution Control Tolerances and Goal Seek && Control numerical parameters. To change these manually,"
			qmsg = qmsg & " use the Steady Solution Control Group or Goal Seek and Control Group in Analysis Setup."
			.LBL_GeneralOptions.Text = qmsg
			' The tolerance choices appear only when a positive TolValue was found. The checks
			' after the dialog treat OptChosen 0 as the step-size option, 1 as the tolerances
			' option and 2 as both, which matches the order of these texts.
			If TolValue > 0 Then
				.NumOptions = 3
				.OPT_GeneralOptions_Option1.Text = "Change Gradient Finite Difference Step Size to: " & ToSTR(DeltaValue)
				.OPT_GeneralOptions_Option2.Text = "Change All Solution Control Relative Tolerances to: " & ToSTR(TolValue)
				.OPT_GeneralOptions_Option3.Text = "Change Both"
				.OPT_GeneralOptions_Option3.Checked = True
			Else
				.NumOptions = 1
				.OPT_GeneralOptions_Option1.Text = "Change Gradient Finite Difference Step Size to: " & ToSTR(DeltaValue)
				.OPT_GeneralOptions_Option1.Checked = True
			End If
			.ArrangeForm(False)
			' Resets the pointer so it shows normally while the modal dialog is up.
			System.Windows.Forms.Cursor.Current = Cursors.Default
		End With
		
		'Now configure the dialog and show it
		GSCResult = GeneralRadioButtonsFrm.ShowDialog()
		' Cancel, or any result other than OK, leaves GSCData and SolutionData untouched and skips
		' clearing the output windows.
		If GSCResult <> DialogResult.OK Then
			GeneralRadioButtonsFrm.Dispose()
			Exit Sub
		End If 'gsc_radio
		' OptChosen is read before Dispose because the form is no longer used afterwards.
		OptChosen = GeneralRadioButtonsFrm.OptChosen
		GeneralRadioButtonsFrm.Dispose()
		If OptChosen = 0 Or OptChosen = 2 Then
			GSCData.DOTCtrlData(9).ParamVal = DeltaValue
		End If
		If OptChosen = 1 Or OptChosen = 2 Then
			'Set the steady state convergence criteria parameters
			With ComponentData.SolutionData
				' All three tolerances get the same value, including ones whose type was 0. The
				' temperature/enthalpy tolerance changes only when heat transfer is modeled.
				.RelFlow = TolValue
				.RelPressure = TolValue
				If IsHeatTransferModeled() Then .RelTemperatureEnthalpy = TolValue
			End With
		End If
		
		'Clear all the output windows because the gsc parameters have changed.
		ClearOutputWindows(False, True, False, False, False)
		
	End Sub
	
	Private Sub BTN_TimeStep_ToBeginning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TimeStep_ToBeginning.Click
		With SLD_TimeStep
			.Value = .Minimum
		End With
	End Sub
	
	''' <summary>
	''' The bound check keeps Value within Minimum to Maximum, so pressing the button at the end
	''' does nothing.
	''' </summary>
	Private Sub BTN_TimeStep_ForwardOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TimeStep_ForwardOne.Click
		With SLD_TimeStep
			If .Value < .Maximum Then
				.Value = .Value + 1
			End If
		End With
	End Sub
	
	''' <summary>
	''' The bound check keeps Value from going below Minimum when the slider is already at the
	''' start.
	''' </summary>
	Private Sub BTN_TimeStep_BackOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TimeStep_BackOne.Click
		With SLD_TimeStep
			If .Value > .Minimum Then
				.Value = .Value - 1
			End If
		End With
	End Sub
	
	Private Sub BTN_TimeStep_ToEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TimeStep_ToEnd.Click
		With SLD_TimeStep
			.Value = .Maximum
		End With
	End Sub
	
	''' <summary>
	''' Setting Value in code is not a user scroll, so SLD_TransientGrid_Scroll is called directly
	''' so its update runs for this jump.
	''' </summary>
	Private Sub BTN_TransientGrid_ToBeginning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TransientGrid_ToBeginning.Click
		With SLD_TransientGrid
			.Value = .Minimum
			SLD_TransientGrid_Scroll(SLD_TransientGrid, New System.EventArgs())
		End With
	End Sub
	
	''' <summary>
	''' As with the jump to the beginning, the scroll handler is called explicitly after moving to
	''' Maximum.
	''' </summary>
	Private Sub BTN_TransientGrid_ToEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TransientGrid_ToEnd.Click
		With SLD_TransientGrid
			.Value = .Maximum
			SLD_TransientGrid_Scroll(SLD_TransientGrid, New System.EventArgs())
		End With
	End Sub
	
	Private Sub BTN_TransientGrid_BackOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TransientGrid_BackOne.Click
		
	End Sub
	
	Private Sub BTN_TransientGrid_ForwardOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TransientGrid_ForwardOne.Click
		
	End Sub
	
	''' <summary>
	''' Each output tab click passes the same value, 3, to its ModelData_Mod setter.
	''' </summary>
	Private Sub TAB_GeneralOutput_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_GeneralOutput.Click
		ModelData_Mod.SetGeneralToTab(3)
	End Sub
	
	Private Sub TAB_JunctionOutput_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_JunctionOutput.Click
		ModelData_Mod.SetJctGridToTab(3)
	End Sub
	
	Private Sub TAB_PipeOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_PipeOutput.Click
		ModelData_Mod.SetPipeGridToTab(3)
	End Sub
	
	''' <summary>
	''' After a cost-report column is dragged from Col to Position, ReorderOutputColumns receives
	''' the grid, the used-parameter count and the cost-report display order, so the stored order
	''' can follow the new layout.
	''' </summary>
	Private Sub GRD_CostReport_AfterDragColumn(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles GRD_CostReport.AfterDragColumn
		Dim Col As Integer = eventArgs.Col
		Dim Position As Integer = eventArgs.Position
		Dim Grid As RENVEVIAGrid = CType(eventSender, CodeBase.RENVEVIAGrid)
		
		Dim DisplayOrder() As ComponentData.OutputDisplayStruct
		ReDim DisplayOrder(ComponentData.OutputData.NumCostReportParamsUsed)
		' Array assignment copies the reference, so DisplayOrder refers to the same array as
		' DisplayOrderCostReport. Any element changes made by ReorderOutputColumns therefore land
		' in the shared output data.
		DisplayOrder = ComponentData.OutputData.DisplayOrderCostReport
		ReorderOutputColumns(Grid, Col, Position, ComponentData.OutputData.NumCostReportParamsUsed, DisplayOrder, False)
	End Sub
	
End Class
