' Event handlers on the pipe form react to edits of the elevation profile, the insulation, the
' restraint and the wavespeed controls. The elevation button reads GRD_PipeElev, can sort and
' prune its intermediate points, and builds a profile between the two junction elevations for
' DisplayQuickGraphData. The three unit combos share one pattern: each combo's Tag holds the
' previously selected unit, so the text value is converted from the Tag unit to the new unit
' before Tag is overwritten. The insulation combos cascade: the type enables the source, the
' source refills the names, and the name looks up a library thickness. Many handlers skip focus
' changes while LoadFlag is set, and several reapply highlighting through ToggleHighlightTwice
' when HighlightOn is set.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Text.Json.Serialization
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraNavBar
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Repository
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraEditors.Popup
Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraNavBar.ViewInfo
Imports DevExpress.XtraCharts
Imports Network
Imports System.Windows.Interop
Imports ParametricDataDotNetStandard

Partial Friend Class Pipe_Form
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Plots elevation against length for this pipe. The first point is at distance 0 with the
	''' upstream junction's elevation. Each non-blank, positive grid row is added as a point. The
	''' last point uses row N+1, where N is the intermediate count, with the downstream junction's
	''' elevation. In length-along-pipe mode the grid is first sorted by length and pruned, so the
	''' plotted points run in increasing distance.
	''' </summary>
	Private Sub BTN_ShowElevGraph_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_ShowElevGraph.Click
		
		Dim JunctionIndex As Integer
		Dim UpstreamElev As Single
		Dim DnstreamElev As Single
		
		If OPT_LengthAlongPipe.Checked Then
			
			' Declared As Object, so with Option Strict Off the later calls containskey, keys,
			' values and count are bound at run time against the SortedList.
			Dim IntermediateElevationMap As Object = New SortedList(Of Single, Single)
			
			' The length in the last grid row is the far end of the pipe. Any intermediate row
			' with a larger length is dropped below.
			Dim DestinationLength As Single = CommonNumbers.CSingle(GRD_PipeElev.TextMatrix(GRD_PipeElev.Rows - 1, 1))
			
			' Scans rows 1 through N+1, so the end row is included. For example, with 3
			' intermediate elevations rows 1 to 4 are read.
			Dim numOfGridElevations As Integer = CommonNumbers.CInteger(CMB_NumIntermediateElevations.Text) + 1
			For i As Integer = 1 To numOfGridElevations Step 1
				
				If GRD_PipeElev.TextMatrix(i, 1).Length > 0 Then
					
					Dim LocationLength As Single = CommonNumbers.CSingle(GRD_PipeElev.TextMatrix(i, 1))
					
					' A row is kept only when its length does not exceed the destination and has
					' not been seen yet, so the first of two equal lengths wins. Example: lengths
					' 50, 20, 20, 120 with destination 100 keep keys 20 and 50; the second 20 and
					' the 120 are dropped.
					Dim keyNotFoundOrDestLengthFound As Boolean = LocationLength <= DestinationLength AndAlso Not IntermediateElevationMap.containskey(LocationLength)
					If keyNotFoundOrDestLengthFound Then
						IntermediateElevationMap.Add(LocationLength, CommonNumbers.CSingle(GRD_PipeElev.TextMatrix(i, 2)))
					End If
					
				End If
				
			Next i
			
			With GRD_PipeElev
				' The sorted entries are written back from row 1, except the last and largest key.
				' When any entry was kept, unfilled rows up to Rows - 2 are then cleared, and the
				' last grid row is never touched here.
				For i As Integer = 0 To IntermediateElevationMap.count - 2 Step 1
					' Keys and Values of a SortedList are indexable in ascending key order, so row
					' i+1 receives the i-th smallest length.
					.TextMatrix(i + 1, 1) = IntermediateElevationMap.keys(i).ToString
					.TextMatrix(i + 1, 2) = IntermediateElevationMap.values(i).ToString
				Next 
				
				' Example: with 3 kept keys 20, 50 and 100, rows 1 and 2 receive 20 and 50. The
				' clearing loop then starts at row 3 and blanks rows 3 through Rows-2. When
				' nothing was kept, the upper bound -1 makes the loop empty.
				For i As Integer = IntermediateElevationMap.count To If(IntermediateElevationMap.count > 0, .Rows - 2, -1) Step 1
					.TextMatrix(i, 1) = ""
					.TextMatrix(i, 2) = ""
				Next 
				
			End With
			
		End If
		
		Dim ProfileData As New RawDataSet
		With ProfileData
			
			' Dist is the running x value, and it is reused later for the final downstream point.
			Dim Dist As Single = 0
			
			' A label of 0 or less means there is no upstream junction, so the start elevation is
			' plotted as 0. Otherwise the junction's stored elevation in feet for this pipe is
			' scaled to the selected elevation unit.
			If FormPipeObj.UpstreamJctLabel > 0 Then
				JunctionIndex = JctIndexFromTag(FormPipeObj.UpstreamJctLabel)
				UpstreamElev = JctObj(JunctionIndex).PipeElevationFeet(FormPipeObj.Number) * Convert_From_Feet(CMB_ElevationUnits.Text)
			Else
				UpstreamElev = 0
			End If
			.AddXYData(Dist, UpstreamElev, 1, 0)
			
			' Rows 1 through Rows-2 are plotted, and the last row is skipped here. Blank rows and
			' lengths of 0 or less add no point.
			For i As Integer = 1 To GRD_PipeElev.Rows - 2 Step 1
				If GRD_PipeElev.TextMatrix(i, 1).Length > 0 Then
					Dim intLength As Single = CommonNumbers.CSingle(GRD_PipeElev.TextMatrix(i, 1))
					
					If intLength > 0 Then
						' Point-to-point lengths are segment lengths that accumulate; otherwise
						' each length is a distance from the start. Example: point-to-point rows
						' 10 and 15 plot at x = 10 and x = 25, while length-along-pipe rows 10 and
						' 15 plot at x = 10 and x = 15.
						If OPT_PointToPoint.Checked Then
							Dist = Dist + intLength
						Else
							Dist = intLength
						End If
						.AddXYData(Dist, CommonNumbers.CSingle(GRD_PipeElev.TextMatrix(i, 2)), 1, 0)
					End If
				End If
			Next 
			
			' The end distance comes from row N+1, read the same way as the intermediate rows. In
			' point-to-point mode it is added onto the running total.
			If OPT_PointToPoint.Checked Then
				Dist = Dist + CommonNumbers.CSingle(GRD_PipeElev.TextMatrix(CommonNumbers.CInteger(CMB_NumIntermediateElevations.Text) + 1, 1))
			Else
				Dist = CommonNumbers.CSingle(GRD_PipeElev.TextMatrix(CommonNumbers.CInteger(CMB_NumIntermediateElevations.Text) + 1, 1))
			End If
			' Mirrors the upstream case: with no downstream junction the end elevation is 0.
			If FormPipeObj.DownstreamJctLabel > 0 Then
				JunctionIndex = JctIndexFromTag(FormPipeObj.DownstreamJctLabel)
				DnstreamElev = JctObj(JunctionIndex).PipeElevationFeet(FormPipeObj.Number) * Convert_From_Feet(CMB_ElevationUnits.Text)
			Else
				DnstreamElev = 0
			End If
			.AddXYData(Dist, DnstreamElev, 1, 0)
			
			' The axis titles use the unit names currently shown in the combos, matching the
			' scaling applied above.
			.XUnits = "Length Along Pipe (" & CMB_Length.Text & ")"
			.YUnits(1) = "Elevation (" & CMB_ElevationUnits.Text & ")"
		End With ' ProfileData
		DisplayQuickGraphData(Me, ProfileData, , , "Pipe P" & ToSTR(FormPipeObj.Number) & " Elevation Along Length")
		
	End Sub
	''' <summary>
	''' Shows a fixed explanatory message with an exclamation icon. It changes no state.
	''' </summary>
	Private Sub BTN_ZeroCostInfo_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_ZeroCostInfo.Click
		
		Dim info As New Text.StringBuilder
		info.AppendLine("This feature should only be used if the pipe being modeled currently exists and the option of either " & "leaving the pipe as is or replacing it with a new pipe is being considered.")
		info.AppendLine()
		info.AppendLine("When this option is selected, the sizing calculation will not include any material or installation costs " & "associated with the material, size and type/schedule selected in the Pipe Model tab. This pipe specification is considered the " & "initial or existing pipe's properties. Maintenance costs will still be calculated.")
		
		ShowMessage(info, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
		
	End Sub
	Private Sub CHK_PartiallyFull_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CHK_PartiallyFull.CheckStateChanged
		' The controls inside the frame follow the check state. On checking, the percentage resets
		' to "100" and is fully selected, so typing replaces it.
		EnableControlsInContainer(Me, FRM_PartiallyFull, CHK_PartiallyFull.CheckState = System.Windows.Forms.CheckState.Checked)
		If CHK_PartiallyFull.CheckState = System.Windows.Forms.CheckState.Checked Then
			With TXT_PartiallyFull
				.Text = "100"
				.SelectionStart = 0
				.SelectionLength = .Text.Length
				If .Visible And .Enabled Then
					.Focus()
				End If
			End With
		End If
		' Called on every check change, without the HighlightOn test that the insulation and
		' restraint handlers apply.
		ToggleHighlightTwice()
	End Sub
	Private Sub CHK_Scaling_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CHK_Scaling.CheckStateChanged
		
		'UPGRADE_WARNING: Couldn't resolve default property of object EXE_Mode. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If EXE_Mode Then
			' In EXE_Mode, any run-time error in the rest of this handler is skipped silently and
			' execution continues with the next statement. The same guard recurs in the handlers
			' below.
			On Error Resume Next
		End If
		
		If CHK_Scaling.CheckState = System.Windows.Forms.CheckState.Checked Then
			EnableTextBox(TXT_ScalingFactor, True, False, False) 'Enabled = True, Highlight = False, labels as well, translate on
			LBL_Scaling2.Enabled = True
			With TXT_ScalingFactor
				' Each time the box is checked, the factor restarts at "0". Focus moves to it only
				' when the form is not loading.
				.Text = "0"
				If Not LoadFlag Then
					If .Visible And .Enabled Then .Focus()
				End If
			End With
			
		Else
			
			EnableTextBox(TXT_ScalingFactor, False, True, True)
			LBL_Scaling2.Enabled = False
			
		End If
		
	End Sub
	Private Sub CHK_UseStaticDownstream_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CHK_UseStaticDownstream.CheckStateChanged
		
		' Only Checked and Unchecked are handled, so an indeterminate state leaves the angle
		' controls unchanged.
		Select Case CHK_UseStaticDownstream.CheckState
			Case System.Windows.Forms.CheckState.Checked
				LBL_AngleDownstream.Enabled = True
				With TXT_AngleDownstream
					.Enabled = True
					' Checking fills in a default angle of "90" and selects it. Unchecking
					' disables the box and empties it.
					.Text = "90"
					If TXT_AngleDownstream.Visible And TXT_AngleDownstream.Enabled Then
						.Focus()
						.SelectionStart = 0
						.SelectionLength = .Text.Length
					End If
				End With
			Case System.Windows.Forms.CheckState.Unchecked
				LBL_AngleDownstream.Enabled = False
				TXT_AngleDownstream.Enabled = False
				TXT_AngleDownstream.Text = ""
		End Select
	End Sub
	''' <summary>
	''' For data source index 1, the thickness is looked up from the library entry for the selected
	''' material, size and type, and the thickness controls are then locked. For any other source,
	''' the thickness box only receives focus, and only when not loading and the insulation type is
	''' not the first item.
	''' </summary>
	Private Sub CMB_InsulationDataName_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs)
		
		Dim iMatCode As Integer
		Dim SizeIndex As Integer
		Dim TypeIndex As Integer
		Dim InsulationDataIndex As Integer
		Dim tempThickness As Single
		
		'UPGRADE_WARNING: Couldn't resolve default property of object EXE_Mode. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If KSourceIndex(CMB_InsulationDataSource.Text) = 1 Then
			TXT_InsulationThickness.Enabled = True
			
			iMatCode = CMB_Material.RENVEVIAListSelectedValue
			' A missing size or type selection gives an index of -1 rather than a selected value.
			SizeIndex = If(CMB_Size.SelectedItem Is Nothing, -1, CMB_Size.RENVEVIAListSelectedValue)
			TypeIndex = If(CMB_Type.SelectedItem Is Nothing, -1, CMB_Type.RENVEVIAListSelectedValue)
			
			With PipeMaterialList(iMatCode).PipeSize(SizeIndex).PipeType(TypeIndex)
				' An index of 0 or less means the name was not found, so the thickness is 0 and
				' the text box keeps its current value.
				InsulationDataIndex = .InsulationDataSetIndex(CMB_InsulationDataName.Text)
				If InsulationDataIndex > 0 Then
					' The library stores thickness in feet. It is scaled into the unit shown in
					' CMB_InsulationThicknessUnits.
					tempThickness = .InsulationThicknessFeet(InsulationDataIndex) * Convert_From_Feet(CMB_InsulationThicknessUnits.Text)
				Else
					tempThickness = 0
				End If
			End With 'PipeMaterialList(iMatCode)...
			If tempThickness > 0 Then
				TXT_InsulationThickness.Text = ToSTR(tempThickness)
			End If
			
			' The box was enabled at the start of this branch and is locked again here, so
			' library-sourced thickness cannot be edited.
			TXT_InsulationThickness.Enabled = False
			LBL_InsulationThickness.Enabled = False
			CMB_InsulationThicknessUnits.Enabled = False
		Else
			If Not LoadFlag Then
				With TXT_InsulationThickness
					If CMB_InsulationType.SelectedIndex <> 0 Then
						If .Enabled And .Visible Then
							.Focus()
							.SelectionStart = 0
							.SelectionLength = .Text.Length
						End If
					End If
				End With
			End If
		End If
		
		If HighlightOn Then
			'UPGRADE_WARNING: Couldn't resolve default property of object ToggleHighlightTwice(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ToggleHighlightTwice()
		End If
		
	End Sub
	''' <summary>
	''' Refills the insulation names for the new source before anything else. Then, for source 1, it
	''' locks the thickness controls, leaving CMB_InsulationDataName's handler to set the value. For
	''' other sources, it unlocks them when not loading and an insulation type is chosen.
	''' </summary>
	Private Sub CMB_InsulationDataSource_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object EXE_Mode. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		SetupInsulationDataNames()
		
		' The held conductivity text is cleared only on a change into source 0 from another
		' source. This relies on PreviousInsulationDataSource still holding the old value, so this
		' test must stay ahead of the assignment at the end.
		If KSourceIndex(CMB_InsulationDataSource.Text) = 0 And PreviousInsulationDataSource <> 0 Then
			HoldHTConductivity = ""
		End If
		
		If KSourceIndex(CMB_InsulationDataSource.Text) = 1 Then
			TXT_InsulationThickness.Enabled = False
			LBL_InsulationThickness.Enabled = False
			CMB_InsulationThicknessUnits.Enabled = False
		Else
			If Not LoadFlag Then
				With TXT_InsulationThickness
					If CMB_InsulationType.SelectedIndex <> 0 Then
						TXT_InsulationThickness.Enabled = True
						LBL_InsulationThickness.Enabled = True
						CMB_InsulationThicknessUnits.Enabled = True
						If .Enabled And .Visible Then
							.Focus()
							.SelectionStart = 0
							.SelectionLength = .Text.Length
						End If
					End If
				End With
			End If
		End If
		
		' Records the current source so that the next change can detect a switch into source 0.
		PreviousInsulationDataSource = KSourceIndex(CMB_InsulationDataSource.Text)
		
		If HighlightOn Then
			'UPGRADE_WARNING: Couldn't resolve default property of object ToggleHighlightTwice(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ToggleHighlightTwice()
		End If
		
	End Sub
	''' <summary>
	''' Returns when nothing is selected. Unless the form is loading, it clears the pipe's
	''' heat-transfer resistance entries 4 and 5 on every change of type. It ends by calling
	''' CheckInsulationOnTab when IsHeatTransferModeled returns False.
	''' </summary>
	Private Sub CMB_InsulationType_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs)
		
		Dim HighlightColor As System.Drawing.Color
		Dim DisplayColor As System.Drawing.Color
		
		If CMB_InsulationType.SelectedItem Is Nothing Then
			Return
		End If
		
		'UPGRADE_WARNING: Couldn't resolve default property of object EXE_Mode. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If Not LoadFlag Then
			
			With FormPipeObj
				
				'Used for EPS run reset
				.ClearHTResistance(4)
				.ClearHTResistance(5)
			End With  ' FormPipeObj
		End If
		
		' With highlighting on, the thickness box gets the highlight color when enabled. Otherwise
		' it gets the normal window color.
		If HighlightOn Then
			'UPGRADE_WARNING: Couldn't resolve default property of object HighlightColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			HighlightColor = GetHighlightColor()
			DisplayColor = HighlightColor
		Else
			HighlightColor = System.Drawing.SystemColors.Window
			DisplayColor = System.Drawing.SystemColors.Control
		End If
		
		' A selected value of 0 turns insulation off. The source and name combos are rebound with
		' no items between BindStart and BindEnd, and the thickness is emptied. Scaling is
		' re-enabled if it was disabled, but only when the form is not loading.
		If CMB_InsulationType.RENVEVIAListSelectedValue = 0 Then
			
			LBL_InsulationDataSource.Enabled = False
			CMB_InsulationDataSource.BindStart()
			CMB_InsulationDataSource.BindEnd()
			CMB_InsulationDataSource.Enabled = False
			
			LBL_InsulationDataName.Enabled = False
			CMB_InsulationDataName.BindStart()
			CMB_InsulationDataName.BindEnd()
			CMB_InsulationDataName.Enabled = False
			
			LBL_InsulationThickness.Enabled = False
			TXT_InsulationThickness.Text = ""
			TXT_InsulationThickness.Enabled = False
			TXT_InsulationThickness.BackColor = System.Drawing.SystemColors.Control
			CMB_InsulationThicknessUnits.Enabled = False
			
			If Not LoadFlag Then
				If CHK_Scaling.Enabled = False Then
					CHK_Scaling.Enabled = True
				End If
			End If
			
		Else
			
			' The reset runs only when the source combo is disabled, which is the state left by
			' the value-0 branch. Switching between two non-zero types therefore keeps the current
			' source list and thickness. The name combo stays disabled until a source is chosen.
			If CMB_InsulationDataSource.Enabled = False Then
				LBL_InsulationDataSource.Enabled = True
				CMB_InsulationDataSource.Enabled = True
				
				LBL_InsulationDataName.Enabled = False
				CMB_InsulationDataName.Enabled = False
				
				LBL_InsulationThickness.Enabled = True
				TXT_InsulationThickness.Enabled = True
				TXT_InsulationThickness.BackColor = HighlightColor
				CMB_InsulationThicknessUnits.Enabled = True
				
				SetupInsulationDataSources()
			End If
			
		End If
		
		If HighlightOn Then
			'UPGRADE_WARNING: Couldn't resolve default property of object ToggleHighlightTwice(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ToggleHighlightTwice()
		End If
		If Not IsHeatTransferModeled() Then CheckInsulationOnTab()
		
	End Sub
	''' <summary>
	''' Converts the modulus text from the unit in Tag to the newly selected unit, but only while
	''' IsMSTSelected() is true. Unknown unit text exits before Tag changes. If either unit is
	''' empty, the value is cleared instead of being converted.
	''' </summary>
	Private Sub CMB_ModulusElasticityUnits_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMB_ModulusElasticityUnits.SelectedIndexChanged
		
		Dim OldUnit As String
		Dim OldStoredUnit As String
		Dim oldNum As Single
		Dim final As Single
		
		'UPGRADE_WARNING: Couldn't resolve default property of object EXE_Mode. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If Not UnitsExist(CMB_ModulusElasticityUnits.Text) Then Exit Sub
		
		With CMB_ModulusElasticityUnits
			If Not String.IsNullOrEmpty(TXT_ModulusElasticity.Text) Then
				If IsMSTSelected() Then
					OldUnit = .Text
					OldStoredUnit = CStr(.Tag)
					oldNum = CommonNumbers.CSingle(TXT_ModulusElasticity.Text)
					If Not String.IsNullOrEmpty(OldStoredUnit) And Not String.IsNullOrEmpty(OldUnit) Then
						'convert to standard units
						final = ConvertPressure(oldNum, OldStoredUnit, OldUnit)
						TXT_ModulusElasticity.Text = ToSTR(final)
					Else
						TXT_ModulusElasticity.Text = ""
					End If
				End If
			End If
			' Tag is updated even when no conversion ran, so the next change converts from this
			' unit.
			.Tag = .Text
		End With
		
	End Sub
	''' <summary>
	''' Rebuilds the wavespeed frame for the chosen restraint and refreshes C1. "(User Specified)"
	''' makes C1 editable. Any other selection computes C1 through CalcC1 and shows it read-only.
	''' Does nothing while the combo is disabled.
	''' </summary>
	Private Sub CMB_RestraintType_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMB_RestraintType.SelectedIndexChanged
		
		Dim p_Ratio As Single
		Dim WallThickness As Single
		Dim D As Single
		Dim E As Single
		Dim RockSoilRigidity As Single
		Dim CalculatedC1 As Single
		Dim selectedRestraintType As pipeRestraintEnum
		
		If Not CMB_RestraintType.Enabled Then 'Potentially when the restraint type changes in standard units, the box is locked and changed value does not reflect on the screen.
			Exit Sub
		End If
		
		' The wall thickness stays 0 when its unit or its text is empty. The diameter stays 0 only
		' when its unit is empty. Both are converted to feet before being passed to CalcC1.
		If Not String.IsNullOrEmpty(CMB_WallThicknessUnits.Text) Then
			If Not String.IsNullOrEmpty(TXT_WallThickness.Text) Then
				WallThickness = CommonNumbers.CSingle(TXT_WallThickness.Text) * Units_Mod.Convert_To_Feet(CMB_WallThicknessUnits.Text)
			End If
		End If
		If Not String.IsNullOrEmpty(CMB_InnerDiameterUnits.Text) Then
			D = CommonNumbers.CSingle(TXT_InnerDiameter.Text) * Units_Mod.Convert_To_Feet(CMB_InnerDiameterUnits.Text)
		End If
		p_Ratio = CommonNumbers.CSingle(TXT_PoissonRatio.Text)
		
		' E and RockSoilRigidity stay -1 unless the type is tunnel lined or detailed buried pipe and
		' the matching unit box has text.
		E = -1
		RockSoilRigidity = -1
		' Because of Option Compare Text, this string test ignores case.
		If CMB_RestraintType.Text = "(User Specified)" Then
			LBL_C1.Visible = True
			TXT_C1.Visible = True
			LBL_RockSoilModRigidity.Visible = False
			TXT_RockSoilModRigidity.Visible = False
			CMB_RockSoilModRigidityUnits.Visible = False
			LBL_WavespeedIncrease.Visible = False
			TXT_WavespeedIncrease.Visible = False
			LBL_WavespeedIncreaseUnits.Visible = False
			LBL_WavespeedIncreaseRecommendation.Visible = False
			EnableTextBox(TXT_C1, True, False, False)
			With TXT_C1
				If .Enabled And .Visible Then
					.Focus()
				End If
			End With
		ElseIf CMB_RestraintType.SelectedIndex >= 0 Then
			selectedRestraintType = CMB_RestraintType.RENVEVIAListSelectedValue
			Select Case selectedRestraintType
				
				Case pipeRestraintEnum.pipeRestraintTunnelLined, pipeRestraintEnum.pipeRestraintBuriedPipeDetailed
					If selectedRestraintType = pipeRestraintEnum.pipeRestraintTunnelLined Then
						LBL_RockSoilModRigidity.Text = "Rock Modulus of Rigidity:"
					Else
						LBL_RockSoilModRigidity.Text = "Soil Modulus of Rigidity:"
					End If
					LBL_C1.Visible = True
					TXT_C1.Visible = True
					LBL_RockSoilModRigidity.Visible = True
					TXT_RockSoilModRigidity.Visible = True
					CMB_RockSoilModRigidityUnits.Visible = True
					LBL_WavespeedIncrease.Visible = False
					TXT_WavespeedIncrease.Visible = False
					LBL_WavespeedIncreaseUnits.Visible = False
					LBL_WavespeedIncreaseRecommendation.Visible = False
					' The C1 row sits lower to leave room for the rigidity row above it, and the
					' wavespeed row moves down beneath it.
					LBL_C1.Top = 121
					TXT_C1.Top = 117
					LBL_Wavespeed.Top = 148
					TXT_Wavespeed.Top = 145
					CMB_WavespeedUnits.Top = 145
					FRM_Wavespeed.Height = 177
					
					If Not String.IsNullOrEmpty(CMB_ModulusElasticityUnits.Text) Then
						' Both pressures are converted with an empty target unit, so the values
						' handed to CalcC1 are in whatever unit ConvertPressure gives for "".
						E = Units_Mod.ConvertPressure(CommonNumbers.CSingle(TXT_ModulusElasticity.Text), _
													  CMB_ModulusElasticityUnits.Text, "")
					End If
					If Not String.IsNullOrEmpty(CMB_RockSoilModRigidityUnits.Text) Then
						RockSoilRigidity = Units_Mod.ConvertPressure(CommonNumbers.CSingle(TXT_RockSoilModRigidity.Text), _
																   CMB_RockSoilModRigidityUnits.Text, "")
					End If
					
				Case pipeRestraintEnum.pipeRestraintBuriedPipeEstimated
					LBL_WavespeedIncrease.Visible = True
					TXT_WavespeedIncrease.Visible = True
					LBL_WavespeedIncreaseUnits.Visible = True
					LBL_WavespeedIncreaseRecommendation.Visible = True
					LBL_RockSoilModRigidity.Visible = False
					TXT_RockSoilModRigidity.Visible = False
					CMB_RockSoilModRigidityUnits.Visible = False
					LBL_C1.Visible = False
					TXT_C1.Visible = False
					' The wavespeed increase row takes C1's place while C1 is hidden. C1 is still
					' computed below and written into the hidden box.
					LBL_WavespeedIncrease.Location = New System.Drawing.Point(2, 87)
					TXT_WavespeedIncrease.Location = New System.Drawing.Point(89, 89)
					LBL_WavespeedIncreaseUnits.Location = New System.Drawing.Point(171, 95)
					LBL_WavespeedIncreaseRecommendation.Location = New System.Drawing.Point(200, 93)
					LBL_Wavespeed.Top = 125
					TXT_Wavespeed.Top = 122
					CMB_WavespeedUnits.Top = 122
					FRM_Wavespeed.Height = 177
					LBL_WavespeedIncrease.Text = "Wavespeed Increase:"
				Case Else
					LBL_C1.Visible = True
					TXT_C1.Visible = True
					LBL_RockSoilModRigidity.Visible = False
					TXT_RockSoilModRigidity.Visible = False
					CMB_RockSoilModRigidityUnits.Visible = False
					LBL_WavespeedIncrease.Visible = False
					TXT_WavespeedIncrease.Visible = False
					LBL_WavespeedIncreaseUnits.Visible = False
					LBL_WavespeedIncreaseRecommendation.Visible = False
					LBL_C1.Top = 95
					TXT_C1.Top = 91
					LBL_Wavespeed.Top = 125
					TXT_Wavespeed.Top = 122
					CMB_WavespeedUnits.Top = 122
					FRM_Wavespeed.Height = 177
			End Select
			
			' For restraints other than tunnel lined or detailed buried, E and the rigidity arrive
			' as -1. A result of 0 or less leaves TXT_C1 blank.
			CalculatedC1 = CalcC1(CMB_RestraintType.RENVEVIAListSelectedValue, p_Ratio, WallThickness, D, E, RockSoilRigidity)
			TXT_C1.Text = ""
			EnableTextBox(TXT_C1, False, False, False)
			If CalculatedC1 > 0 Then TXT_C1.Text = FormatStandard(CalculatedC1)
			
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object ToggleHighlightTwice(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If HighlightOn Then ToggleHighlightTwice()
		
	End Sub
	''' <summary>
	''' Converts the wall thickness from the Tag unit to the new unit, using feet as the
	''' intermediate. Example: a to-feet factor of 1/12 and a from-feet factor of 1 turn 6 into 0.5.
	''' The conversion runs only while IsMSTSelected() is true and the text is non-empty.
	''' </summary>
	Private Sub CMB_WallThicknessUnits_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMB_WallThicknessUnits.SelectedIndexChanged
		
		Dim OldUnit As String
		Dim OldStoredUnit As String
		Dim oldNum As Single
		Dim final As Single
		'UPGRADE_WARNING: Couldn't resolve default property of object EXE_Mode. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If Not UnitsExist(CMB_WallThicknessUnits.Text) Then Exit Sub
		
		With CMB_WallThicknessUnits
			If Not String.IsNullOrEmpty(TXT_WallThickness.Text) Then
				If IsMSTSelected() Then
					OldUnit = .Text
					OldStoredUnit = CStr(.Tag)
					oldNum = CommonNumbers.CSingle(TXT_WallThickness.Text)
					If Not String.IsNullOrEmpty(OldStoredUnit) And Not String.IsNullOrEmpty(OldUnit) Then
						'convert to standard units
						'UPGRADE_WARNING: Couldn't resolve default property of object convert_To_Feet(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						'UPGRADE_WARNING: Couldn't resolve default property of object convert_From_Feet(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						final = oldNum * convert_To_Feet(OldStoredUnit) * convert_From_Feet(OldUnit)
						TXT_WallThickness.Text = ToSTR(final)
					Else
						TXT_WallThickness.Text = ""
					End If
				End If
			End If
			.Tag = .Text
		End With
		
	End Sub
	Private Sub CMB_WavespeedUnits_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMB_WavespeedUnits.SelectedIndexChanged
		
		Dim OldUnit As String
		Dim OldStoredUnit As String
		Dim oldNum As Single
		Dim final As Single
		
		'UPGRADE_WARNING: Couldn't resolve default property of object EXE_Mode. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If Not UnitsExist(CMB_WavespeedUnits.Text) Then Exit Sub
		
		With CMB_WavespeedUnits
			' Wavespeed is converted only when the calculated option is checked. Otherwise the
			' number is left as typed, yet Tag still moves to the new unit below.
			If Not String.IsNullOrEmpty(TXT_Wavespeed.Text) And OPT_Wavespeed_Calculated.Checked Then
				OldUnit = .Text
				OldStoredUnit = CStr(.Tag)
				oldNum = CommonNumbers.CSingle(TXT_Wavespeed.Text)
				If Not String.IsNullOrEmpty(OldStoredUnit) And Not String.IsNullOrEmpty(OldUnit) Then
					'convert to standard units
					'UPGRADE_WARNING: Couldn't resolve default property of object convert_to_FPS(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					'UPGRADE_WARNING: Couldn't resolve default property of object convert_From_FPS(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					final = oldNum * convert_to_FPS(OldStoredUnit) * convert_From_FPS(OldUnit)
					TXT_Wavespeed.Text = ToSTR(final)
				Else
					TXT_Wavespeed.Text = ""
				End If
			End If
			.Tag = .Text
		End With
		
	End Sub
	''' <summary>
	''' Clicking the fluid grid runs the fluid-properties button handler directly, except when
	''' SystemData.VariableProperties is 3.
	''' </summary>
	Private Sub GRD_Fluid_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles GRD_Fluid.Click
		
		If SystemData.VariableProperties <> 3 Then
			BTN_FluidProperties_Click(BTN_FluidProperties, New System.EventArgs())
		End If
		
	End Sub
End Class
