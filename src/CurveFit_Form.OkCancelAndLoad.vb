' Handles how the curve fit form opens and closes. Cancel closes with a Cancel result. Create
' clears the configuration data and sets the form up to enter new data. OK checks the grid and the
' data for the current usage, offers to fit and accept pending data, then closes with an OK
' result. PumpConfigDataStatus moves from editing to curve-done, and OK reads it to decide which
' prompt to show. mvarDontShowGraph is set around the calls OK makes to the fit and accept
' handlers, and LoadFlag stops UpdateEqn from running while it is set.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports DevExpress.XtraPrinting
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' DialogResult is set before Close so the code that opened the form reads Cancel, whether it
	''' was shown modally or checks the result afterwards.
	''' </summary>
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
	
	Private Sub BTN_Create_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Create.Click
		' The error handler is installed only in EXE_Mode; in any other mode an error in this
		' handler is not routed to UnexpectedErrorMsg.
		If EXE_Mode Then On Error GoTo ErrHandler

        ButtonFlash(False)
		If PumpConfigDataStatus = ConfigStatus.statusEditing Or PumpConfigDataStatus = ConfigStatus.statusCurveDone Then
		End If
        EnableTabs(True)

        ' Existing configurations are cleared before the raw data object is replaced, so no
        ' earlier configuration stays attached to the new data set.
        ClearPumpConfig()

        RawDataObj = Nothing
        ' A new RawDataSet sized to three Y groups replaces the old one. Setting the status to
        ' editing means a later OK will offer to fit the data.
        RawDataObj = New RawDataSet
        RawDataObj.ResetNumYGroups(3)
        PumpConfigDataStatus = ConfigStatus.statusEditing
        mvarCurrentConfig = 0

        mvarMaxGraphX = -1

		'Don't display shock loss with compressor map data
        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            ' A compressor map is entered by corrected speed, so the IGV angle controls are hidden
            ' and only the corrected speed combo is filled. Other types get the impeller diameter
            ' and RPM combos.
            CMB_IGV_Angle.Visible = False
            LBL_IGV_Angle.Visible = False
            FillComboCorrectedSpeed()
            If mvarConfigType = pumpconfigtype.configMultiple Then
				' With multiple configurations, focus moves to the first entry combo, but only
				' when that combo is both enabled and visible.
				If CMB_CorrectedSpeed.Enabled And CMB_CorrectedSpeed.Visible Then CMB_CorrectedSpeed.Focus()
			End If
		Else
            FillComboImpellerDia()
            FillComboRPM()
			If mvarConfigType = pumpconfigtype.configMultiple Then
				If CMB_RPM.Enabled And CMB_RPM.Visible Then CMB_RPM.Focus()
			End If
		End If
		
		Exit Sub
