' Builds and fills parts of the tank junction form. It labels the two transient data grids and
' seeds their time-zero row, and it fills pipe-grid loss coefficients from each row's loss type.
' It also routes grid context-menu commands to shared helpers, stores the cost option on the tank
' object, and arranges the controls for the running application. The transient headers read the
' reservoir-model and absolute/relative option buttons, so they match those choices only as of the
' last call. Text compare mode makes the string Select Case matches here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On


Partial Friend Class Tank_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iCommonJunctionTransientform

	''' <summary>
	''' Control fields are declared WithEvents so that handlers can attach with Handles clauses.
	''' ArrangeForm moves, relabels, hides or removes them, and the transient routines read their
	''' checked state.
	''' </summary>
	Public WithEvents TAB_Sizing As CodeBase.RENVEVIATabPage
	Public WithEvents FRM_Sizing As System.Windows.Forms.GroupBox
	Public WithEvents OPT_IncludeCost_All As System.Windows.Forms.RadioButton
	Public WithEvents OPT_IncludeCost_CostReportOnly As System.Windows.Forms.RadioButton
	Public WithEvents OPT_IncludeCost_DoNotInclude As System.Windows.Forms.RadioButton
	Public WithEvents LST_CostsInfo As RENVEVIAListBox
	Public WithEvents FRM_Display As System.Windows.Forms.GroupBox
	Public WithEvents FRM_Design As System.Windows.Forms.GroupBox
	Public WithEvents FRM_Icon As System.Windows.Forms.GroupBox
	Public WithEvents FRM_TransientData As System.Windows.Forms.GroupBox
	Public WithEvents OPT_AbsoluteTransient_Relative As System.Windows.Forms.RadioButton
	Public WithEvents OPT_AbsoluteTransient_Absolute As System.Windows.Forms.RadioButton
	Public WithEvents TAB_TransientData As CodeBase.RENVEVIATab
	Public WithEvents TAB_TransientData_FirstTransient As CodeBase.RENVEVIATabPage

	Private Sub LoadTransientGridHeaders()
		'If the program is not running XTS return
		If Not XTSEnabled Then
			Exit Sub
		End If

		Dim CurRow, GridCount As Integer
		Dim Grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		' The same header setup runs on both transient grids. Index 0 picks the first grid and
		' index 1 picks the second.
		For GridCount = 0 To 1
			If GridCount = 0 Then
				Grd = GRD_TransientData_FirstTransient
			ElseIf GridCount = 1 Then
				Grd = GRD_TransientData_SecondTransient
			End If
			'expand the rows
			SetGridMaxRows(Grd, 1)
			With Grd
				'set the columns
				.Cols = 4
				.set_TextMatrix(0, 0, "Data" & vbCrLf & "Point")
				' The time unit is looked up from the preferred-units slot 24 and shown in the
				' header.
				.set_TextMatrix(0, 1, "Time" & vbCrLf & "(" & GetCustomDisplayUnit(24, ParameterData.PreferredUnits(24)) & ")")
				' Absolute headers take their units from the matching unit combo boxes. Relative
				' headers show percent of steady state instead. If neither reservoir option is
				' checked, columns 2 and 3 keep whatever header text they already had.
				If OPT_ReservoirModel_InfiniteReservoir.Checked Then
					If OPT_AbsoluteTransient_Absolute.Checked Then
						.set_TextMatrix(0, 2, "Tank" & vbCrLf & "Pressure" & vbCrLf & "(" & CMB_TankPressureUnits.RENVEVIAListSelectedNameDisplayText() & ")")
						.set_TextMatrix(0, 3, "Tank" & vbCrLf & "Temperature" & vbCrLf & "(" & CMB_TankTemperatureUnits.RENVEVIAListSelectedNameDisplayText() & ")")

					Else
						.set_TextMatrix(0, 2, "% Tank" & vbCrLf & "Pressure" & vbCrLf & "of Steady State")
						.set_TextMatrix(0, 3, "% Tank" & vbCrLf & "Temperature" & vbCrLf & "of Steady State")

					End If
				ElseIf OPT_ReservoirModel_FiniteClosed.Checked Then
					If OPT_AbsoluteTransient_Absolute.Checked Then
						.set_TextMatrix(0, 2, "External Heat Added" & vbCrLf & "(" & CMB_HeatUnits.RENVEVIAListSelectedNameDisplayText() & ")")
						.set_TextMatrix(0, 3, "Volume" & vbCrLf & "(" & CMB_InitialVolumeUnits.RENVEVIAListSelectedNameDisplayText() & ")")

					Else
						.set_TextMatrix(0, 2, "% Tank" & vbCrLf & "Pressure" & vbCrLf & "of Steady State")
						.set_TextMatrix(0, 3, "% Tank" & vbCrLf & "Temperature" & vbCrLf & "of Steady State")

					End If
				End If
				' Numbers every data row from 1 up to Rows-1. This restores the numbering after a
				' clear, because the clear command calls this routine again.
				For CurRow = 1 To .Rows - 1
					.set_TextMatrix(CurRow, 0, ToSTR(CurRow))
				Next
				'set the alignment
				.set_FixedAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
				.set_FixedAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
				.set_FixedAlignment(2, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
				.set_FixedAlignment(3, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)

				'number alignment
				.set_ColAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
				.set_ColAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)
				.set_ColAlignment(2, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)
				.set_ColAlignment(3, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)

			End With
		Next
		SizeGridGenericTopBottomRowsOnly(GRD_TransientData_FirstTransient, 10, 0)
		SizeGridGenericTopBottomRowsOnly(GRD_TransientData_SecondTransient, 10, 0)

		' Infinite-reservoir headers always run to three lines (for example "Tank / Pressure /
		' (unit)"), so row 0 is made taller for that model.
		If OPT_ReservoirModel_InfiniteReservoir.Checked Then
			GRD_TransientData_FirstTransient.set_RowHeight(0, 45)
			GRD_TransientData_SecondTransient.set_RowHeight(0, 45)
		End If
		' Only the first transient grid gets its time-zero row seeded.
		LoadTransientFirstRow(GRD_TransientData_FirstTransient)
	End Sub
	''' <summary>
	''' Writes row 1 as the transient's starting point at time zero. It does nothing while the form
	''' is loading or when the transient is not started by time.
	''' </summary>
	Private Sub LoadTransientFirstRow(ByVal GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
		If LoadFlag Then Exit Sub
		If OPT_StartTransient_Time.Checked = False Then Exit Sub
		With GRD
			'first do the gray
			.set_Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 2, System.Drawing.SystemColors.Control)
			.set_Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, .Cols - 1, System.Drawing.SystemColors.Control)
			.set_TextMatrix(1, 1, "0")
			' Absolute infinite mode copies the tank pressure and temperature text boxes. Absolute
			' finite mode uses zero heat and the initial volume. Any non-numeric text shows as
			' "Undefined". Relative mode starts both values at 100 percent. If neither mode is
			' checked, only the time cell is written.
			If OPT_AbsoluteTransient_Absolute.Checked Then
				If OPT_ReservoirModel_InfiniteReservoir.Checked Then
					If IsNumeric(TXT_TankPressure.Text) Then
						.set_TextMatrix(1, 2, TXT_TankPressure.Text)
					Else
						.set_TextMatrix(1, 2, "Undefined")
					End If
					If IsNumeric(TXT_TankTemperature.Text) Then
						.set_TextMatrix(1, 3, TXT_TankTemperature.Text)
					Else
						.set_TextMatrix(1, 3, "Undefined")
					End If
				Else
					.set_TextMatrix(1, 2, "0")
					If IsNumeric(TXT_InitialVolume.Text) Then
						.set_TextMatrix(1, 3, TXT_InitialVolume.Text)
					Else
						.set_TextMatrix(1, 3, "Undefined")
					End If
				End If
			ElseIf OPT_AbsoluteTransient_Relative.Checked Then
				.set_TextMatrix(1, 2, "100")
				.set_TextMatrix(1, 3, "100")
			End If
		End With
	End Sub
	Private Sub UpdateChempak()
	End Sub
	Private Sub CheckForPipeDepths()
		Dim Found As Boolean = False
	End Sub
	''' <summary>
	''' Fills columns 3 to 5 of one pipe-grid row from its loss type. The type comes from
	''' NewTypeIndex when that is given; otherwise, at the default of -1, it is read from column 2.
	''' Row 0 is the header and is skipped.
	''' </summary>
	Private Sub FillGridValuesBasedOnType(ByRef LocalRow As Integer, Optional ByRef NewTypeIndex As Integer = -1)
		' In EXE mode any runtime error here is passed over and execution continues with the next
		' statement.
		If EXE_Mode Then
			On Error Resume Next
		End If
		Dim LossType As Integer
		Dim RDValue As Single
		With GRD_PipeData
			If LocalRow > 0 Then
				If NewTypeIndex = -1 Then
					LossType = GetLossTypeForRow(LocalRow)
				Else
					LossType = NewTypeIndex
				End If
				' Column 4 (inflow coefficient): Custom keeps the tank object's stored value,
				' Sharp and Round default to 0.5, and Reentrant defaults to 0.78.
				Select Case LossType
					Case 0
						.set_TextMatrix(LocalRow, 4, ToSTR(FormJctObj.JTank.K_In(LocalRow)))
					Case 1, 2
						.set_TextMatrix(LocalRow, 4, CDecimalRead("0.5"))
					Case 3
						.set_TextMatrix(LocalRow, 4, CDecimalRead("0.78"))
				End Select
				' Column 5 (outflow coefficient) is the stored value for Custom and 1.0 for every
				' other type.
				If LossType = 0 Then
					.set_TextMatrix(LocalRow, 5, ToSTR(FormJctObj.JTank.K_Out(LocalRow)))
				Else
					.set_TextMatrix(LocalRow, 5, CDecimalRead("1.0"))
				End If
				' For Round, column 3 takes the stored R_D value. Column 4 is then recomputed from
				' it by RoundLoss, which replaces the 0.5 written above, and is shown with up to
				' four decimals.
				If LossType = 2 Then
					.set_TextMatrix(LocalRow, 3, ToSTR(FormJctObj.JTank.R_D(LocalRow)))
					RDValue = CSingle(.get_TextMatrix(LocalRow, 3), False, False)
					.set_TextMatrix(LocalRow, 4, RoundLoss(RDValue).ToString("0.####"))
				Else
					.set_TextMatrix(LocalRow, 3, "N/A")
				End If
				' Round is the only type with an editable column 3, so the cursor is moved there
				' and the grid takes focus, but only when it can accept it.
				If LossType = 2 Then
					.Col = 3
				End If
				If LossType = 2 And .Enabled And .Visible Then
					.Focus()
				End If
			End If
		End With
	End Sub
	''' <summary>
	''' Maps the type text in column 2 to a loss-type index. Text that matches none of the cases
	''' falls through to Integer's default of 0, so it is handled as Custom.
	''' </summary>
	Private Function GetLossTypeForRow(ByRef LocalRow As Integer) As Integer
		Dim LossType As Integer
		Select Case GRD_PipeData.get_TextMatrix(LocalRow, 2)
			Case "Sharp"
				LossType = 1
			Case "Round"
				LossType = 2
			Case "Reentrant"
				LossType = 3
			Case "Custom"
				LossType = 0
		End Select
		Return LossType
	End Function
	Private Sub GRD_PipeData_ComboCloseUp(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.ComboCloseUp
	End Sub
	''' <summary>
	''' Applies a context-menu command to the grid under the menu. That is the tank volume grid on
	''' the pipe-depth tab; otherwise it is whichever transient grid is visible, with the second
	''' grid as the fallback.
	''' </summary>
	Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
		Me.Cursor = Cursors.WaitCursor
		Dim Grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		If TAB_Specs.SelectedTab Is TAB_PipeDepthAndLossCoefficiencts Then
			Grd = GRD_TankVolume
		ElseIf GRD_TransientData_FirstTransient.Visible Then
			Grd = GRD_TransientData_FirstTransient
		Else
			Grd = GRD_TransientData_SecondTransient
		End If
		' The menu is hidden before the command runs, so dialogs opened by the import, time-offset
		' or max-points commands do not appear under it.
		mEditGrid.Hide()
		Select Case e.ClickedItem.Name
			Case mPaste.Name
				SpecWindowPasteMultipliers(Grd, False)
			Case mClear.Name
				' Clears only the text of the scrollable cells. On the transient tab the headers
				' are then rebuilt, which puts back the row numbers and the seeded time-zero row.
				ClearGridGeneralized(Grd, 0, C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearScrollable, C1.Win.C1FlexGrid.Classic.ClearWhatSettings.flexClearText)
				If TAB_Specs.SelectedTab Is TAB_PipeDepthAndLossCoefficiencts Then
				ElseIf TAB_Specs.SelectedTab Is TAB_Transient Then
					LoadTransientGridHeaders()
				End If
			Case mImport.Name
				SpecWindowImportMultipliers(Grd, 0, False)
			Case mCopy.Name
				SpecWindowCopyMultipliers(Grd, False, False)
			Case mAddTime.Name
				SpecWindowAddTimeOffset(Grd, Me)
			Case mChangeMaxDataPoints.Name
				ChangeMaxAllowedDataPoints(Grd, Me)
		End Select
		Me.Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Copies the cost option onto the tank object: do-not-include gives 0, report-only gives 2 and
	''' all gives 3. If no option is checked, OptimizeFlag keeps its current value.
	''' </summary>
	Private Sub TransferOptimizationData()
		If EXE_Mode Then
			On Error Resume Next
		End If
		With FormJctObj.JTank
			If OPT_IncludeCost_DoNotInclude.Checked Then
				.OptimizeFlag = 0
			ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
				.OptimizeFlag = 2
			ElseIf OPT_IncludeCost_All.Checked Then
				.OptimizeFlag = 3
			End If
		End With
	End Sub
	Public Sub ArrangeForm()
		SetFormStyles(Me, 0)
		TAB_TankModel.Visible = True
		' The reservoir-model tab is removed, and for the transient layouts its two option buttons
		' are moved into the tank-model frame instead.
		TAB_Specs.TabPages.Remove(TAB_ReservoirModel)
		LBL_ZeroDepthMessage.Visible = False
		TAB_PipeDepthAndLossCoefficiencts.Text = "Loss Coefficient&s"
		Dim Result As Integer
		' With app number 6 and no XTS, the heat-type options and the whole transient tank panel
		' are hidden.
		If GetAppNumber() = 6 AndAlso Not XTSEnabled Then
			OPT_HeatType_Temperature.Visible = False
			OPT_HeatType_Enthalpy.Visible = False
			PNL_TransientTank.Visible = False
		End If
		' Transient layout, used for app number 20 and for app number 6 with XTS. Adding a control
		' to another container's Controls moves it there, so the reservoir options and fluid
		' controls change parent.
		If GetAppNumber() = 20 OrElse (GetAppNumber() = 6 AndAlso XTSEnabled) Then
			FRM_TankModel.Controls.Add(OPT_ReservoirModel_InfiniteReservoir)
			OPT_ReservoirModel_InfiniteReservoir.Text = "Infinite"
			OPT_ReservoirModel_InfiniteReservoir.Location = New System.Drawing.Point(11, 17)
			FRM_TankModel.Controls.Add(OPT_ReservoirModel_FiniteClosed)
			OPT_ReservoirModel_FiniteClosed.Text = "Finite"
			OPT_ReservoirModel_FiniteClosed.Location = New System.Drawing.Point(11, 38)
			FRM_TankModel.Width = 385
			If GetAppNumber() = 20 Then
				FRM_TankModel.Height = 62
				LBL_TankFluid.Visible = False
				CMB_TankFluid.Visible = False
			ElseIf GetAppNumber() = 6 Then
				FRM_TankModel.Height = 90
				FRM_TankModel.Controls.Add(LBL_TankFluid)
				FRM_TankModel.Controls.Add(CMB_TankFluid)
				LBL_TankFluid.Visible = True
				CMB_TankFluid.Visible = True
				LBL_TankFluid.Left = 27
				LBL_TankFluid.Top = OPT_ReservoirModel_FiniteClosed.Bottom + 6
				CMB_TankFluid.Top = LBL_TankFluid.Top - 2
			End If
			PNL_TransientTank.Location = New System.Drawing.Point(10, 10)
			PNL_TransientTank.Visible = True
			PNL_TransientTank.Height = 400
			PNL_TransientTank.Width = 400
			PNL_TransientTank.Controls.Add(FRM_TankConditions)
			' Frames are stacked: each one is placed 5 pixels below the Bottom of the one above.
			' Each frame's height must therefore be set before the next frame's Top is computed.
			FRM_TankConditions.Top = FRM_TankModel.Bottom + 5
			FRM_TankConditions.Left = FRM_TankModel.Left
			FRM_TankConditions.Width = FRM_TankModel.Width
			' App number 20 offers the temperature/enthalpy heat-type options and hides the
			' temperature label. App number 6 shows the temperature label with its own row and
			' hides the heat-type options.
			If GetAppNumber() = 20 Then
				FRM_TankConditions.Height = 87
				LBL_TankTemperature.Visible = False
				OPT_HeatType_Temperature.Visible = True
				OPT_HeatType_Enthalpy.Visible = True
				LBL_TankPressure.Top = 20
				TXT_TankPressure.Left = 100
				TXT_TankPressure.Top = LBL_TankPressure.Top - 2
				CMB_TankPressureUnits.Top = TXT_TankPressure.Top
				CMB_TankPressureUnits.Left = TXT_TankPressure.Right + 8
				OPT_HeatType_Temperature.Top = LBL_TankPressure.Bottom + 8
				OPT_HeatType_Enthalpy.Top = OPT_HeatType_Temperature.Bottom + 5
				OPT_HeatType_Temperature.Left = 10
				OPT_HeatType_Enthalpy.Left = OPT_HeatType_Temperature.Left
				TXT_TankTemperature.Top = TXT_TankPressure.Bottom + 15
				TXT_TankTemperature.Left = TXT_TankPressure.Left
				CMB_TankTemperatureUnits.Top = TXT_TankTemperature.Top
				CMB_TankTemperatureUnits.Left = CMB_TankPressureUnits.Left
				LBL_TankPressure.Left = OPT_HeatType_Temperature.Left + 35
			ElseIf GetAppNumber() = 6 Then
				FRM_TankConditions.Height = 71
				LBL_TankTemperature.Visible = True
				OPT_HeatType_Temperature.Visible = False
				OPT_HeatType_Enthalpy.Visible = False
				LBL_TankPressure.Width += 40
				LBL_TankPressure.Top = 20
				LBL_TankPressure.Left = 10
				TXT_TankPressure.Top = LBL_TankPressure.Top - 2
				CMB_TankPressureUnits.Top = TXT_TankPressure.Top
				CMB_TankPressureUnits.Left = TXT_TankPressure.Right + 8
				LBL_TankTemperature.Width += 30
				LBL_TankTemperature.Top = LBL_TankPressure.Bottom + 11
				LBL_TankTemperature.Left = LBL_TankPressure.Left
				TXT_TankTemperature.Top = LBL_TankTemperature.Top - 2
				TXT_TankTemperature.Left = TXT_TankPressure.Left
				CMB_TankTemperatureUnits.Top = TXT_TankTemperature.Top
				CMB_TankTemperatureUnits.Left = CMB_TankPressureUnits.Left
			End If
			FRM_FiniteTankParameters.Top = FRM_TankConditions.Bottom + 5
			FRM_FiniteTankParameters.Left = FRM_TankConditions.Left
			FRM_FiniteTankParameters.Height = 205
			FRM_FiniteTankParameters.Width = FRM_TankConditions.Width
			FRM_InitialConditions.Width = FRM_FiniteTankParameters.Width - 12
			LBL_InitialVolume.Text = "Fixed Volume:"
			FRM_ThermodynamicProcess.Height = 85
			FRM_ThermodynamicProcess.Width = FRM_InitialConditions.Width
			If GetAppNumber() = 6 Then
				LBL_TransientType.Visible = False
				CMB_TransientModel.Visible = False
				' With the transient-type row hidden, the frames below it move up 21 pixels to
				' close the gap.
				FRM_ApplyTransient.Top = FRM_ApplyTransient.Top - 21
				FRM_Event.Top = FRM_Event.Top - 21
				FRM_TransientData.Top = FRM_TransientData.Top - 21
			End If
			TAB_PipeDepthAndLossCoefficiencts.TabVisible = False
			TAB_Transient.TabVisible = True
			FRM_Design.Visible = False
			FRM_Icon.Location = FRM_Design.Location
			LBL_LayersInfoHelp.Top = FRM_Icon.Bottom + 10
			FRM_Design.Visible = False
			If GetAppNumber() = 20 Then FRM_TransientAccuracy.Visible = True
			TAB_Sizing.TabVisible = False
		End If
		FRM_Elevation.Visible = True
		FRM_DepthType.Visible = False
		FRM_VariableTankDiagram.Visible = False
		CMB_PipeDepthUnits.Visible = False
		LBL_PipeDepthUnits.Visible = False
		TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
		TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green
		TAB_TransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
		TAB_TransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green
		LBL_HeatUnits.Visible = False
		CMB_HeatUnits.Visible = False
		' This runs after the layout block above, so without XTS it overrides the earlier
		' TabVisible = True.
		If Not XTSEnabled Then TAB_Transient.TabVisible = False
		FRM_TransientData.Height = 405
		FRM_Event.Height = 338
		TAB_TransientData.Left = 10
		TAB_TransientData.Width = 335
		GRD_TransientData_FirstTransient.Width = 320
		GRD_TransientData_SecondTransient.Width = 320
		' When no automated sizing is used, full-cost mode keeps the tab as a two-option "Cost"
		' page and shrinks the frame by the hidden option's 20 pixels. Any other mode removes the
		' tab.
		If Not IsAutomatedSizingUsedAny() Then
			If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
				TAB_Sizing.Text = "Cost"
				OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
				OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
				OPT_IncludeCost_All.Visible = False
				FRM_Sizing.Height = FRM_Sizing.Height - 20
				FRM_Sizing.Text = "Cost Report"
			Else
				TAB_Specs.TabPages.Remove(TAB_Sizing)
			End If
		Else
			TAB_Sizing.TabVisible = False
		End If
		' Sets a tab stop at 50 so that the columns of the cost list line up.
		Result = SetTabStopsInRENVEVIAListBox(LST_CostsInfo, New Integer() {50})
		' At complexity level 100 or above, the design-alerts and sizing tabs are hidden, and the
		' icon frame moves to 7 pixels below the display frame into the space the design frame
		' used.
		If Not (ComplexityLevel < 100) Then
			TAB_DesignAlerts.TabVisible = False
			TAB_Sizing.TabVisible = False
			FRM_Design.Visible = False
			FRM_Icon.Top = FRM_Display.Top + FRM_Display.Height + 7
		End If
		TAB_Specs.SelectedTab = TAB_TankModel
	End Sub
End Class
