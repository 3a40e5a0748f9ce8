' Edits one pressure-specified junction through a temporary copy, FormJctObj, which SetFormObj
' creates and LoadDataFromCustomObj fills before the controls are loaded. The three junction
' interfaces expose this form's controls so shared junction routines can drive them without
' knowing the concrete form type. ArrangeForm lays out tabs and frames, and
' LoadTransientGridHeaders and LoadTransientFirstRow shape the two transient grids whose captions
' later become graph units in UpdateTransGraph. On close, UnloadJctData moves the controls into
' FormJctObj, runs the validation prompts, and copies the result into JctObj(CurrentJctIndex); a
' False return keeps the form open. Several transient-failure members return newly built controls
' rather than form controls.
Option Compare Text
Option Strict Off
Option Explicit On

Imports EngUnits.UnitType

Partial Friend Class AssignedPressure_Form
	Inherits System.Windows.Forms.Form
	Implements CodeBase.Junction_Mod.iCommonJunctionForm
	Implements CodeBase.Junction_Mod.iCommonJunctionTransientform
	Implements Junction_Mod.iFillingDraining
	''' <summary>
	''' Each interface property hands back the form's own designer control, so a shared routine that
	''' sets text, visibility or checks through the interface changes what the user sees on this
	''' form.
	''' </summary>
	Public ReadOnly Property cCMB_EventFirstLocation_SecondEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventFirstLocation_SecondEvent
		Get
			cCMB_EventFirstLocation_SecondEvent = CMB_EventFirstLocation_SecondEvent
		End Get
	End Property
    Public ReadOnly Property cCMB_EventSecondObject_SecondEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventSecondObject_SecondEvent
        Get
            cCMB_EventSecondObject_SecondEvent = CMB_EventSecondObject_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cCMB_EventSecondLocation_SecondEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventSecondLocation_SecondEvent
        Get
            cCMB_EventSecondLocation_SecondEvent = CMB_EventSecondLocation_SecondEvent
        End Get
    End Property
    ''' <summary>
    ''' The Absolute/Relative pair selects the grid captions in LoadTransientGridHeaders and the
    ''' first-row defaults in LoadTransientFirstRow: absolute gives pressure and temperature in
    ''' units, relative gives percent of steady state.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransient_Absolute() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_AbsoluteTransient_Absolute
        Get
            cOPT_AbsoluteTransient_Absolute = OPT_AbsoluteTransient_Absolute
        End Get
    End Property
    Public ReadOnly Property cOPT_AbsoluteTransient_Relative() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_AbsoluteTransient_Relative
        Get
            cOPT_AbsoluteTransient_Relative = OPT_AbsoluteTransient_Relative
        End Get
    End Property
    Public ReadOnly Property cTAB_TransientData_FirstTransient() As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_TransientData_FirstTransient
        Get
            cTAB_TransientData_FirstTransient = TAB_TransientData_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_FirstTransient() As System.Windows.Forms.Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_TransientTab_FirstTransient
        Get
            cFRM_TransientTab_FirstTransient = FRM_TransientTab_FirstTransient
        End Get
    End Property
    ''' <summary>
    ''' This grid is the one CheckTransientOnTab reads and the one LoadTransientFirstRow pre-fills;
    ''' UpdateTransGraph reads it for index 0.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_FirstTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
        Get
            cGRD_TransientData_FirstTransient = GRD_TransientData_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_EditTransGrid_FirstTransient() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
        Get
            cBTN_EditTransGrid_FirstTransient = BTN_EditTransGrid_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowGraph_FirstTransient() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_ShowGraph_FirstTransient
        Get
            cBTN_ShowGraph_FirstTransient = BTN_ShowGraph_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cCHK_RepeatTransient_FirstTransient() As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionTransientform.cCHK_RepeatTransient_FirstTransient
        Get
            cCHK_RepeatTransient_FirstTransient = CHK_RepeatTransient_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cTAB_TransientData_SecondTransient() As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_TransientData_SecondTransient
        Get
            cTAB_TransientData_SecondTransient = TAB_TransientData_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_SecondTransient() As System.Windows.Forms.Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_TransientTab_SecondTransient
        Get
            cFRM_TransientTab_SecondTransient = FRM_TransientTab_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cGRD_TransientData_SecondTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
        Get
            cGRD_TransientData_SecondTransient = GRD_TransientData_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_EditTransGrid_SecondTransient() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_EditTransGrid_SecondTransient
        Get
            cBTN_EditTransGrid_SecondTransient = BTN_EditTransGrid_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowGraph_SecondTransient() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_ShowGraph_SecondTransient
        Get
            cBTN_ShowGraph_SecondTransient = BTN_ShowGraph_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cCHK_RepeatTransient_SecondTransient() As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
        Get
            cCHK_RepeatTransient_SecondTransient = CHK_RepeatTransient_SecondTransient
        End Get
    End Property
    ''' <summary>
    ''' A new RadioButton is built on every read, so two reads return different instances and
    ''' nothing set through them reaches this form.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
        Get
            'This is not applicable to the pressure assigned component.
            Return New RadioButton()
        End Get
    End Property
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
        Get
            'This is not applicable to the pressure assigned component.
            Return New RadioButton()
        End Get
    End Property
    Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient() As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New RENVEVIATabPage()
        End Get
    End Property
    Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient() As System.Windows.Forms.Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New Panel()
        End Get
    End Property
    Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        End Get
    End Property
    Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New Button()
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New Button()
        End Get
    End Property
    Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient() As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New RENVEVIATabPage()
        End Get
    End Property
    Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient() As System.Windows.Forms.Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New Panel()
        End Get
    End Property
    Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        End Get
    End Property
    Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New Button()
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
        Get
            'This is not applicable to the pressure assigned component.
            Return New Button()
        End Get
    End Property
    ''' <summary>
    ''' ArrangeForm hides this group box, yet CheckOptionalDataOnTab still reads the check box it
    ''' contains when choosing the Optional tab image.
    ''' </summary>
    Public ReadOnly Property cFRM_FillingDrainingVentProperties() As System.Windows.Forms.GroupBox Implements Junction_Mod.iFillingDraining.cFRM_FillingDrainingVentProperties
        Get
            cFRM_FillingDrainingVentProperties = FRM_FillingDrainingVentProperties
        End Get
    End Property
    Public ReadOnly Property cCHK_FillingDrainingVentProperties() As System.Windows.Forms.CheckBox Implements Junction_Mod.iFillingDraining.cCHK_FillingDrainingVentProperties
        Get
            cCHK_FillingDrainingVentProperties = CHK_FillingDrainingVentProperties
        End Get
    End Property
    Public ReadOnly Property cTXT_FillingDrainingGasCdA() As System.Windows.Forms.TextBox Implements Junction_Mod.iFillingDraining.cTXT_FillingDrainingGasCdA
        Get
            cTXT_FillingDrainingGasCdA = TXT_FillingDrainingGasCdA
        End Get
    End Property
    Public ReadOnly Property cCMB_FillingDrainingGasCdAUnits() As UnitComboBox Implements Junction_Mod.iFillingDraining.cCMB_FillingDrainingGasCdAUnits
        Get
            cCMB_FillingDrainingGasCdAUnits = CMB_FillingDrainingGasCdAUnits
        End Get
    End Property
    Public ReadOnly Property cTXT_FillingDrainingGasTemperature() As System.Windows.Forms.TextBox Implements Junction_Mod.iFillingDraining.cTXT_FillingDrainingGasTemperature
        Get
            cTXT_FillingDrainingGasTemperature = TXT_FillingDrainingGasTemperature
        End Get
    End Property
    Public ReadOnly Property cCMB_FillingDrainingGasTemperatureUnits() As UnitComboBox Implements Junction_Mod.iFillingDraining.cCMB_FillingDrainingGasTemperatureUnits
        Get
            cCMB_FillingDrainingGasTemperatureUnits = CMB_FillingDrainingGasTemperatureUnits
        End Get
    End Property

    ''' <summary>
    ''' Control disposal runs as the form closes; any exception is swallowed so a disposal failure
    ''' cannot block or interrupt closing.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            DisposeControls(Me)

        Catch ex As Exception
            '-No error messages.
        End Try

    End Sub
	
	''' <summary>
	''' One-time layout of tabs, frames and sizes; several steps compute positions from designer
	''' sizes, so changing the designer layout changes the results here.
	''' </summary>
	Private Sub ArrangeForm()
		
		SetFormStyles(Me, AppearanceFormStyleEnum.SecondaryForm)

		CMB_ElevDeltaUnits.Visible = False

		FRM_FillingDrainingVentProperties.Visible = False
		LBL_FillingDrainingTransientWarning.Visible = False
		
        'Configure the sizing tab.
        If Not IsAutomatedSizingUsedAny() Then
            ' The sizing tab stays visible only when no automated sizing is in use and the cost
            ' mode is full cost; in that case it is relabelled for cost reporting, and in every
            ' other case it is hidden.
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                TAB_Sizing.Text = "Cost"
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                OPT_IncludeCost_All.Visible = False
                ' Shrinks the frame by 20 to take up the space left by the hidden
                ' OPT_IncludeCost_All button.
                FRM_Sizing.Height = FRM_Sizing.Height - 20
                FRM_Sizing.Text = "Cost Report"
            Else
                TAB_Sizing.TabVisible = False
            End If
        Else
            TAB_Sizing.TabVisible = False
        End If

		Dim X As Integer
        ' Sets a single tab stop at 50 in the costs list so the rows FillJctCostInfo writes in
        ' BTN_SetJctCost_Click line up in columns.
        X = SetTabStopsInRENVEVIAListBox(LST_CostsInfo, New Integer() {50})

		' Blue flags pair the first event tab with the first transient data tab, and green flags
		' pair the second tab of each.
		TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
        TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green
		TAB_TransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
        TAB_TransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green
		If Not XTSEnabled Then TAB_Transient.TabVisible = False
		' The transient frame and the form both grow by 85, so the extra frame width does not push
		' past the form edge.
		If XTSEnabled Then
			With FRM_TransientData
				.Width = .Width + 85
			End With
			Me.Width = Me.Width + 85
		End If

        ' These periodic and reflection controls are always hidden on this form, whatever the
        ' transient mode.
        OPT_ApplyTransient_NoReflections.Visible = False
        LBL_InfinitePipe.Visible = False
        FRM_Periodic.Visible = False
        CHK_Periodic.Visible = False

		' The apply-transient frame gets a fixed height of 63, and the event frame is placed 8
		' below it. For example, with both frames at Top 10 and a transient data frame 300 tall,
		' FRM_Event.Top becomes 81 and its height 300 - 71 = 229, so it still ends at the bottom
		' of FRM_TransientData.
		FRM_ApplyTransient.Width = FRM_Event.Width
		FRM_ApplyTransient.Height = 63
		FRM_Event.Top = FRM_ApplyTransient.Top + FRM_ApplyTransient.Height + 8
		FRM_Event.Height = FRM_TransientData.Height - (FRM_Event.Top - FRM_TransientData.Top)
		' The height is the absolute bottom of TAB_TransientData minus the event tab's absolute
		' top; e.g. 10 + 20 + 250 - 81 - 15 = 184, so both tab controls end on the same line.
		TAB_Event.Height = FRM_TransientData.Top + TAB_TransientData.Top + TAB_TransientData.Height - FRM_Event.Top - TAB_Event.Top

		' At a ComplexityLevel of 100 or more, the design alerts and sizing tabs and the design
		' frame are hidden, and the icon frame moves up to where the display frame sits.
		If Not (ComplexityLevel < 100) Then
			TAB_DesignAlerts.TabVisible = False
			TAB_Sizing.TabVisible = False
			FRM_Design.Visible = False
			FRM_Icon.Top = FRM_Display.Top
		End If

        TAB_Specs.SelectedTab = TAB_PressureModel
	End Sub

	''' <summary>
	''' Sets the Transient tab image to 1 when either Y column of the first grid varies, and clears
	''' it otherwise. The grid is read into a scratch RawDataSet only while OPT_ApplyTransient_None
	''' is checked; with any other option DataExists stays False.
	''' </summary>
	Private Sub CheckTransientOnTab()
		Dim TempData As RawDataSet
		Dim DataExists As Boolean

        With TAB_Transient
            If OPT_ApplyTransient_None.Checked Then
                TempData = New RawDataSet
                With TempData
                    ' Two Y groups match the pressure and temperature columns. The units are set
                    ' to "None" because only YDataVaries is read from this scratch set.
                    .ResetNumYGroups(2)
                    .XUnits = ComponentData.ParameterData.PreferredUnits(UnitTypes.cTimeUnits)
                    .YUnits(1) = "None"
                    .YUnits(2) = "None"
                    .TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                    DataExists = .YDataVaries(1) Or .YDataVaries(2)
                End With
            Else
                DataExists = False
            End If
            .Text = TAB_Transient.Text.Trim()
            If DataExists Then
                .ImageIndex = 1
            Else
                .ImageIndex = - 1
            End If
        End With
	End Sub
	
    ''' <summary>
    ''' The cost dialog always works on slot 0 of JctObj. When an existing junction is being edited
    ''' (CurrentJctIndex &gt; 0), slot 0 is rebuilt as a fresh junction of the same type and loaded
    ''' from FormJctObj with copy mode 9. On OK the edited slot is copied back with the same mode
    ''' and the costs list is refilled; on Cancel FormJctObj is left untouched.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
        Dim dlgresult As DialogResult
        Dim DLG As CostApplicationMgr_Form

        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If
        DLG = New CostApplicationMgr_Form()
        DLG.SetupForm(ObjTypesEnum.objtypeJct, 0)
        dlgresult = DLG.ShowDialog(Me)
        If dlgresult = DialogResult.OK Then
            FormJctObj.CopyMeFrom(JctObj(0), 9)
            FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        DLG.Dispose()

    End Sub

	Private Sub CHK_Periodic_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_Periodic.CheckStateChanged
		
	End Sub
	
    ''' <summary>
    ''' Changing the pressure units changes the text of the grid captions, so the headers are
    ''' rebuilt when the combo loses focus.
    ''' </summary>
    Private Sub CMB_PressureUnits_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_PressureUnits.Leave
        LoadTransientGridHeaders()
    End Sub

    ''' <summary>
    ''' Rebuilds both transient grids as four columns: point number, time in the preferred time
    ''' units, and two value columns. These captions matter later: UpdateTransGraph reads row 0 back
    ''' as the X and Y units of the stored transient data and the graph labels.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()
        Dim GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = Nothing
        Dim ColCount As Integer
        Dim RowCount As Integer
        ' The loop index only selects which grid to format: 0 is the first transient grid and 1 is
        ' the second.
        For ColCount = 0 To 1
            Select Case ColCount
                Case 0
                    GRD = GRD_TransientData_FirstTransient
                Case 1
                    GRD = GRD_TransientData_SecondTransient
            End Select

            SetGridMaxRows(GRD, 1)

            With GRD
                .Cols = 4
                .set_TextMatrix(0, 0, "Data" & vbCrLf & "Point")
                .set_TextMatrix(0, 1, "Time" & vbCrLf & "(" & GetCustomDisplayUnit(EngUnits.UnitType.cTimeUnits, ComponentData.ParameterData.PreferredUnits(UnitTypes.cTimeUnits)) & ")")
                ' In absolute mode the caption's stagnation or static wording follows
                ' OPT_Stagnation_Stagnation, e.g. "Static Press.", a line break, then "(psia)" if
                ' psia is the selected unit. Relative mode shows percent-of-steady-state captions
                ' with no units.
                If OPT_AbsoluteTransient_Absolute.Checked Then
                    If OPT_Stagnation_Stagnation.Checked Then
                        .set_TextMatrix(0, 2, "Stag. Press." & vbCrLf & "(" & CMB_PressureUnits.RENVEVIAListSelectedNameDisplayText & ")")
                    Else
                        .set_TextMatrix(0, 2, "Static Press." & vbCrLf & "(" & CMB_PressureUnits.RENVEVIAListSelectedNameDisplayText & ")")
                    End If
                    .set_TextMatrix(0, 3, If(OPT_Stagnation_Stagnation.Checked, "Stag.", "Static") & " Temperature" & vbCrLf & "(" & CMB_TemperatureUnits.RENVEVIAListSelectedNameDisplayText & ")")
                Else
                    .set_TextMatrix(0, 2, "% Pressure of" & vbCrLf & "Steady State")
                    .set_TextMatrix(0, 3, "% Temperature of" & vbCrLf & "Steady State")
                End If
                ' Row 0 is the header, so numbering starts at 1; a grid with 5 rows gets labels 1
                ' through 4 in column 0.
                For RowCount = 1 To .Rows - 1
                    .set_TextMatrix(RowCount, 0, ToSTR(RowCount))
                Next
                ' Header cells are bottom-centred; among data columns the point column is centred
                ' and the numeric columns are right-aligned.
                .set_FixedAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
                .set_FixedAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
                .set_FixedAlignment(2, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
                .set_FixedAlignment(3, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
                .set_ColAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
                .set_ColAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)
                .set_ColAlignment(2, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)
                .set_ColAlignment(3, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)
            End With

            SizeGridGenericTopBottomRowsOnly(GRD_TransientData_FirstTransient, 10, 0)
            SizeGridGenericTopBottomRowsOnly(GRD_TransientData_SecondTransient, 10, 0)
        Next

        ' Only the first grid gets a pre-filled starting row; the second grid keeps whatever rows
        ' it holds.
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)
    End Sub

    ''' <summary>
    ''' Runs only when the transient starts at a time. Row 1 is shaded with the control colour
    ''' across columns 1 to Cols - 1 (1 to 3 with four columns) and given time 0. In absolute mode
    ''' the steady pressure and temperature text is copied in, or "Undefined" when it is not numeric
    ''' (e.g. an empty box). In relative mode both columns get 100, meaning 100% of steady state.
    ''' </summary>
    Private Sub LoadTransientFirstRow(ByVal GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        If Not OPT_StartTransient_Time.Checked Then Exit Sub
        With GRD
            .set_Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1, System.Drawing.SystemColors.Control)
            .set_TextMatrix(1, 1, "0")
            If OPT_AbsoluteTransient_Absolute.Checked Then
                If IsNumeric(TXT_Pressure.Text) Then
                    .set_TextMatrix(1, 2, TXT_Pressure.Text)
                Else
                    .set_TextMatrix(1, 2, "Undefined")
                End If
                If IsNumeric(TXT_Temperature.Text) Then
                    .set_TextMatrix(1, 3, TXT_Temperature.Text)
                Else
                    .set_TextMatrix(1, 3, "Undefined")
                End If
            Else
                .set_TextMatrix(1, 2, "100")
                .set_TextMatrix(1, 3, "100")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clears transient slot Index on JPresKnown, reloads it from the matching grid, and graphs it
    ''' only if at least one data point came through. The X and Y units are taken directly from the
    ''' grid header text. An Index other than 0 or 1 changes nothing.
    ''' </summary>
    Private Sub UpdateTransGraph(ByRef Index As Integer)
        Dim GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Select Case Index
            Case 0
                GRD = GRD_TransientData_FirstTransient
                With FormJctObj.JPresKnown
                    .ClearAllTransientData(Index, False, 1)
                    With FormJctObj.JPresKnown(Index)
                        .ResetNumYGroups(2)
                        .TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                    End With
                End With
                ' Index 0 graphs both Y groups, with the temperature caption passed as the
                ' second-axis units; index 1 passes 0 and empty labels instead.
                If FormJctObj.JPresKnown(Index).NumDataPoints > 0 Then
                    With FormJctObj.JPresKnown(Index)
                        .XUnits = GRD_TransientData_FirstTransient.get_TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_FirstTransient.get_TextMatrix(0, 2)
                        .YUnits(2) = GRD_TransientData_FirstTransient.get_TextMatrix(0, 3)
                        ' The temperature caption is saved before the graph call and written back
                        ' afterwards, so YUnits(2) ends up as the grid caption whatever
                        ' DisplayQuickGraphData does with it.
                        Dim SpecialCaseUnits As String = FormJctObj.JPresKnown(Index).YUnits(2)
                        ' Line breaks in captions become spaces for axis titles; e.g. "Static
                        ' Press." + CrLf + "(psia)" becomes "Static Press. (psia)".
                        DisplayQuickGraphData(Me, FormJctObj.JPresKnown(Index), "", "", "Junction J" & FormJctObj.Number.ToString() & " Transient Data", 2, SpecialCaseUnits, .YUnits(1).Replace(Environment.NewLine, " "), .YUnits(2).Replace(Environment.NewLine, " "), 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                        FormJctObj.JPresKnown(Index).YUnits(2) = SpecialCaseUnits
                    End With
                End If

            Case 1
                GRD = GRD_TransientData_SecondTransient
                With FormJctObj.JPresKnown
                    .ClearAllTransientData(Index, False, 1)
                    With FormJctObj.JPresKnown(Index)
                        .ResetNumYGroups(2)
                        .TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2, 1, 0)
                    End With
                End With
                If FormJctObj.JPresKnown(Index).NumDataPoints > 0 Then
                    With FormJctObj.JPresKnown(Index)
                        .XUnits = GRD_TransientData_SecondTransient.get_TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_SecondTransient.get_TextMatrix(0, 2)
                        .YUnits(2) = GRD_TransientData_SecondTransient.get_TextMatrix(0, 3)
                        DisplayQuickGraphData(Me, FormJctObj.JPresKnown(Index), "", "", "Junction J" & ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
                    End With
                End If
        End Select
    End Sub
	''' <summary>
	''' Gives the Optional tab image 4 when the design factor text is anything other than exactly
	''' "1", or when the filling/draining vent box is checked. Because the test compares strings,
	''' "1.0" counts as changed.
	''' </summary>
	Private Sub CheckOptionalDataOnTab()
		
		With TAB_Optional
			.Text = TAB_Optional.Text.Trim()
			If TXT_DesignFactorJct.Text <> "1" Then
				.ImageIndex = 4
			ElseIf CHK_FillingDrainingVentProperties.Checked Then 
				.ImageIndex = 4
			Else
				.ImageIndex = - 1
			End If
		End With
		
	End Sub

	''' <summary>
	''' Global-edit usage hides the Status tab; setting another usage afterwards does not show it
	''' again. UnloadJctData reads the backing field mvarFormUsage directly.
	''' </summary>
	Public Property FormUsage() As GlobalDeclarations.specwinUsageEnum
		Get
			FormUsage = mvarFormUsage
		End Get
		Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
			mvarFormUsage = Value
			If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then TAB_Status.TabVisible = False
		End Set
	End Property
	
	''' <summary>
	''' Maps the cost option buttons to OptimizeFlag values 0, 2 and 3. If none of the three is
	''' checked, the flag keeps its previous value.
	''' </summary>
	Private Sub TransferOptimizationData()

		' Errors are skipped only when EXE_Mode is set; otherwise they propagate to the caller.
		If EXE_Mode Then On Error Resume Next
		
		With FormJctObj.JPresKnown
			If OPT_IncludeCost_DoNotInclude.Checked Then
				.OptimizeFlag = 0
			ElseIf OPT_IncludeCost_CostReportOnly.Checked Then 
				.OptimizeFlag = 2
			ElseIf OPT_IncludeCost_All.Checked Then 
				.OptimizeFlag = 3
			End If
		End With
		
	End Sub
	
	''' <summary>
	''' Replaces FormJctObj with a fresh temporary junction of the pressure-specified type. It must
	''' run before any load or transfer, because those routines all dereference FormJctObj.
	''' </summary>
	Private Sub SetFormObj()
		
		FormJctObj = Nothing
		FormJctObj = New JunctionCommon
		FormJctObj.ThisIsATempObj = True
		FormJctObj.InitializeJctType(ComponentTypeEnum.cPresSpecCompID)
		
	End Sub
	
	''' <summary>
	''' Read-only mode removes every way to commit changes or switch junctions, and places the
	''' read-only label exactly where the OK button was.
	''' </summary>
	Private Sub SetupReadOnly()
		BTN_OK.Visible = False
		BTN_Cancel.Text = "Close"
		BTN_Jump.Enabled = False
		CMB_SameAs.Enabled = False
		LBL_SameAs.Enabled = False
		CMB_CustomList.Enabled = False
		LBL_CustomList.Enabled = False
		With LBL_ReadOnly
			.Left = BTN_OK.Left
			.Top = BTN_OK.Top
			.Visible = True
		End With
	End Sub
	
	''' <summary>
	''' LoadFlag stays True for the whole load. The custom object's data is set up, copied into
	''' FormJctObj, then unloaded again. The optimization and transient transfers run between those
	''' steps, and only then does Load_PressureJctData fill the controls. Under EXE_Mode a failing
	''' step is skipped, so LoadFlag is still cleared at the end.
	''' </summary>
	Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
		
		If EXE_Mode Then On Error Resume Next
		
		LoadFlag = True
		
		CustomJctObj(CustomIndex).SetUpCustomData(0, "")
        FormJctObj.SetInternalToCustomJct(CustomJctObj(CustomIndex))
        FormJctObj.CustomName = CustomJctObj(CustomIndex).CustomName
        TransferOptimizationData()
		
		TransferTransientData()
		
        CustomJctObj(CustomIndex).UnloadCustomData()
		
		Load_PressureJctData()
		
		LoadFlag = False
		' The toggle runs only when HighlightOn equals -1, the Integer value of True in VB.
		If HighlightOn = -1 Then ToggleHighlightTwice()
		
	End Sub
	''' <summary>
	''' Returns False to keep the form open. The stages run in order: the DataOnCloseOK check, the
	''' junction-number confirmation, the transfer of controls into FormJctObj, the units and
	''' consistency checks, the save-state check, change flags and undo, and finally the copy into
	''' JctObj(CurrentJctIndex). Any stage that exits early leaves the stored junction untouched.
	''' </summary>
	Private Function UnloadJctData() As Boolean
        Dim msg As String
		Dim r As Integer
		Dim ClearOK As Boolean
		UnloadJctData = True
		ClearOK = True
		
		If EXE_Mode Then On Error Resume Next
		
		'Check to see if there is data in the form.
		r = DataOnCloseOK()
		' A DataOnCloseOK result of 0 stops the close before anything is transferred.
		If r = 0 Then
			UnloadJctData = False
			Exit Function
		End If
		
		If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Then
			
			' A renumbered existing junction needs the user's confirmation first. If they cancel,
			' SuppressClearOutput and the saved state are restored and the form stays open.
			' Otherwise output erasure is required, and ClearOK = False skips the later save-state
			' computation so this value is not overwritten.
			If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number Then
				If cCurrentJctIndex > 0 Then
					ClearOK = False
					SuppressClearOutput = False
					If UserCancelCheck(False, False) Then
						SuppressClearOutput = True
						ModelSavedStateAfterClose = ModelSavedFlag
						UnloadJctData = False
						Exit Function
					End If
					ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
				End If
			End If
		End If
		
		' This transfer must come before the checks below, because they read the values through
		' FormJctObj.JPresKnown.
		Transfer_PressureJct_Data(True)
        If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Then

            Dim proceed As Boolean = True
            Dim ErrMsg As String = ""

            ' When GetAppNumber returns 20 and UnitsExist rejects either the temperature or the
            ' pressure units, the steady/transient consistency check is skipped.
            If GetAppNumber(ErrMsg) = 20 Then
                If Not UnitsExist(FormJctObj.JPresKnown.TemperatureUnits) Or Not UnitsExist(FormJctObj.JPresKnown.PressureUnits) Then
                    proceed = False
                End If
            End If

            If proceed Then
                If Not FormJctObj.JPresKnown.SteadyTransientConsistent(FormJctObj, msg, False) Then
                    ' A Yes answer to the consistency warning returns False and keeps the form
                    ' open; any other answer continues the close.
                    If ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0) = Windows.Forms.DialogResult.Yes Then
                        UnloadJctData = False
                        Exit Function
                    End If
                End If
            End If
        End If

        If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal And ClearOK Then

            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            ' A save state of -999 aborts the close and puts back the model's current saved flag.
            If ModelSavedStateAfterClose = CType(-999, GlobalDeclarations.ModelSaveFlagEnum) Then
                ModelSavedStateAfterClose = ModelSavedFlag
                UnloadJctData = False
                Exit Function
            End If
        End If


        ' These comparisons must run before the copy at the end of this function, which overwrites
        ' the stored junction. The redraw flag is set when the edit changes whether
        ' first-transient pressure or temperature varies, or changes the Periodic setting.
        If (FormJctObj.JPresKnown(0).YDataVaries(1) <> JctObj(CurrentJctIndex).JPresKnown(0).YDataVaries(1)) Or (FormJctObj.JPresKnown(0).YDataVaries(2) <> JctObj(CurrentJctIndex).JPresKnown(0).YDataVaries(2)) Or FormJctObj.JPresKnown.Periodic <> JctObj(CurrentJctIndex).JPresKnown.Periodic Then
            GraphicsChange = True
        End If

        ' An image size change forces a redraw only when the stored junction is selected.
        If (FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize) And JctObj(CurrentJctIndex).Selected Then GraphicsChange = True
		
		' A number change is recorded as one undo action with the old and new numbers and then
		' finalized as its own undo set.
		If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False) Then
			'Add an undo/redo action specifying this property change
            GlobalDeclarations.UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
			'Finalize the undo act
            GlobalDeclarations.UndoRedoManager.FinalizeUndoSet(False)
		End If
		
		' Copy mode 2 writes the edits into the model. The final transfer then runs only for the
		' two normal usages, so global edits skip it.
		JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)
		If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Or FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump Then DoFinalJctSpecXfer(Me, CurrentJctIndex)


        With JctObj(CurrentJctIndex) 'store the last covered pipe elevation bc of the bug 4004
            ' When ElevationSpecified is 2, the junction's elevation and units are remembered in
            ' ParameterData as the last elevation.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With

	End Function
End Class