ErrHandler: 
		Call UnexpectedErrorMsg("BTN_Create_Click")
		
	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        'Test to see if grid data is completed.
        If GRDS_Invalid() Then
            Exit Sub
        End If

        If mvarFormUsageType = formusageEnum.formusagePump Then
            ' For pumps, when DataOnCloseOK fails the form stays open. The config data tab is
            ' brought forward unless it is already selected or the data is a compressor map.
            If Not DataOnCloseOK() Then
                If Not TAB_ConfigData.IsSelected Then
                    If PumpCompType <> pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                        TAB_Data.SelectedTab = TAB_ConfigData
                    End If
                End If
                Exit Sub
            End If
        ElseIf mvarFormUsageType = formusageEnum.formusageSolidProperties Then
            ' With constant solid properties the status is forced to curve-done and the data is
            ' accepted at once, skipping the fit step.
            If CHK_ConstantSolidProps.CheckState = CheckState.Checked Then
                PumpConfigDataStatus = ConfigStatus.statusCurveDone
                Call BTN_Accept_Click(BTN_Accept, New System.EventArgs())
            End If
        End If

        Dim Msg As String
        Dim Result As DialogResult

        ' With multiple configurations there are two cases. Data still in editing gets a Yes/No
        ' prompt, where No keeps the form open. Curve-done data gets Yes/No/Cancel, where No
        ' closes without accepting and Cancel keeps the form open.
        If mvarConfigType = pumpconfigtype.configMultiple Then
            If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                Msg = "The current data has not been curve fit yet. Do you want to curve fit and accept the data before continuing?"
                Result = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                If Result = Windows.Forms.DialogResult.Yes Then
                    ' The graph is suppressed while fitting and accepting from here, and the flag
                    ' is cleared again on every path out of this block.
                    mvarDontShowGraph = True
                    Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
                    ' If the status is still editing after the fit call, the fit did not finish,
                    ' so nothing is accepted and the form stays open.
                    If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                        mvarDontShowGraph = False
                        Exit Sub 'Didn't work. Probably because we are flow matching
                    End If
                    Call BTN_Accept_Click(BTN_Accept, New System.EventArgs())
                    mvarDontShowGraph = False
                ElseIf Result = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            ElseIf PumpConfigDataStatus = ConfigStatus.statusCurveDone Then
                Msg = "The current data has not been accepted yet. Do you want to accept the data before continuing?"
                Result = ShowMessage(Msg, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, Me)
                If Result = Windows.Forms.DialogResult.Yes Then
                    Call BTN_Accept_Click(BTN_Accept, New System.EventArgs())
                    ' For compressor maps, DataOnCloseOK runs again after accepting, so the newly
                    ' accepted configuration is included in the map-type check.
                    If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                        If Not (DataOnCloseOK()) Then
                            Exit Sub
                        End If
                    End If
                ElseIf Result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
        Else
            ' With a single configuration, XY interpolation needs no fit, so the raw points are
            ' accepted directly. Other fit types prompt only while the status is still editing;
            ' curve-done data goes straight on.
            If getCurveType() = curvefittypeEnums.curvefittypeXYInterpolation Then
                mvarDontShowGraph = True
                'Accept the raw XY data so that the performance selection can be made
                Call BTN_Accept_Click(BTN_Accept, New System.EventArgs())
                mvarDontShowGraph = False
            Else
                If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                    Msg = "The current data has not been curve fit yet. Do you want to curve fit the data and continue?"
                    Result = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                    If Result = Windows.Forms.DialogResult.Yes Then
                        mvarDontShowGraph = True
                        Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
                        If PumpConfigDataStatus = ConfigStatus.statusEditing Then
                            mvarDontShowGraph = False
                            Exit Sub 'Didn't work. Probably because we are flow matching
                        End If
                        Call BTN_Accept_Click(BTN_Accept, New System.EventArgs())
                        mvarDontShowGraph = False
                    ElseIf Result = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' These are the last checks for each usage. For fluid, insulation and pipe data, an
        ' incomplete set keeps the form open; for pumps, the other pump data is transferred before
        ' closing.
        Select Case mvarFormUsageType
            Case formusageEnum.formusagePump
                TransferOtherPumpData()
            Case formusageEnum.formusageFluidProperties
                If Not CheckFluidPropsComplete() Then
                    Exit Sub
                End If
            Case formusageEnum.formusageInsulationProperties
                If Not CheckInsulationPropsComplete() Then
                    Exit Sub
                End If
            Case formusageEnum.formusagePipeProperties
                If Not CheckMaterialPropsComplete() Then
                    Exit Sub
                End If
            Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageHexHeatRate, formusageEnum.formusageReliefValve, formusageEnum.formusageSpecialValve, formusageEnum.formusageHexOverallHeatTransferCoefficient
                'DO NOTHING
            Case formusageEnum.formusageSolidProperties
                'DO NOTHING
        End Select

        ' OK is reached only after every check above has passed.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
	
    Private Function DataOnCloseOK() As Boolean
        ' The function returns False exactly when Dummy ends up True. Dummy is set here on a
        ' map-type mismatch and is also passed to each CheckParameterMagnitude call.
        Dim Dummy As Boolean
        Dim i As GlobalDeclarations.CompressorMapTypeEnum
        Dim j As Integer
        Dim Msg As String

        ' POR is checked only when at least one of its two fields has text. The two branches
        ' differ only in the eighth argument, which is True when one field of the pair is blank.
        If (Me.TXT_PORHigh.Text.Length > 0 And Me.TXT_PORLow.Text.Length = 0) Or (Me.TXT_PORLow.Text.Length > 0 And Me.TXT_PORHigh.Text.Length = 0) Then
            'Low
            CommonControls.CheckParameterMagnitude(Me.TXT_PORLow, "Low POR", 0.0, 1, 100, 1, Dummy, True, True, "")
            'High
            CommonControls.CheckParameterMagnitude(Me.TXT_PORHigh, "High POR", 100, 1, 0.0, 2, Dummy, True, True, "")
        ElseIf (Me.TXT_PORHigh.Text.Length > 0 And Me.TXT_PORLow.Text.Length > 0) Then
            'Low
            CommonControls.CheckParameterMagnitude(Me.TXT_PORLow, "Low POR", 0.0, 1, 100, 1, Dummy, False, True, "")
            'High
            CommonControls.CheckParameterMagnitude(Me.TXT_PORHigh, "High POR", 100, 1, 0.0, 2, Dummy, False, True, "")
        End If


        'Two situations to cover here
        'High AOR is typed in, low AOR is not, issue warning
        'Low AOR is typed in, high AOR is not, issue warning

        If (Me.TXT_AORLowFlowFullSpeed.Text.Length > 0 And Me.TXT_AORHighFlowFullSpeed.Text.Length = 0) Or (Me.TXT_AORHighFlowFullSpeed.Text.Length > 0 And Me.TXT_AORLowFlowFullSpeed.Text.Length = 0) Then
            ' When either AOR full-speed field has text, both fields are checked with the same
            ' arguments; when both are blank, nothing is checked.
            CommonControls.CheckParameterMagnitude(Me.TXT_AORLowFlowFullSpeed, "AOR Low Flow Full Speed", 0.0, 1, 0.0, 2, Dummy, False, True, "")
            CommonControls.CheckParameterMagnitude(Me.TXT_AORHighFlowFullSpeed, "AOR High Flow Full Speed", 0, 1, 0.0, 2, Dummy, False, True, "")
        ElseIf (Me.TXT_AORLowFlowFullSpeed.Text.Length > 0 And Me.TXT_AORHighFlowFullSpeed.Text.Length > 0) Then
            CommonControls.CheckParameterMagnitude(Me.TXT_AORLowFlowFullSpeed, "AOR Low Flow Full Speed", 0.0, 1, 0.0, 2, Dummy, False, True, "")
            CommonControls.CheckParameterMagnitude(Me.TXT_AORHighFlowFullSpeed, "AOR High Flow Full Speed", 0, 1, 0.0, 2, Dummy, False, True, "")
        End If

        If (Me.TXT_AORLowFlowMinSpeed.Text.Length > 0 And Me.TXT_AORHighFlowMinSpeed.Text.Length = 0) Or (Me.TXT_AORHighFlowMinSpeed.Text.Length > 0 And Me.TXT_AORLowFlowMinSpeed.Text.Length = 0) Then
            ' The minimum-speed AOR pair follows the same rule as the full-speed pair.
            CommonControls.CheckParameterMagnitude(Me.TXT_AORLowFlowMinSpeed, "AOR Low Flow Minimum Speed", 0.0, 1, 0.0, 2, Dummy, False, True, "")
            CommonControls.CheckParameterMagnitude(Me.TXT_AORHighFlowMinSpeed, "AOR High Flow Minimum Speed", 0.0, 1, 0.0, 2, Dummy, False, True, "")

        ElseIf (Me.TXT_AORLowFlowMinSpeed.Text.Length > 0 And Me.TXT_AORHighFlowMinSpeed.Text.Length > 0) Then
            CommonControls.CheckParameterMagnitude(Me.TXT_AORLowFlowMinSpeed, "AOR Low Flow Minimum Speed", 0.0, 1, 0.0, 2, Dummy, False, True, "")
            CommonControls.CheckParameterMagnitude(Me.TXT_AORHighFlowMinSpeed, "AOR High Flow Minimum Speed", 0.0, 1, 0.0, 2, Dummy, False, True, "")
        End If


        ' Every configuration from index 2 onward is compared with configuration 1's map type. The
        ' first mismatch shows one message and stops the loop; with one or zero configurations
        ' there is nothing to compare.
        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then 'Check that all data is the same type of compressor map
            If mvarNumPumpConfigs > 0 Then
                i = mvarPumpConfig(1).CompressorMapType
                For j = 2 To mvarNumPumpConfigs
                    If mvarPumpConfig(j).CompressorMapType <> i Then
                        Dummy = True 'The map types do not match. This is invalid. Return false.
                        Msg = "All compressor curves must be the same flow and speed type."
                        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit For
                    End If
                Next j
            End If
        End If


        If Dummy Then
            Return False
        Else
            Return True
        End If

	End Function
	
	Private Sub CurveFitConfigurationForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The EnterToCloseForm preference decides whether pressing Enter triggers the OK button.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_OK ' In .Net how to set the enter key to close the form is to set the 'form acceptbutton' control property or with code!
        Else
            Me.AcceptButton = Nothing
        End If

        ' SetFonts runs before the error handler is installed, so an error it raises is not routed
        ' to ErrHandler.
        Call SetFonts(Me)
        If EXE_Mode Then On Error GoTo ErrHandler
        GraphHasBeenCustomizedHere = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
