' Rearranges and relabels a pump junction form so that it edits a compressor or fan instead.
' ArrangeForm hides pump-only controls, moves and resizes frames, and sets compressor wording,
' icons and tab visibility from the global transient, sizing, cost, slurry and complexity
' settings. LoadFlag is True while that layout runs, so the torque-units handler and the
' impeller-ratio handler skip work that programmatic changes would trigger.
' LoadTransientGridHeaders rebuilds the header row of both transient grids from whichever mode,
' speed and control options are checked, and CheckTransientOnTab puts an icon on the transient tab
' when the first transient's data varies. The cost button edits a copy of the junction held in
' slot 0 of JctObj and copies it back only on OK.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Partial Friend Class Pump_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm
	Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iCommonJunctionTransientform
	
    ''' <summary>
    ''' Runs a fixed sequence of layout steps. Later steps read positions and sizes set by earlier
    ''' ones (for example FRM_Type.Top after its 15-pixel shift), so reordering the steps moves
    ''' controls to different places.
    ''' </summary>
    Private Sub ArrangeForm()
        Dim ISC As Integer

        CommonControls.SetFormStyles(Me, 0)

        ' The category option buttons show a centred picture, and the labels next to them carry
        ' the captions.
        OPT_Category_Centrifugal.Image = My.Resources.Centrifugal_60x60__blue
        OPT_Category_Centrifugal.ImageAlign = Drawing.ContentAlignment.MiddleCenter
        OPT_Category_PD.Image = My.Resources.Positive_Displacement__60x60___green
        OPT_Category_PD.ImageAlign = Drawing.ContentAlignment.MiddleCenter
        OPT_Category_Fan.Image = My.Resources.Fan_Blade_5
        OPT_Category_Fan.ImageAlign = Drawing.ContentAlignment.MiddleCenter
        OPT_UpstreamJct.Image = My.Resources.Interstage_Bleed_60x60_back_Transparent
        OPT_DownstreamJct.Image = My.Resources.Interstage_Bleed_60x60_Front_Transparent
        PIC_MultiStagePump.Image = My.Resources.Interstage_Bleed_120x90_Overlay

        OPT_Type_PumpCurve.Image = My.Resources.CurveGraph_16x16_blue
        OPT_Type_PumpCurve.ImageAlign = Drawing.ContentAlignment.MiddleLeft
        ' The leading spaces push the caption right of the left-aligned 16x16 image so the text
        ' does not draw over the icon.
        OPT_Type_PumpCurve.Text = "     " & "Pump Curve"
        OPT_Type_Sizing.Image = My.Resources.aft16_Ruler
        OPT_Type_Sizing.ImageAlign = Drawing.ContentAlignment.MiddleLeft
        OPT_Type_Sizing.Text = "     " & "Sizing"
        OPT_Type_CompressorMap.Image = My.Resources.Compressor_Map_Option_Icon
        OPT_Type_CompressorMap.ImageAlign = Drawing.ContentAlignment.MiddleLeft
        OPT_Type_CompressorMap.Text = "     " & "Compressor Map"

        LBL_Centrifugal.Text = "Centrifugal Compressor"
        LBL_PD.Text = "Positive Displacement Compressor"
        ' The positive displacement label is 15 pixels taller to fit its longer caption, and
        ' FRM_Type moves down by the same 15 so the gap below the label stays the same.
        LBL_PD.Height = LBL_PD.Height + 15
        FRM_Type.Top = FRM_Type.Top + 15

		' Raised before any control is checked, hidden or moved, so change handlers that test
		' LoadFlag ignore these programmatic changes until it is cleared at the end.
		LoadFlag = True

        'elevation frame
		LBL_ElevationIn.Visible = False
		LBL_ElevationOut.Visible = False
		TXT_ElevationOut.Visible = False
		CHK_ElevationSame.Visible = False
		LBL_NPSHElevation.Visible = False
		TXT_NPSHRefElevation.Visible = False
        ' Only the single elevation box and its units remain, so they move left and the frame
        ' shrinks to one 51-pixel row with the same width as the pipes frame.
        TXT_Elevation.Left = 18
        CMB_ElevationUnits.Left = 85
        FRM_Elevation.Height = 51
		FRM_Elevation.Width = FRM_Pipes.Width

        ' The ampersand makes the following character the access key, so Alt+L selects this tab.
        TAB_Specs.TabPages(0).Text = "  Compressor Mode&l "

        FRM_ImpellerRatio.Visible = False


        LBL_NominalNPSH.Visible = False
		TXT_NominalNPSH.Visible = False
		CMB_NominalNPSHUnits.Visible = False
		LBL_NominalNPSHOption.Visible = False
		TAB_Curve_NPSHRGraph.TabVisible = False

        FRM_CloseVelocity.Visible = True
        CommonControls.EnableControlsInContainer(Me, FRM_CloseVelocity, False, False, True)

		FRM_SubmergedPump.Visible = False
		CHK_PreventBackRotation.Visible = False
		LBL_AffinityExponent.Visible = False

		FRM_InterstageBleedFlow.Visible = False

        FRM_CompressionThermodynamics.Visible = True
        FRM_Stagnation.Visible = True

        LBL_InterstagePumpCurve.Visible = False
		FRM_AssignedFlowPressure.Height = 75

        ' The sizing frame ends 10 pixels below the assigned flow/pressure frame; for example, a
        ' Top of 20 with the new height of 75 gives a height of 105.
        FRM_PumpSizing.Height = FRM_AssignedFlowPressure.Top + FRM_AssignedFlowPressure.Height + 10

        ' The stagnation frame is placed 7 pixels under FRM_Type, and the thermodynamics frame 7
        ' pixels under that. The second placement reads the first one's Top, so the two
        ' assignments must stay in this order.
        FRM_Stagnation.Left = FRM_Type.Left
        FRM_Stagnation.Top = FRM_Type.Top + FRM_Type.Height + 7
        FRM_CompressionThermodynamics.Left = FRM_Type.Left
        FRM_CompressionThermodynamics.Top = FRM_Stagnation.Top + FRM_Stagnation.Height + 7

        OPT_Type_FixedCompressionRatio.Visible = True
        OPT_Type_Sizing.Left = 216
        OPT_Type_Sizing.Width = 70

        ' The compressor map option is re-parented into FRM_Type and put on the same row as the
        ' curve option. It starts at 90 and is 120 wide, so it ends at 210, just left of the
        ' sizing option moved to 216.
        FRM_Type.Controls.Add(OPT_Type_CompressorMap)
        OPT_Type_CompressorMap.Visible = True
        OPT_Type_CompressorMap.BringToFront()
        OPT_Type_CompressorMap.Top = OPT_Type_PumpCurve.Top
        OPT_Type_CompressorMap.Left = 90
        OPT_Type_CompressorMap.Width = 120

        ' The fan option takes the positive displacement option's old location, with its label 9
        ' pixels further right. The positive displacement option and its label then shift 89
        ' pixels right to make room.
        OPT_Category_Fan.Visible = True
        OPT_Category_Fan.Location = OPT_Category_PD.Location
        LBL_Fan.Location = LBL_PD.Location
        LBL_Fan.Left += 9
        OPT_Category_PD.Left += 89
        LBL_PD.Left += 89

        OPT_Type_PumpCurve.Text = "     " & "Curve"

        ' The concatenation produces a single ampersand before "u", making U the access key; the
        ' next two captions are built the same way.
        OPT_Type_VolumetricFlowFixed.Text = "Vol" & "&" & "umetric Flow Rate Fixed (at Inlet)"
        TAB_Curve.TabPages(0).Text = "  Press" & "&" & "ure Rise  "
        FRM_Type.Text = "  Compressor Mode" & "&" & "l  "

        ' The inertia speed label, box and RPM label are re-parented into the pump curve frame and
        ' chained under the configuration button: the box overlaps the label's right edge by 25
        ' pixels and sits 2 pixels higher, and the units label follows 5 pixels after the box. All
        ' three are then hidden.
        FRM_PumpCurve.Controls.Add(LBL_Inert_PumpSpeed)
        FRM_PumpCurve.Controls.Add(LBL_Inert_RPM)
        FRM_PumpCurve.Controls.Add(TXT_Inert_PumpSpeed)
        LBL_Inert_PumpSpeed.Location = New System.Drawing.Point(BTN_PumpConfig.Left, BTN_PumpConfig.Bottom + 7)
        TXT_Inert_PumpSpeed.Location = New System.Drawing.Point(LBL_Inert_PumpSpeed.Right - 25, LBL_Inert_PumpSpeed.Top - 2)
        LBL_Inert_RPM.Location = New System.Drawing.Point(TXT_Inert_PumpSpeed.Right + 5, LBL_Inert_PumpSpeed.Top)
        LBL_Inert_PumpSpeed.Visible = False
        TXT_Inert_PumpSpeed.Visible = False
        LBL_Inert_RPM.Visible = False

        OPT_ControlType_DischargeHead.Visible = False
        OPT_ControlType_SuctionHead.Visible = False
        LBL_ControlFlowTypeSlurry.Visible = False
        CMB_ControlFlowTypeSlurry.Visible = False

        FRM_Control.Text = "Controlled Compressor (Variable Speed)"
        FRM_Speed.Text = "Compressor Speed"
        FRM_StagnationControl.Text = "Control Pressure Type"
        OPT_ControlExceed_ExceedsSetting.Text = "When Pressure &Exceeds Setting"
        OPT_ControlExceed_BelowSetting.Text = "When Pressure Is &Below Setting"
        LBL_Speed.Text = "The 'Speed' is the compressor speed relative to entered performance curve data. Compressors or fans operating on the entered performance curve data below should be entered as 100%. No entry is assumed to mean 100%."

        ' The order matters. Suction pressure first takes discharge pressure's current row, then
        ' discharge pressure moves up to the hidden discharge head's row. Swapping the lines would
        ' put both options on the same row.
        OPT_ControlType_SuctionPressure.Top = OPT_ControlType_DischargePressure.Top
        OPT_ControlType_DischargePressure.Top = OPT_ControlType_DischargeHead.Top


        '***************************************TRANSIENT
        If XTSEnabled Then
            TAB_Transient.TabVisible = True
        Else
            TAB_Transient.TabVisible = False
        End If


        ' With the model selector and inertial event tab hidden, the apply frame moves to the top
        ' and the event frame stacks 5 pixels under it.
        LBL_TransientModel.Visible = False
        CMB_TransientModel.Visible = False
        TAB_Event_InertialData.TabVisible = False
        FRM_ApplyTransient.Top = 10

        FRM_Event.Top = FRM_ApplyTransient.Bottom + 5
        FRM_TransientData.Top = 10

        BTN_Help_TransData.Visible = False

        '**************************************************

        '***************************************Color coded thermal
        TAB_Thermal.TabVisible = False


        '************************** End of color code on Thermal

        'pump has default Psat display
		OPT_InitialPressure_Head.Visible = False
		OPT_InitialPressure_Pressure.Visible = False

		OPT_InitialPressure_Head.Visible = False
		OPT_InitialPressure_Pressure.Visible = False

        'do not show viscosity stuff any more
        CHK_ViscosityCorrection.Visible = False
        FRM_Viscosity.Visible = False

        FRM_SpecialCondition.Width = 211
        FRM_AddEfficiencyData.Left = 479

        OPT_SpecialCondition_OffNoFlow.Width = 187
        OPT_SpecialCondition_OffWithFlow.Width = 187


        '-------------
        LBL_DesignFactor.Height = 28 'free space for misc wrapped text
        LBL_DesignFactor.Top = 16
        TXT_DesignFactorJct.Top = TXT_DesignFactorJct.Top + 2
        FRM_Design.Height = FRM_Design.Height + 5
        FRM_Icon.Top = FRM_Design.Top + FRM_Design.Height + 7
        LBL_LayersInfoHelp.Top = FRM_Icon.Bottom + 10

        FRM_NumParallelPumps.Top = FRM_Design.Top
        FRM_NumParallelPumps.Left = FRM_SpecialCondition.Left
        FRM_NumParallelPumps.Width = 238

        OPT_Speed_Variable.Width = 234
        FRM_AddEfficiencyData.Top = FRM_NumParallelPumps.Top + FRM_NumParallelPumps.Height + 7
        FRM_AddEfficiencyData.Left = FRM_SpecialCondition.Left
        FRM_NumParallelPumps.Text = "Number of Compressors at This Location"
        LBL_DesignFactor.Text = "Compressor &Added Pressure:"
        OPT_SpecialCondition_OffNoFlow.Text = "Compressor &Off No Flow"
        OPT_SpecialCondition_OffWithFlow.Text = "Compressor O&ff Flow Through"
        OPT_MultiplePumps_OnePump.Text = "On" & "&" & "e Compressor"
        OPT_Speed_Variable.Text = "Controlled Compressor (Variable Speed)"
        OPT_Linking_LinkBasis.Text = "&" & "Use as a Link Basis Compressor"

        OPT_RatedConditions_BEP.Visible = False

        ' Blue marks the first event and transient and green the second, so the event tabs and the
        ' transient data tabs match.
        TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
        TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green
        TAB_Event_InertialData.Image = My.Resources.aft16_Flag_Yellow

        TAB_TransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
        TAB_TransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green

        If Not XTSEnabled Then
            TAB_Transient.TabVisible = False
        End If

        ' In settling slurry mode the derating tab gets a slurry caption and its two frames are
        ' shown; in every other mode the tab is hidden.
        If SlurryMode = slurrymodeEnum.slurrymodeSettling Then
            TAB_DeRating.TabVisible = True
            TAB_DeRating.Text = "Slurry Derating"
            FRM_DeratingData.Visible = True
            FRM_EffDerating.Visible = True
        Else
            TAB_DeRating.TabVisible = False
        End If

        ' This runs after the slurry branch, so the derating tab ends hidden in every mode, while
        ' the frames made visible above stay visible.
        TAB_DeRating.TabVisible = False

        ' When no automated sizing is used anywhere, the sizing tab either becomes a cost tab
        ' (full cost or pump energy mode) or is hidden. In both cases the constraint controls are
        ' hidden and the cost list is moved and resized.
        If Not GlobalDeclarations.IsAutomatedSizingUsedAny Then
            If (FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost) Or (FORMMDI.costcalcMode = costcalcmodeEnum.costcalcPumpEnergy) Then

                TAB_Sizing.Text = "Cost"
                'Bug 5303 - changing Pump labels from To/From to Do Not Include and Include
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu" & "&" & "de Cost in " & "&" & "Report"
                ' The third include option is hidden, and the frame loses 20 pixels of height for
                ' that row.
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in " & "&" & "Report"
                OPT_IncludeCost_All.Visible = False
                FRM_Sizing.Height = FRM_Sizing.Height - 20
                FRM_Sizing.Text = "Cost Report"
            Else
                TAB_Sizing.TabVisible = False

            End If
			LST_Constraints.Visible = False
			LBL_Constraints.Visible = False
			BTN_SizingSummary.Visible = False
			BTN_Constraints.Visible = False
			BTN_SelectConstraint_All.Visible = False
			BTN_SelectConstraint_None.Visible = False
			BTN_SelectConstraint_Invert.Visible = False

			' The cost list and its caption move down 8 pixels, the list is fixed at 212 high, and
			' the button sits 12 pixels under it. For example, if the list's Top becomes 40, the
			' button's Top is 40 + 212 + 12 = 264.
			LBL_CostDBDesc.Top = LBL_CostDBDesc.Top + 8
			LST_CostsInfo.Top = LST_CostsInfo.Top + 8
			LST_CostsInfo.Height = 212
			BTN_SetJctCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 12

		Else
			TAB_Sizing.TabVisible = False

		End If

		' Sets a single tab stop at 65 in the cost list so its entries line up in two columns.
		ISC = CommonControls.SetTabStopsInRENVEVIAListBox(LST_CostsInfo, New Integer(){65})

		TAB_Specs.SelectedIndex = 0 'leave this here to emulate an OnClick event

		FRM_Viscosity.Height = 195


		'disable tab functionality when complexity level is 100 or more
		If Not GlobalDeclarations.ComplexityLevel < 100 Then
			TAB_DesignAlerts.TabVisible = False
			TAB_Sizing.TabVisible = False
			' The special condition, display and initial pressure frames are all made 85 high so
			' they line up in one row.
			FRM_SpecialCondition.Height = 85
			FRM_Display.Height = FRM_SpecialCondition.Height
			LBL_InitialTemperature.Visible = False
			TXT_InitialTemperature.Visible = False
			CMB_InitialTemperatureUnits.Visible = False
			TXT_InitialPressure.Top = TXT_InitialPressure.Top + 5
			CMB_InitialPressureUnits.Top = CMB_InitialPressureUnits.Top + 5
			FRM_InitialPressure.Height = FRM_Display.Height
            FRM_Design.Visible = False
            ' With the design frame hidden, the icon frame moves up to 7 pixels under the initial
            ' pressure frame.
            FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
		End If
		' Cleared last, so user edits after layout trigger the handlers normally again.
		LoadFlag = False

	End Sub

    ''' <summary>
    ''' Fills the cylinder arrangement combo between BindStart and BindEnd. Each entry uses the same
    ''' text for display and name and is paired with the value 0 through 4, in list order.
    ''' </summary>
    Private Sub LoadCylinderArrangements()

        With CMB_RecipCylinderArrangement
            .BindStart()
            .RENVEVIAListAdd("Single Cylinder", "Single Cylinder", 0)
            .RENVEVIAListAdd("Opposed", "Opposed", 1)
            .RENVEVIAListAdd("Inline", "Inline", 2)
            .RENVEVIAListAdd("V", "V", 3)
            .RENVEVIAListAdd("Radial", "Radial", 4)
            .BindEnd()

        End With


    End Sub

    ''' <summary>
    ''' The icon depends only on the first transient grid, and only when GetOption reports option 0
    ''' of FRM_ApplyTransient. A throwaway RawDataSet with one Y group reads the grid's time and
    ''' value columns. ImageIndex 1 is shown when its Y data varies; with any other option, or
    ''' constant data, the image is cleared (-1).
    ''' </summary>
    Private Sub CheckTransientOnTab()

        Dim TD As RawDataSet
        Dim YV As Boolean
        Dim TP As RENVEVIATabPage

        TP = TAB_Transient

        If GetOption(FRM_ApplyTransient, -1) = 0 Then
            TD = New RawDataSet
            With TD
                .ResetNumYGroups(&H1)
                ' X is read in the preferred time units, and Y is declared unitless because only
                ' whether it varies is used.
                .XUnits = ParameterData.PreferredUnits(cDISPLAY_UNITS.Time)
                .YUnits(1) = "None"
                .TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 1, 1, 0)
                YV = .YDataVaries(1)
            End With
            TD = Nothing
        Else
            YV = False
        End If

        ' Reassigns the tab's own caption without surrounding spaces.
        TP.Text = TAB_Transient.Text.Trim()
        If YV Then
            TP.ImageIndex = 1
        Else
            TP.ImageIndex = -1
        End If
        TP = Nothing


    End Sub

    ''' <summary>
    ''' The cost dialog is set up for junction slot 0. When CurrentJctIndex is above 0, that slot is
    ''' first rebuilt as a new junction of the form junction's type and filled from FormJctObj with
    ''' the same CopyMeFrom argument used on the way back.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_SetJctCost.Click

        Dim CostForm As CostApplicationMgr_Form
        Dim DR As DialogResult

        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        CostForm = New CostApplicationMgr_Form
        CostForm.SetupForm(ComponentData.objtypesEnum.objtypeJct, 0)
        DR = CostForm.ShowDialog(Me)

        ' Only OK copies slot 0 back into FormJctObj and refreshes the cost list; on any other
        ' result the form's junction is left as it was.
        If DR = Windows.Forms.DialogResult.OK Then
            Call FormJctObj.CopyMeFrom(JctObj(0), 9)
            Call FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If


        ' The dialog is disposed in every path after it closes.
        CostForm.Dispose()
    End Sub

    ''' <summary>
    ''' Acts only when the frame's check box is checked. Outside loading, it clears the frame's
    ''' options and selects ratio as percent. The actual impeller option is enabled only when the
    ''' impeller configuration combo is visible and the pump reports trim as usable, and only in
    ''' that case is the units label filled from the current configuration's impeller diameter
    ''' units. ToggleHighlightTwice runs whether or not the box is checked.
    ''' </summary>
    Private Sub FRM_ImpellerRatio_CheckedChanged()

        If FRM_ImpellerRatio.AFTCheckBox.CheckState = CheckState.Checked Then
            If Not LoadFlag Then Call CommonControls.ClearOptions(FRM_ImpellerRatio)
            If Not LoadFlag Then OPT_ImpellerRatio_RatioAsPercent.Checked = True
            If Not CMB_PumpConfig_Impeller.Visible Then
                OPT_ImpellerRatio_ActualImpeller.Enabled = False
            ElseIf Not FormJctObj.JPump.ImpellerTrimOkToUse Then
                OPT_ImpellerRatio_ActualImpeller.Enabled = False
            Else
                OPT_ImpellerRatio_ActualImpeller.Enabled = True
                If Not UnitsExist(LBL_ImpellerTrimUnits.Text) Then
                    LBL_ImpellerTrimUnits.Text = GetCustomDisplayUnit(cDISPLAY_UNITS.Length, FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).ImpellerDiaUnits)
                End If
            End If

        End If

        Call ToggleHighlightTwice()

    End Sub

    Private Sub CMB_FourQuadDataSource_DrawItem_DEAD(sender As Object, e As System.Windows.Forms.DrawItemEventArgs)

    End Sub

    Private Sub ResizeAndLayoutPumpModelFrames_Fathom()

    End Sub

    Private Sub CMB_FourQuadDataSource_SelectedIndexChanged_DEAD(eventSender As Object, eventArgs As EventArgs)

    End Sub

    ''' <summary>
    ''' Ignored while LoadFlag is set; otherwise it rebuilds both transient grid headers.
    ''' </summary>
    Private Sub CMB_TorqueUnits_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_TorqueUnits.SelectedIndexChanged
        If LoadFlag Then Return

        LoadTransientGridHeaders()
    End Sub

    Private Sub CMB_TransientModel_SelectedIndexChanged_DEAD(eventSender As Object, eventArgs As EventArgs)

    End Sub

    ''' <summary>
    ''' Writes headers for both transient grids. Each grid gets three columns: data point, time in
    ''' the preferred time unit, and a value column whose heading depends on the options checked.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()

        Dim R As Integer
        Dim G As Integer
        Dim GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim NR As Integer

        'CRR 7619 - add headers
        For G = 0 To 1
            Select Case G
                Case 0
                    GRD = GRD_TransientData_FirstTransient
                Case 1
                    GRD = GRD_TransientData_SecondTransient
            End Select

            Call SetGridMaxRows(GRD, 1)
            With GRD
                .Cols = 3

                .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
                .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & GetCustomDisplayUnit(cDISPLAY_UNITS.Time, ParameterData.PreferredUnits(cDISPLAY_UNITS.Time)) & ")"
                ' Option 0 of FRM_TransientData gives absolute headings with units. Curve mode at
                ' variable speed takes its units from the control setpoint combo, and the
                ' fixed-value modes take them from the flow/pressure combo. Any other option gives
                ' percent-of-steady-state headings.
                If GetOption(FRM_TransientData, -1) = 0 Then
                    If OPT_Type_PumpCurve.Checked Then
                        ' If neither speed option or no control option is checked, column 2's
                        ' heading is not rewritten and keeps its previous text.
                        If OPT_Speed_Fixed.Checked Then
                            .TextMatrix(0, 2) = "Speed" & vbCrLf & "(" & GetCustomDisplayUnit(cDISPLAY_UNITS.Percent, "Percent") & ")"
                        ElseIf OPT_Speed_Variable.Checked Then
                            If OPT_ControlType_DischargeHead.Checked Then
                                .TextMatrix(0, 2) = "Disch. Head" & vbCrLf & "(" & CMB_ControlSetpointUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                            ElseIf OPT_ControlType_DischargePressure.Checked Then
                                .TextMatrix(0, 2) = "Disch. Pressure" & vbCrLf & "(" & CMB_ControlSetpointUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                            ElseIf OPT_ControlType_VolumetricFlow.Checked Then
                                .TextMatrix(0, 2) = "Vol. Flow" & vbCrLf & "(" & CMB_ControlSetpointUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                            ElseIf OPT_ControlType_MassFlow.Checked Then
                                .TextMatrix(0, 2) = "Mass Flow" & vbCrLf & "(" & CMB_ControlSetpointUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                            ElseIf OPT_ControlType_SuctionHead.Checked Then
                                .TextMatrix(0, 2) = "Suction Head" & vbCrLf & "(" & CMB_ControlSetpointUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                            ElseIf OPT_ControlType_SuctionPressure.Checked Then
                                .TextMatrix(0, 2) = "Suction Pressure" & vbCrLf & "(" & CMB_ControlSetpointUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                            End If
                        End If
                    Else
                        If OPT_Type_VolumetricFlowFixed.Checked Then
                            .TextMatrix(0, 2) = "Vol. Flow" & vbCrLf & "(" & CMB_FlowPressureUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                        ElseIf OPT_Type_MassFlowFixed.Checked Then
                            .TextMatrix(0, 2) = "Mass Flow" & vbCrLf & "(" & CMB_FlowPressureUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                        ElseIf OPT_Type_HeadRiseFixed.Checked Then
                            .TextMatrix(0, 2) = "Head Rise" & vbCrLf & "(" & CMB_FlowPressureUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                        ElseIf OPT_Type_PressureRiseFixed.Checked Then
                            .TextMatrix(0, 2) = "Pressure Rise" & vbCrLf & "(" & CMB_FlowPressureUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                        ElseIf OPT_Type_FixedCompressionRatio.Checked Then
                            ' Compression ratio is dimensionless, so its heading has no units.
                            .TextMatrix(0, 2) = "Comp. Ratio"
                        End If
                    End If
                Else
                    If OPT_Type_PumpCurve.Checked Then
                        If OPT_Speed_Fixed.Checked Then
                            .TextMatrix(0, 2) = "% Speed of" & vbCrLf & "Steady State"
                        ElseIf OPT_Speed_Variable.Checked Then
                            If OPT_ControlType_DischargeHead.Checked Then
                                .TextMatrix(0, 2) = "% Disch. Head" & vbCrLf & "Steady State"
                            ElseIf OPT_ControlType_DischargePressure.Checked Then
                                .TextMatrix(0, 2) = "% Disch. Pressure" & vbCrLf & "Steady State"
                            ElseIf OPT_ControlType_VolumetricFlow.Checked Then
                                .TextMatrix(0, 2) = "% Vol. Flow" & vbCrLf & "Steady State"
                            ElseIf OPT_ControlType_MassFlow.Checked Then
                                .TextMatrix(0, 2) = "% Mass Flow" & vbCrLf & "Steady State"
                            ElseIf OPT_ControlType_SuctionHead.Checked Then
                                .TextMatrix(0, 2) = "% Suction Head" & vbCrLf & "Steady State"
                            ElseIf OPT_ControlType_SuctionPressure.Checked Then
                                .TextMatrix(0, 2) = "% Suction Pressure" & vbCrLf & "Steady State"
                            End If
                        End If
                    Else
                        If OPT_Type_VolumetricFlowFixed.Checked Then
                            .TextMatrix(0, 2) = "% Vol. Flow of" & vbCrLf & "Steady State"
                        ElseIf OPT_Type_MassFlowFixed.Checked Then
                            .TextMatrix(0, 2) = "% Mass Flow of" & vbCrLf & "Steady State"
                        ElseIf OPT_Type_HeadRiseFixed.Checked Then
                            .TextMatrix(0, 2) = "% Head Rise of" & vbCrLf & "Steady State"
                        ElseIf OPT_Type_PressureRiseFixed.Checked Then
                            .TextMatrix(0, 2) = "% Pressure Rise of" & vbCrLf & "Steady State"
                        ElseIf OPT_Type_FixedCompressionRatio.Checked Then
                            .TextMatrix(0, 2) = "% Comp. Ratio of" & vbCrLf & "Steady State"
                        End If
                    End If
                End If

                ' Row numbers are written into column 0 for every row below the header; for
                ' example, with 4 rows they are 1, 2 and 3.
                NR = .Rows - 1
                For R = 1 To NR
                    .TextMatrix(R, 0) = ToSTR(R)
                Next R

                ' Header cells and the point-number column share one alignment, while the time and
                ' value columns align right-bottom.
                .FixedAlignment(0) = 5
                .FixedAlignment(1) = 5
                .FixedAlignment(2) = 5
                .ColAlignment(0) = 5
                .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom
                .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom

            End With
        Next

        ' After generic sizing, the loops enforce a minimum width of 70 on the time and value
        ' columns only; column 0 keeps its generic width.
        Call CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_TransientData_FirstTransient, 10, 0)
        Call CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_TransientData_SecondTransient, 10, 0)

        With GRD_TransientData_FirstTransient
            For R = 1 To .Cols - 1
                If .ColWidth(R) < 70 Then .ColWidth(R) = 70
            Next R
        End With
        With GRD_TransientData_SecondTransient
            For R = 1 To .Cols - 1
                If .ColWidth(R) < 70 Then .ColWidth(R) = 70
            Next R
        End With
        ' Only the first transient grid is passed to LoadTransientFirstRow.
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)
    End Sub
End Class
