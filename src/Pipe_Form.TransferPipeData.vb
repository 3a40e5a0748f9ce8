' Copies the pipe editing form's control values onto the working pipe object FormPipeObj, and
' checks single text boxes when focus leaves them. TransferPipeData reads the length, flow,
' display, design factor, loss or equivalent-length, and static boundary settings into that
' object. It sets the shared GraphicsChange flag whenever something the drawing shows has changed.
' The Leave and KeyPress handlers each guard one field; on bad input their error helpers restore
' or negate the value, refocus and select the box, and clear CloseFormFlag. Pipe numbers are
' checked in two ways: ChkPipeNum reports through message boxes, while ValidatePipeNum returns the
' first problem as a string, or Nothing when the number is acceptable.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form
#Region "Lists, Data Transfers, and Form Data Checks"

	''' <summary>
	''' ChangeTag decides whether the number typed in TXT_PipeNumber is applied. When it differs
	''' from the pipe's current number, an undo action holding both the old and new numbers is
	''' recorded and finalized before the number is overwritten.
	''' </summary>
	Private Sub TransferPipeData(ByVal ChangeTag As Boolean)

		':PURPOSE: Transfer information from the temporary pipe object to the Pipe object.

		':Modified: 7/30/08

		Dim Index As Integer = 0
        Dim SpecialConditionChanged As Integer
        Dim PrevSpecialCondition As Integer
		Dim PrevNameNumCodeValue As Integer
		Dim PrevNumPipes As Integer
		Dim PrevWallThickness As Integer
		Dim PrevColor As Color
		Dim TempString As String
		Dim TempSingle As Single
		Dim TestQFactor As Integer
		


		' In EXE_Mode, a failing step such as a bad text conversion is skipped and the remaining
		' fields still transfer; otherwise the error propagates to the caller.
		If EXE_Mode Then
            On Error Resume Next
		End If

		' Reset here and only ever set to True further down, so it ends True only if a
		' display-related value changed during this transfer.
		GraphicsChange = False

		With FormPipeObj

			If ChangeTag Then
                PrevNumPipes = .Number
                If PrevNumPipes <> CInteger(TXT_PipeNumber.Text, False) Then
                    UndoRedoManager.AddAction_PipeTagChanged(.Number, CInteger(TXT_PipeNumber.Text, False))
                    UndoRedoManager.FinalizeUndoSet(False)
                End If

                .Number = CInteger(TXT_PipeNumber.Text, False)
			End If

			.Name = CMB_Name.Text
			
			' Segments are cleared first, so the pipe ends with at most one segment: the typed
			' length starting at elevation 0. An empty length box leaves no segment and sets the
			' units to "None".
			.ClearAllLengthSegments()
			
			If Not String.IsNullOrEmpty(TXT_Length.Text) Then
				.LengthUnits = CMB_Length.Text.Trim
                .AddLengthSegment(CSingle(TXT_Length.Text, False, False), 0)
                .BeginElevation = 0
			Else
				.LengthUnits = "None"
			End If

			' Material, geometry, diameter, roughness, and schedule
			TransferMSTandFrictionData(FormPipeObj, True)
			
			' An empty initial flow stores 0 with units "None" and falls back to the default flow
			' type held in ComponentData.ParameterData.
			If Not String.IsNullOrEmpty(TXT_InitialFlow.Text) Then
				.InitialFlow = CDouble(TXT_InitialFlow.Text, False, False)
				.InitialFlowUnits = CMB_InitialFlowUnits.Text.Trim
				.InitialFlowType = CMB_FlowParameterType.RENVEVIAListSelectedValue
			Else
				.InitialFlow = 0
				.InitialFlowUnits = "None"
				.InitialFlowType = ComponentData.ParameterData.FlowType
			End If

			TransferHeatTransferData(FormPipeObj)

            ' Called after TransferHeatTransferData, so it works on the heat transfer values just
            ' copied from the form.
            .UpdateHTResistanceOrder()

            TransferOptimizationData()
			
			' NOTE: If only appearence data is changed, then do not
			' reset engineering data

			' First, mark the graphics as changed if any of these values change:
			' Vessel/Pipe Info, Size, Color, Location
			' If drawing settings are changed such as increase or decrease vessel spacing
			' then GraphicsChange = True from the Drawing Module

			SpecialConditionChanged = 0
			' A SpecialCondition of -1 leaves the option untouched. Otherwise the None button maps
			' to 0 and any other choice to 1, and a change is recorded as -1, VB's value for True.
			If .SpecialCondition <> -1 Then
				' the pipe & pump component
				PrevSpecialCondition = .SpecialCondition

				If OPT_SpecialCondition_None.Checked Then
					.SpecialCondition = 0
				Else
					.SpecialCondition = 1
				End If

				If PrevSpecialCondition <> .SpecialCondition Then
					SpecialConditionChanged = -1
				End If
			End If

			' Show Name & Number
			PrevNameNumCodeValue = .ShowNameNum
			' ShowNameNum is rebuilt from zero as a sum of bit values: number 1, name 2, size 4,
			' schedule 8. With number and schedule checked it becomes 1 + 8 = 9. Size or schedule
			' being checked sets GraphicsChange even when the sum is unchanged.
			.ShowNameNum = 0
			If CHK_DisplayNumber.CheckState = System.Windows.Forms.CheckState.Checked Then
				.ShowNameNum = 1
			End If
			If CHK_DisplayName.CheckState = System.Windows.Forms.CheckState.Checked Then
				.ShowNameNum = .ShowNameNum + 2
			End If
			If CHK_DisplaySize.CheckState = System.Windows.Forms.CheckState.Checked Then
				.ShowNameNum = .ShowNameNum + 4
				GraphicsChange = True
			End If
			If CHK_DisplaySchedule.CheckState = System.Windows.Forms.CheckState.Checked Then
				.ShowNameNum = .ShowNameNum + 8
				GraphicsChange = True
			End If

			If PrevNameNumCodeValue <> .ShowNameNum Then
				GraphicsChange = True
			End If

			' Pipe line thickness
			PrevWallThickness = .PipeThickness
			' -1 stands for the workspace default thickness; a custom thickness is the combo index
			' plus one, so the first entry gives 1. If neither option is checked, the previous
			' value stays.
			If OPT_SizeDefaults_Workspace.Checked Then
				.PipeThickness = -1
			Else
				If OPT_SizeDefaults_Customize.Checked Then
					.PipeThickness = CMB_PipeThickness.SelectedIndex + 1
				End If
			End If

			If PrevWallThickness <> .PipeThickness Then
				GraphicsChange = True
			End If

			' RGB Color code for pipe
			PrevColor = .PipeColor
			' Color.Empty stands for the workspace color; a custom color is taken from the back
			' color of the swatch label. If neither option is checked, the old color stays.
			If OPT_ColorDefaults_Workspace.Checked Then
				.PipeColor = System.Drawing.Color.Empty
			Else
				If OPT_ColorDefaults_Customize.Checked Then
					.PipeColor = LBL_PipeColor.BackColor
				End If
            End If

			If PrevColor <> .PipeColor Then
				GraphicsChange = True
			End If

			' Each of the three design factors falls back to 1 when its box is empty.
			If Not String.IsNullOrEmpty(TXT_DesignFactorPipe.Text) Then
				.DesignFactor(diaChangeEnum.diaInput) = CSingle(TXT_DesignFactorPipe.Text, False, False)
			Else
				.DesignFactor(diaChangeEnum.diaInput) = 1
			End If
			
			If Not String.IsNullOrEmpty(TXT_DesignFactorPipeLosses.Text) Then
				.DesignFactorLosses = CSingle(TXT_DesignFactorPipeLosses.Text, False, False)
			Else
				.DesignFactorLosses = 1
			End If
			
			If Not String.IsNullOrEmpty(TXT_DesignFactorHeatTransfer.Text) Then
				.DesignFactorHeatTransfer = CSingle(TXT_DesignFactorHeatTransfer.Text, False, False)
			Else
				.DesignFactorHeatTransfer = 1
			End If
			
			' Changes to pipe size based on flow conditions
            If CHK_Scaling.CheckState = System.Windows.Forms.CheckState.Checked Then

				' The scaling factor becomes 0 both when scaling is unchecked and when it is
				' checked with an empty box.
				If Not String.IsNullOrEmpty(TXT_ScalingFactor.Text) Then
					.ScalingFactor(diaChangeEnum.diaInput) = CSingle(TXT_ScalingFactor.Text, False, False)
				Else
					.ScalingFactor(diaChangeEnum.diaInput) = 0
				End If
	        Else
				.ScalingFactor(diaChangeEnum.diaInput) = 0
			End If
				
			If Not String.IsNullOrEmpty(TXT_ParallelPipes.Text) Then
				.NumParallelPipes = CInteger(TXT_ParallelPipes.Text, False)
			Else
				.NumParallelPipes = 1
			End If
			
            ' -1 marks the pipe as not partially full. It is used when the box is unchecked or the
            ' percentage text is empty.
            If CHK_PartiallyFull.CheckState = System.Windows.Forms.CheckState.Unchecked Or String.IsNullOrEmpty(TXT_PartiallyFull.Text) Then
				.PartialFullPct = -1
			Else
				.PartialFullPct = CSingle(TXT_PartiallyFull.Text, False, False)
			End If
			
			' Design alerts are rebuilt from scratch from the checked list items, each one added
			' with a second argument of 2.
			.ClearAllDesignAlerts()
            For Each CurrentItem As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(CurrentItem.Value(), 2)
            Next

			'   Transfer the Pipe Notes --------------------------------------------------------
            .Notes = RemoveNotesCRLF(TXT_Notes.Text, "", True)

            '  TRANSFER THE OTHER LOSSES TAB DATA ---------------------------------------------

            If TGL_ShowEquivLengths.IsOn = False Then

                ' Transfer total pipe friction factors data
                If Not String.IsNullOrEmpty(TXT_TotalK.Text) Then
                    ' In K-factor mode the total loss and the loss data string are kept, and every
                    ' equivalent-length quantity (indices 0 to 7), the type count and the total
                    ' feet are zeroed.
                    .Losses = CSingle(TXT_TotalK.Text, False, False)
                Else
                    .Losses = 0
                End If

                ' Transfer data string for user entered table loss factors
                ' that will be calculated during a pipe specification run
                If Not String.IsNullOrEmpty(TempLossDataString) Then
                    .PipeLossString = TempLossDataString
                Else
                    .PipeLossString = ""
                End If

                For Index = 1 To 7
                    .PipeEquivLengthTableQuantities(Index) = 0
                Next Index
                .PipeEquivLengthTableQuantities(0) = 0
                .NumberOfEquivLengthTypes = 0
                .PipeTotalEquivLengthFeet = 0
            Else ' Transfer Equivalent Lengths Table Data
                ' The equivalent-length display is refreshed before the grid and total boxes are
                ' read below. Direct K losses are cleared, because only one loss mode is stored.
                Update_Pipe_EquivLengths_In_Form()

                .Losses = 0
                .PipeLossString = ""
                TestQFactor = 0

                ' ReDim recreates indices 0 to 7 set to zero, so an empty user box leaves index 0
                ' at 0.
                ReDim .PipeEquivLengthTableQuantities(7)

                ' Index 0 holds the user-entered length and is counted only when it is positive.
                ' Grid rows 1 to 7 (column 1) are counted whenever their text is non-empty, even
                ' if it is 0. For example, a user value of 10 plus filled rows 2 and 5 gives a
                ' count of 3.
                If Not String.IsNullOrEmpty(TXT_EquivLength_User.Text) Then
                    If CSingle(TXT_EquivLength_User.Text, False, False) > 0 Then
                        TestQFactor = TestQFactor + 1
                        .PipeEquivLengthTableQuantities(0) = CSingle(TXT_EquivLength_User.Text, False, False)
                    Else
                        .PipeEquivLengthTableQuantities(0) = 0
                    End If
                End If
				
				For Index = 1 To 7
                    TempString = CStr(GRD_Equivalent_Lengths.Cell(CellPropertySettings.flexcpText, Index, 1))
					If Not String.IsNullOrEmpty(TempString) Then
						TestQFactor = TestQFactor + 1
						.PipeEquivLengthTableQuantities(Index) = CSingle(TempString, False, False)
					Else
						.PipeEquivLengthTableQuantities(Index) = 0
					End If
				Next Index

				.NumberOfEquivLengthTypes = TestQFactor
				
				
				If Not String.IsNullOrEmpty(TXT_EquivLength_TotalAdj.Text) Then
					TempSingle = CSingle(TXT_EquivLength_TotalAdj.Text, False, False)
				Else
					TempSingle = 0
				End If
				
				.EquivLengthUnits = CMB_EquivLengthUnits.Text
				' The stored total is the conversion factor for the chosen unit times the adjusted
				' total; an empty total box gives 0.
				.PipeTotalEquivLengthFeet = Convert_To_Feet(.EquivLengthUnits) * TempSingle
			End If

            .ShowEquivalentLengths = TGL_ShowEquivLengths.IsOn

            ' Transfer the upstream and downstream pipe angle data & special types of losses
            .StaticBoundaryAngle = -1
            ' Both angles start at -1. They keep that value when no static pressure boundary is
            ' available or when the matching option below is not chosen.
            .StaticBoundaryAngleDownstream = -1
			
			If PipeStaticPressureBoundaryAvailable = True Then
				
				' Both the static pressure option and the momentum mixing option take the upstream
				' angle. Only momentum mixing sets MomentumMixingLossUpstream to -1, VB's True.
				If OPT_UpstreamSpecialLoss_UseStaticPress.Checked Then
					.StaticBoundaryAngle = CSingle(TXT_AngleUpstream.Text, False, False)
					.MomentumMixingLossUpstream = 0
				Else
					If OPT_UpstreamSpecialLoss_UseMomentumMix.Checked Then
						.StaticBoundaryAngle = CSingle(TXT_AngleUpstream.Text, False, False)
						.MomentumMixingLossUpstream = -1
					Else
						.StaticBoundaryAngle = -1
						.MomentumMixingLossUpstream = 0
					End If
				End If
				
				' The downstream angle is read only when the checkbox is checked; every other
				' state leaves the -1 set above.
				Select Case CHK_UseStaticDownstream.CheckState
                    Case Is <> System.Windows.Forms.CheckState.Checked

                    Case Else
                        .StaticBoundaryAngleDownstream = CSingle(TXT_AngleDownstream.Text, False, False)
				End Select
			End If 
		End With ' Temp Pipe data
		
		' A change in the special condition is folded into GraphicsChange only after all fields
		' are transferred.
		If SpecialConditionChanged = -1 Then
			GraphicsChange = True
		End If
		
	End Sub
  '----------- END OF DATA CHECK ROUTINES -------------------------------------

  '--------------------------EVENT PROCEDURES-----------------------------------------------

  Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
    ' Tab changes are ignored while the form is still loading.
    If LoadFlag Then Exit Sub
    If TAB_Status.IsSelected Then UpdateStatusList()
    ' The equivalent lengths are refreshed only when the fittings tab is shown and the
    ' equivalent-length toggle is on. The Check*OnTab calls that follow run on every tab change.
    If TAB_FittingsAndLosses.IsSelected And TGL_ShowEquivLengths.IsOn Then Update_Pipe_EquivLengths_In_Form()
    CheckAdditionalLossesOnTab()
    CheckHeatTransferOnTab()
    CheckInsulationOnTab()
    CheckOptionalDataOnTab()
    CheckDesignAlertsOnTab()
    CheckFillingDrainingOnTab()
  End Sub

	''' <summary>
	''' Collapses the text selection when the friction value comes from the database and a material
	''' is selected.
	''' </summary>
	Private Sub TXT_Friction_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		If OPT_FrictionDatabase_Database.Checked And IsMSTSelected() Then
			TXT_Friction.SelectionLength = 0
		End If
	End Sub
	
	''' <summary>
	''' The flag stays set after the text changes, so the Leave handler runs DiaChngEffect again
	''' after validating.
	''' </summary>
	Private Sub TXT_InnerDiameter_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_InnerDiameter.TextChanged
		If EXE_Mode Then
            On Error Resume Next
		End If

        DiameterChangeFlag = True
        DiaChngEffect()

    End Sub
	
	''' <summary>
	''' Only reacts when CMB_Material has no entry past index 0 and the geometry index is 1 or 2. In
	''' those cases the hydraulic diameter comes from other inputs, and the message names those
	''' inputs for each geometry.
	''' </summary>
	Private Sub TXT_InnerDiameter_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TXT_InnerDiameter.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.AscW(eventArgs.KeyChar)
		Dim Message As System.Text.StringBuilder

		If EXE_Mode Then
			On Error Resume Next
		End If

		With TXT_InnerDiameter
            If CMB_Material.SelectedIndex > 0 Then
            Else
                If getGeometryIndex() = 1 Or getGeometryIndex() = 2 Then
                    Message = New System.Text.StringBuilder
                    Message.Append("The Hydraulic Diameter cannot be specfied directly. To determine the Hydraulic Diameter, enter the")
                    If getGeometryIndex() = 1 Then
                        Message.Append(" Outer Pipe ID and Inner Pipe OD.")
                    Else
                        Message.Append(" Flow Area and Wetted Perimeter.")
                    End If
                    ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
                    ' Setting the key to 0 and marking the event Handled below discards the typed
                    ' character. The box is then cleared, and the first non-cylinder Leave handler
                    ' is called to recompute the hydraulic diameter.
                    KeyAscii = CShort(0)
                    TXT_InnerDiameter.Text = ""
                    TXT_NonCylinder1_Leave(TXT_NonCylinder1, New System.EventArgs())
                End If
            End If
        End With

        ' The key code, possibly zeroed above, is written back to the event.
        eventArgs.KeyChar = Microsoft.VisualBasic.ChrW(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

	End Sub
	
	''' <summary>
	''' Diameter values must be 0 or more and have no maximum. For geometry 3, the tube and coil
	''' diameters are both converted to feet and compared; for example, a 2 ft tube against a 1.5 ft
	''' coil is rejected, as is an equal pair.
	''' </summary>
	Private Sub TXT_InnerDiameter_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim ErrMessage As String
		Dim HadError As Boolean

		If EXE_Mode Then
			On Error Resume Next
		End If

		Err.Clear()

        If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
            CheckParameterMagnitude(TXT_InnerDiameter, "Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, HadError, False, True, "")

            If HadError Then
                GoTo DataError
            Else
                If getGeometryIndex() = 3 And Not String.IsNullOrEmpty(TXT_NonCylinder1.Text) Then
                    If Convert_To_Feet(CMB_InnerDiameterUnits.Text) * CSingle(TXT_InnerDiameter.Text, False, False) >= Convert_To_Feet(CMB_NonCylinder1Units.Text) * CSingle(TXT_NonCylinder1.Text, False, False) Then
                        ErrMessage = "A tube diameter greater than a coil diameter is not physically meaningful. Please"
                        ErrMessage = ErrMessage & " select a tube diameter that is smaller than the coil diameter."
                        GoTo DataError
                    End If
                End If
            End If
        End If
        ' DiaChngEffect runs only on the success path, and only if the text changed since the flag
        ' was last cleared.
        If DiameterChangeFlag Then DiaChngEffect()

		Exit Sub 

	DataError: 

		' A message is shown here only when ErrMessage was filled in, which happens in the tube
		' and coil comparison.
		If Not String.IsNullOrEmpty(ErrMessage) Then
			ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
		End If

		With TXT_InnerDiameter
			' A negative entry is flipped to positive (-3 becomes 3); any other rejected value is
			' cleared. The box is then focused with its text selected.
			If CSingle(.Text, False, False) < 0 Then
                .Text = ToSTR(-CSingle(.Text, False, False))
            Else
				.Text = ""
			End If
			If .Enabled And .Visible Then .Focus()
			.SelectionStart = 0
			.SelectionLength = .Text.Length
		End With
		CloseFormFlag = False


	End Sub

	Private Sub TXT_InnerDiameter_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_InnerDiameter.MouseUp
		If EXE_Mode Then
			On Error Resume Next
		End If
		' Collapses the selection when a type is chosen in an enabled CMB_Type.
		If CMB_Type.SelectedIndex >= 0 And CMB_Type.Enabled Then
			TXT_InnerDiameter.SelectionLength = 0
		End If
    End Sub

	Private Sub TXT_NonCylinder1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		If EXE_Mode Then
			On Error Resume Next
		End If
		' Either non-cylinder dimension losing focus recomputes the hydraulic diameter from the
		' current entries.
		UpdateHydraulicDiameter()
	End Sub

	Private Sub TXT_NonCylinder2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		If EXE_Mode Then
			On Error Resume Next
		End If
		UpdateHydraulicDiameter()
	End Sub

    ''' <summary>
    ''' Message-box version of the pipe number check. An empty box is refilled with the current
    ''' number. A value is rejected when it is outside 1 to 99999 or when its tag is already in use
    ''' in another scenario.
    ''' </summary>
    Private Sub ChkPipeNum()
        Dim PrevSelection As Integer
        Dim ErrMessage As String
        Dim Result As System.Windows.Forms.DialogResult
        Dim AlreadyShownMsg As Boolean

        AlreadyShownMsg = False
        If String.IsNullOrEmpty(TXT_PipeNumber.Text) Then
            TXT_PipeNumber.Text = ToSTR(PipeObj(CurrentPipeIndex).Number)
        Else
            PrevSelection = CInteger(TXT_PipeNumber.Text, False)
            If Err.Number > 0 Then
                ErrMessage = "Only integers are allowed for pipe label numbers. Please select a new pipe label."
                TXT_PipeNumber_Leave_Error(True, ErrMessage)
            Else
                If CInteger(TXT_PipeNumber.Text, False) < 1 Or CInteger(TXT_PipeNumber.Text, False) > 99999 Then
                    ErrMessage = "All pipe numbers must be integers between 1 and " & (99999).ToString() & ". Please select a new pipe number."
                    TXT_PipeNumber_Leave_Error(True, ErrMessage)
                Else
                    ' The text is rewritten in normalized integer form before the uniqueness
                    ' checks.
                    TXT_PipeNumber.Text = ToSTR(CInteger(TXT_PipeNumber.Text, False))
                    ' Msgbox a warning or prevent someone from changing the pipe num if pipe num selected already exists
                    PrevSelection = CInteger(TXT_PipeNumber.Text, False)
                    If PrevSelection <> PipeObj(CurrentPipeIndex).Number Then
                        If ComponentData.PipeTagRegister.IsTagOKToUse(PrevSelection) = False Then
                            ErrMessage = "A pipe has already been assigned '" & TXT_PipeNumber.Text.Trim & _
                                   "' as a label number in one or more scenarios." & _
                                    vbNewLine & _
                                    "Please select one that is not currently being used."
                            TXT_PipeNumber_Leave_Error(True, ErrMessage)
                        Else
                            ' If the old number is used in a parent scenario, the user is asked
                            ' Yes/No with No as the default. Answering No restores the old number
                            ' without showing a second message.
                            If ComponentData.PipeTagRegister.IsTagUsedInAParentScenario(PipeObj(CurrentPipeIndex).Number) Then
                                ErrMessage = "This pipe exists in one or more parent scenarios. If you change the pipe " & _
                                    "number all pipe data will become permanently disconnected from the parent scenario." & _
                                    vbNewLine & vbNewLine & _
                                    "Do you want to change the pipe number here?"

                                Result = ShowMessage(ErrMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, 0)
                                If Result = System.Windows.Forms.DialogResult.No Then
                                    TXT_PipeNumber_Leave_Error(False)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first failing rule as text, or Nothing when the number is acceptable. An empty
    ''' box is allowed only in global edit mode. For example, "12a" fails parsing and "0" fails the
    ''' range check. Unlike ChkPipeNum, the parent scenario case returns a message instead of asking
    ''' a question.
    ''' </summary>
    Private Function ValidatePipeNum() As String
        Dim PrevSelection As Integer
        Dim ErrMessage As String
        Dim AlreadyShownMsg As Boolean

        AlreadyShownMsg = False
        If String.IsNullOrEmpty(TXT_PipeNumber.Text) Then
            If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then
                'This is allowed, even though the user must specifiy a number to actually change the pipe number
            Else
                Return "Pipe number is required."
            End If
        Else
            Dim Value As Integer
            If Not Integer.TryParse(TXT_PipeNumber.Text, Value) Then
                Return "Only integers are allowed for pipe label numbers. Please select a new pipe label."
            End If
            If Value < 1 OrElse Value > 99999 Then
                Return "All pipe numbers must be integers between 1 and " & (99999).ToString() & ". Please select a new pipe number."
            End If
            If Value <> PipeObj(CurrentPipeIndex).Number Then
                ' SHOULD ONLY HAPPEN IMMEDIATELY AFTER PROGRAM STARTS
                ' OR WHEN A SCENARIO IS ADDED
                ' SOME PIPES EXIST IN MULTIPLE SCENARIOS
                ' MAKE SURE OTHER SCENARIOS DO NOT HAVE SAME PIPE NUMBER
                If ComponentData.PipeTagRegister.IsTagOKToUse(Value) = False Then
                    Return "A pipe has already been assigned '" & TXT_PipeNumber.Text.Trim & _
                           "' as a label number in one or more scenarios."
                End If
                'WARN USER IF THIS PIPE IS DEFINED IN A PARENT SCENARIO
                If ComponentData.PipeTagRegister.IsTagUsedInAParentScenario(PipeObj(CurrentPipeIndex).Number) Then
                    Return "This pipe exists in one or more parent scenarios."
                End If
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Shows msg only when ShowMsg is set and msg is non-empty. It then restores the current pipe's
    ''' number, focuses the box and selects its whole text.
    ''' </summary>
    Private Sub TXT_PipeNumber_Leave_Error(ByVal ShowMsg As Boolean, Optional ByVal msg As String = "")
        ' The label number is the same as beginning label number error routine

        If ShowMsg Then
            If Not String.IsNullOrEmpty(msg) Then
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            End If
        End If

        With TXT_PipeNumber
            .Text = ToSTR(PipeObj(CurrentPipeIndex).Number)
            If .Enabled And .Visible Then .Focus()
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With
        CloseFormFlag = False

    End Sub

    Private Sub TXT_Friction_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim TestSingle As Single
        Dim ErrMessage As String

        With TXT_Friction

            ' An empty roughness box is accepted without any checks.
            If String.IsNullOrEmpty(.Text) Then Exit Sub

            If Not Single.TryParse(.Text, TestSingle) Then
                ErrMessage = "Only real numbers are allowed for pipe roughness values. Please enter a new roughness."
                TXT_Friction_Leave_Error(TestSingle, ErrMessage)
                Exit Sub
            Else
                .Text = ToSTR(CSingle(.Text, False, False))
            End If

            ' For friction type 4 (friction factors) and type 3 (Hazen-Williams), zero and
            ' negative values are rejected. Other types reject only negative values, so 0 passes.
            ' For example, -0.5 with type 3 gives the Hazen-Williams message, and the box becomes
            ' 0.5.
            If TestSingle <= 0 And CMB_FrictionType.RENVEVIAListSelectedValue() = 4 Then
                ErrMessage = "Negative or zero friction factor values are not accepted. Please enter a new friction factor that has a positive value."
                TXT_Friction_Leave_Error(TestSingle, ErrMessage)
            ElseIf TestSingle <= 0 And CMB_FrictionType.RENVEVIAListSelectedValue() = 3 Then
                ErrMessage = "Negative or zero Hazen-Williams factors factor values are not accepted. Please enter a new Hazen-Williams factor that has a positive value."
                TXT_Friction_Leave_Error(TestSingle, ErrMessage)
            ElseIf TestSingle < 0 Then
                ErrMessage = "Negative roughness values are not physically meaningful. Please select a new roughness value."
                TXT_Friction_Leave_Error(TestSingle, ErrMessage)
            End If
        End With

    End Sub

    ''' <summary>
    ''' A negative value is shown flipped to positive. Zero is cleared, and so is unparsable text,
    ''' because TryParse leaves TestSingle at 0 when it fails.
    ''' </summary>
    Private Sub TXT_Friction_Leave_Error(ByRef TestSingle As Single, ByVal msg As String)
        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

        With TXT_Friction
            If TestSingle < 0 Then
                .Text = ToSTR(-TestSingle)
            Else
                .Text = ""
            End If
            If .Enabled And .Visible Then .Focus()
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With
        CloseFormFlag = False
    End Sub

    Private Sub TXT_TotalLosses_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim Response As System.Windows.Forms.DialogResult
        Dim Message As String


        Try

            ' Tab, Shift, Ctrl, Alt and the function keys F1 to F16 (codes 112 to 127) pass
            ' through without touching the loss data.
            If KeyCode = System.Windows.Forms.Keys.Tab Or KeyCode = System.Windows.Forms.Keys.ShiftKey Or KeyCode = System.Windows.Forms.Keys.ControlKey Or KeyCode = System.Windows.Forms.Keys.Menu Or (KeyCode >= 112 And KeyCode <= 127) Then
                Exit Sub
            End If

            ' Special condition with previous entry of total K (user-entered K value)
            If LST_Summary.Items.Count = 2 Then
                If LST_Summary.RENVEVIAList(1).Name.Contains("Added K value") Then
                    LST_Summary.BindStart()
                    LST_Summary.BindEnd()

                    FormPipeObj.Losses = 0
                    FormPipeObj.PipeLossString = ""
                    TempLossDataString = ""

                    Exit Sub
                End If
            End If

            ' Any other detailed fittings prompt before typing. No suppresses the key, restores
            ' the stored total and clears CloseFormFlag; Yes resets the list and loss data the
            ' same way as above.
            If LST_Summary.Items.Count > 0 Then
                Message = "Detailed fitting & loss values currently exist. Do you want to discard those values?"
                Response = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

                If Response = System.Windows.Forms.DialogResult.No Then
                    KeyCode = 0
                    eventArgs.SuppressKeyPress = True
                    TXT_TotalK.Text = ToSTR(FormPipeObj.Losses)
                    CloseFormFlag = False
                    Exit Sub
                ElseIf Response = System.Windows.Forms.DialogResult.Yes Then
                    LST_Summary.BindStart()
                    LST_Summary.BindEnd()

                    FormPipeObj.Losses = 0
                    FormPipeObj.PipeLossString = ""
                    TempLossDataString = ""
                End If
            End If
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

    Private Sub TXT_TotalLosses_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim TestSingle As Single
        Dim ErrMessage As String

        ' An empty total is allowed. Otherwise the value must parse and be 0 or more; when valid,
        ' the text is rewritten in normalized form.
        If String.IsNullOrEmpty(TXT_TotalK.Text) = False Then
            If Single.TryParse(TXT_TotalK.Text, TestSingle) = False Then
                ErrMessage = "Only real numbers are allowed for loss factor values. Please enter a new loss factor."
                TXT_TotalLosses_Leave_Error(TestSingle, ErrMessage)
                Exit Sub
            Else
                TXT_TotalK.Text = ToSTR(TestSingle)
                If TestSingle < 0 Then
                    ErrMessage = "Negative loss factor values are not physically meaningful. Please select a loss factor that has a positive value."
                    TXT_TotalLosses_Leave_Error(TestSingle, ErrMessage)
                    Exit Sub
                End If
            End If
        End If

        ' With no detailed fittings and a positive total, a one-entry loss string is built: 800,
        ' 1, the value written by CDecimalWrite, and -1, separated by colons. TransferPipeData
        ' later copies this string into PipeLossString.
        If LST_Summary.Items.Count = 0 And CSingle(TXT_TotalK.Text, False, False) > 0 Then
            TempLossDataString = ToSTR(800) & ":" & "1" & ":" & CDecimalWrite(TXT_TotalK.Text) & ":" & "-1"

        End If
        CheckAdditionalLossesOnTab()
    End Sub

    ''' <summary>
    ''' A negative value is shown flipped to positive. Zero or unparsable input is cleared, and the
    ''' box is refocused with its text selected.
    ''' </summary>
    Private Sub TXT_TotalLosses_Leave_Error(ByRef TestSingle As Single, ByVal msg As String)
        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

        With TXT_TotalK
            If TestSingle < 0 Then
                .Text = ToSTR(-TestSingle)
            Else
                .Text = ""
            End If
            If .Enabled And .Visible Then .Focus()
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With
        CloseFormFlag = False
    End Sub
#End Region

    Private Sub TXT_Notes_Leave(sender As System.Object, e As System.EventArgs) Handles TXT_Notes.Leave
        ' Updates the notes tab to match the current notes text.
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub
End Class