ErrHandler:
        Call UnexpectedErrorMsg("CurveFitConfigurationForm_Load")

        LoadFlag = False
    End Sub
	
	Private Function GRDS_Invalid() As Boolean
		' The result starts as False and is passed to CheckGRD_Data. Whatever value it holds after
		' that call is what BTN_OK uses to decide whether to stop.
		GRDS_Invalid = False
		'Test to see if grid data is completed.
		Call CheckGRD_Data(GRDS_Invalid)
	End Function
	
	
	Private Sub UpdateEqn()
        ' While LoadFlag is set, the equation image is left unchanged.
        If LoadFlag Then Exit Sub

        Select Case mvarFormUsageType
            Case formusageEnum.formusagePump, formusageEnum.formusageNonPumpJct, formusageEnum.formusageReliefValve
                ' Column 2's data type picks the equation. Variable K always uses the variable-K
                ' fit type instead of the listed selection. Cv and Kv move the pressure type into
                ' the first slot and pass the literal codes 4 and 5 in the second. Every branch
                ' parses the curve order from the combo text.
                If ColDataType(2) = colDataTypeEnum.colDataTypeKVariable Then
                    Call LoadEqnImage(FlowType, PressureType, curvefittypeEnums.curvefittypeVariableK, CInteger(CMB_CurveOrder.Text, False), False, IMG_Equation)
                ElseIf ColDataType(2) = colDataTypeEnum.colDataTypeCvVariable Then
                    Call LoadEqnImage(PressureType, 4, CType(LST_CurveFitType.SelectedItem, AFTListItem).Value, CInteger(CMB_CurveOrder.Text, False), False, IMG_Equation)
                ElseIf ColDataType(2) = colDataTypeEnum.colDataTypeKvVariable Then
                    Call LoadEqnImage(PressureType, 5, CType(LST_CurveFitType.SelectedItem, AFTListItem).Value, CInteger(CMB_CurveOrder.Text, False), False, IMG_Equation)
                Else
                    Call LoadEqnImage(FlowType, PressureType, CType(LST_CurveFitType.SelectedItem, AFTListItem).Value, CInteger(CMB_CurveOrder.Text, False), False, IMG_Equation)
                End If
            Case formusageEnum.formusageHexHeatRate
                ' Heat rate and overall heat transfer coefficient keep the flow type and pass the
                ' literal codes 6 and 7 in place of a pressure type.
                LoadEqnImage(FlowType, 6, CType(LST_CurveFitType.SelectedItem, AFTListItem).Value, CInteger(CMB_CurveOrder.Text, False), False, IMG_Equation)
            Case formusageEnum.formusageHexOverallHeatTransferCoefficient
                LoadEqnImage(FlowType, 7, CType(LST_CurveFitType.SelectedItem, AFTListItem).Value, CInteger(CMB_CurveOrder.Text, False), False, IMG_Equation)
            Case Else
                IMG_Equation.Visible = False ' no equation for viscosity and density despite being the same type of curve fit
        End Select

    End Sub
	
	
End Class
