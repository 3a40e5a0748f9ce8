' Keeps the pipe editor's heat-transfer grid, ambient-condition controls, wavespeed box and tab
' status icons in step with what the user enters, and restores or copies pipe data on cancel or
' when copying from a parent. Grid edits go through the combo close-up handler, which commits the
' new cell text and then updates the value, thickness or convection cells that depend on it. The
' handler ends by recoloring the grid and refreshing highlights. Several routines read the
' material, size and type combos the same way and index PipeMaterialList with them. FormPipeObj is
' shared with TransferPipeData and LoadPipeData, and PipeObj(0) is used as a scratch slot while
' copying.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ASMEB31
Imports CodeBase.PipingComponents.Pipe.AnalysisTypes
Imports C1.Win.C1FlexGrid

Imports PipingComponents

Partial Friend Class Pipe_Form
	Inherits System.Windows.Forms.Form

	Private Sub GRD_HeatTransfer_ComboCloseUp(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs)
		' Errors are suppressed only when EXE_Mode is set; otherwise a runtime error propagates to
		' the caller.
		If EXE_Mode Then On Error Resume Next

		Dim c As Integer
		Dim N As Integer
		Dim T As Integer
		Dim strMsg As String
		Dim TempStr As String

        With GRD_HeatTransfer

			' c, N and T pick the library entry for the chosen material, size and type; N and T
			' become -1 when no size or type is selected.
			c = CMB_Material.RENVEVIAListSelectedValue
			If CMB_Size.SelectedItem Is Nothing Then  ' < 0
				N = -1
			Else
				N = CMB_Size.RENVEVIAListSelectedValue
			End If
			If CMB_Type.SelectedItem Is Nothing Then  ' < 0
				T = -1
			Else
				T = CMB_Type.RENVEVIAListSelectedValue
			End If

			' An unchanged value exits early, so none of the dependent cells, colors or highlights
			' are recomputed. Otherwise the edit is written into the cell first so every branch
			' below reads the new value from TextMatrix.
			If .EditText = .TextMatrix(eventArgs.Row, eventArgs.Col) Then
				Exit Sub
			Else
				TempStr = .EditText
				.TextMatrix(eventArgs.Row, eventArgs.Col) = .EditText
			End If

			' Column 2 holds each row's data source, column 3 its material or value, column 4
			' thickness, and column 6 the convection model. The inner Select uses Row - 1, so grid
			' row 2 is case 1 and grid row 7 is case 6.
			Select Case eventArgs.Col
				Case 2
					Select Case eventArgs.Row - 1
						Case 1
							' Row 2 is internal convection. Source 1 fills column 6 with the
							' Gnielinski model name. Source 0 blanks it for user entry and
							' right-aligns it.
							Select Case IntConvSourceIndex((.TextMatrix(eventArgs.Row, eventArgs.Col)))
								Case 1
									.TextMatrix(eventArgs.Row, 6) = GetInternalConvectionModelText(pipeIntConvectionEnum.pipeIntConvectionGnielinski)
                                    SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 2, 6)
								Case 0
									.TextMatrix(eventArgs.Row, 6) = "" 'User Specified
                                    SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.RightCenter, 2, 6)
							End Select
						Case 2
							' Row 3 is pipe conductivity. Choosing the material library when the
							' material has no conductivity data shows a warning and reverts the
							' source cell to User Specified.
							Select Case KSourceIndex(.TextMatrix(eventArgs.Row, eventArgs.Col))
								Case 1 'Material Library
									If Not PipeMaterialList(c).DataExists(CondApproxIndex.pipeConduct) Then
										strMsg = "No conductivity data exist for this pipe material. Use the tools in the Pipe Material Library to add conductivity data."
										ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
										.TextMatrix(eventArgs.Row, eventArgs.Col) = KSourceText(0)
                                        SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 3, 3)
									Else
										' A single curve-fit constant is a constant conductivity,
										' so its value is shown directly; more constants mean a
										' temperature-dependent fit, shown only as "From Library".
										If PipeMaterialList(c).NumCurveFitConsts(CondApproxIndex.pipeConduct) = 1 Then
											.TextMatrix(eventArgs.Row, 3) = ToSTR(PipeMaterialList(c).CurveFitConstant(1, 0))
                                            SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 3, 3)
										Else
											.TextMatrix(eventArgs.Row, 3) = "From Library"
                                            SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 3, 3)
										End If
										SetThicknessInGrid(eventArgs.Row)
									End If
								Case 0 'User Specified
									.TextMatrix(eventArgs.Row, 3) = "" 'User Specified
                                    SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 3, 3)
							End Select
						Case 3, 4, 5
							' Rows 4 to 6 are insulation layers. Each library choice is checked
							' for available data; with none, the user is warned and the source
							' reverts to User Specified.
							Select Case KSourceIndex(.TextMatrix(eventArgs.Row, eventArgs.Col))
								Case 1 'Material Library
									If PipeMaterialList(c).PipeSize(N).PipeType(T).NumInsulationDataSets(-1, -1) = 0 Then
										strMsg = "No insulation data sets exist for this pipe material. Use the tools in the Pipe Material Library to create an insulation data set."
										ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
										.TextMatrix(eventArgs.Row, eventArgs.Col) = KSourceText(0)
                                        SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, eventArgs.Row, 3)
									Else
										' With data present, the default data set name goes into
										' column 3, and SetThicknessInGrid then looks that name up
										' to fill the thickness.
										.TextMatrix(eventArgs.Row, 3) = PipeMaterialList(c).PipeSize(N).PipeType(T).InsulationDataSetAndDatabaseDefault
                                        SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, eventArgs.Row, 3)
										SetThicknessInGrid(eventArgs.Row)
									End If
								Case 2 'Insulation Library
									If NumCustomInsulations = 0 Then
										strMsg = "No insulation custom data exists. Use the tools on the Library menu to create an insulation library."
										ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
										.TextMatrix(eventArgs.Row, eventArgs.Col) = KSourceText(0)
                                        SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, eventArgs.Row, 3)
									Else
										' The first custom insulation, index 1, becomes the
										' default choice for the layer.
										.TextMatrix(eventArgs.Row, 3) = CustomInsulationObj(1).Name
                                        SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, eventArgs.Row, 3)
									End If
								Case 0 'User Specified
									.TextMatrix(eventArgs.Row, 3) = "" 'User Specified
                                    SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, eventArgs.Row, 3)
							End Select
						Case 6
							' Row 7 is external convection. Choosing source 1 clears column 3 and
							' sets forced convection as the model. Choosing 0 blanks the model and
							' the velocity/depth box.
							Select Case IntConvSourceIndex((.TextMatrix(eventArgs.Row, eventArgs.Col)))
								Case 1
									Me.GRD_HeatTransfer.TextMatrix(eventArgs.Row, 3) = "" ' removed material/library entry since we no longer supports external convection in the material library
                                    .TextMatrix(eventArgs.Row, 6) = GetExternalConvectionModelText(pipeExtConvectionEnum.ForcedConvection)
                                    SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 7, 6)
								Case 0
                                    TXT_FluidVelocity_PipeDepth.Text = "" 'User Specified
                                    GRD_HeatTransfer.TextMatrix(eventArgs.Row, 6) = ""
									.TextMatrix(eventArgs.Row, 6) = ""
                                    SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.RightCenter, 7, 6)
							End Select
                            ' Runs after either row 7 branch so the ambient fluid frame and
                            ' velocity controls follow the new source and model.
                            SetupExternalConvection()

					End Select
				Case 3  ' insulation material values
                    ' A new material or data set name in column 3 refreshes that row's thickness,
                    ' but only when the row's source is the material library.
                    Select Case eventArgs.Row
                        Case 2
                            If KSourceIndex(.TextMatrix(eventArgs.Row, 2)) = 1 Then
                                SetThicknessInGrid(eventArgs.Row)
                            End If
                        Case 3 To 6
                            If KSourceIndex(.TextMatrix(eventArgs.Row, 2)) = 1 Then      'pipe material
                                SetThicknessInGrid(eventArgs.Row)
                            End If
                    End Select
				Case 4
                    Select Case eventArgs.Row
                        Case 1
                            ' Row 1, column 4 holds the thickness unit used by SetThicknessInGrid,
                            ' so changing it rewrites the thicknesses in rows 3 to 6 in the new
                            ' unit.
                            UpdateHTGridThickness()
                    End Select
                Case 6
                    Select Case eventArgs.Row
                        Case 7
                            SetupExternalConvection()
                    End Select
			End Select
		End With
		' Runs for every committed change, including those that hit no case above.
		SetGridBackColors()
		ToggleHighlightTwice()
	End Sub
	''' <summary>
	''' Sets the ambient-condition frame for the chosen heat-transfer model. For buried pipe, the
	''' velocity label, box and unit combo are reused for burial depth, and the fluid frame is
	''' hidden and shrunk to height 81. Otherwise the frame is height 125. The source in column 2 of
	''' HTEditorRow sets the fluid frame, then the model in row 7, column 6 sets the velocity
	''' controls. Because the model Select runs second, its Enabled and Text settings win over the
	''' source branch.
	''' </summary>
	Private Sub SetupExternalConvection()
        If CMB_HeatTransferModel.RENVEVIAListSelectedValue = pipeHTResistanceEnum.pipeHTBuried Then
            ' if user selected buried pipe, the depth is easily specified in the spreadsheet and the ambient temp is the deep earth temp.
            FRM_AmbientFluid.Visible = False
            LBL_FluidVelocity_PipeDepth.Enabled = True
            LBL_FluidVelocity_PipeDepth.Text = "Buried Pipe Depth:"
            TXT_FluidVelocity_PipeDepth.Enabled = True
            CMB_FluidVelocity_PipeDepthUnits.Enabled = True
            FRM_AmbientConditions.Height = 81
        Else
            Dim iHTLayerSourceIndexSelected As Integer
            Dim iExtConvectionModelIndex As Integer
            Dim currentInsulationIndicator As String
            'determine what is specified on the grid
            currentInsulationIndicator = GRD_HeatTransfer.TextMatrix(HTEditorRow, 2)
            iHTLayerSourceIndexSelected = IntConvSourceIndex(currentInsulationIndicator)
            currentInsulationIndicator = GRD_HeatTransfer.TextMatrix(7, 6)
            iExtConvectionModelIndex = GetExternalConvectionModelIndex(currentInsulationIndicator)
            ' default to showing the frame for all normal, non-buried pipe cases.
            FRM_AmbientConditions.Height = 125
            FRM_AmbientFluid.Visible = True
            ' set the state of the frame for describing the ambient fluid
            Select Case iHTLayerSourceIndexSelected
                ' Source 0 unchecks both fluid options and disables the whole fluid and velocity
                ' group.
                Case 0
                    OPT_Air.Checked = False
                    OPT_Water.Checked = False
                    FRM_AmbientFluid.Enabled = False
                    LBL_FluidVelocity_PipeDepth.Enabled = False
                    LBL_FluidVelocity_PipeDepth.Text = "Fluid Velocity:"
                    TXT_FluidVelocity_PipeDepth.Enabled = False
                    CMB_FluidVelocity_PipeDepthUnits.Enabled = False
                Case 1
                    FRM_AmbientFluid.Enabled = True
                    ' Source 1 defaults to air when neither fluid is chosen, so the options are
                    ' never both unchecked while enabled.
                    If Not OPT_Air.Checked And Not OPT_Water.Checked Then
                        OPT_Air.Checked = True
                    End If
            End Select
            ' set the state of the controls talking about fluid velocity and buried pipe
            Select Case iExtConvectionModelIndex
                ' Only forced convection needs a fluid velocity. Free and user-specified
                ' convection clear and disable the box so no stale velocity remains.
                Case pipeExtConvectionEnum.ForcedConvection
                    LBL_FluidVelocity_PipeDepth.Enabled = True
                    LBL_FluidVelocity_PipeDepth.Text = "Fluid Velocity:"
                    TXT_FluidVelocity_PipeDepth.Enabled = True
                    CMB_FluidVelocity_PipeDepthUnits.Enabled = True
                Case pipeExtConvectionEnum.FreeConvection
                    LBL_FluidVelocity_PipeDepth.Enabled = False
                    LBL_FluidVelocity_PipeDepth.Text = "Fluid Velocity:"
                    TXT_FluidVelocity_PipeDepth.Text = ""
                    TXT_FluidVelocity_PipeDepth.Enabled = False
                    CMB_FluidVelocity_PipeDepthUnits.Enabled = False
                Case pipeExtConvectionEnum.UserSpecified       '=2
                    LBL_FluidVelocity_PipeDepth.Enabled = False
                    LBL_FluidVelocity_PipeDepth.Text = "Fluid Velocity:"
                    TXT_FluidVelocity_PipeDepth.Text = ""
                    TXT_FluidVelocity_PipeDepth.Enabled = False
                    CMB_FluidVelocity_PipeDepthUnits.Enabled = False
            End Select
        End If
		' Runs on both the buried and non-buried paths.
		ToggleHighlightTwice()
	End Sub
	''' <summary>
	''' Turns the optimize and cost option pair into the modeled and user-locked arguments for the
	''' sizing tab check, passing how many constraints are selected. The cost option maps as
	''' do-not-include to not user-controlled, report-only to user-locked, and all to
	''' user-controlled. If neither optimize option is checked, nothing is updated.
	''' </summary>
	Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Constraints.SelectedIndexChanged
		If OPT_Optimize_DoNotOptimize.Checked Then
			If OPT_IncludeCost_DoNotInclude.Checked Then
                Call CheckOptimizationOnTab(TAB_Sizing, VariablesModeledEnum.VariablesNotModeled, OptimizeUserLockedEnum.NotUserControlled, LST_Constraints.SelectedIndices.Count)

			ElseIf OPT_IncludeCost_ReportOnly.Checked Then
                Call CheckOptimizationOnTab(TAB_Sizing, VariablesModeledEnum.VariablesNotModeled, OptimizeUserLockedEnum.UserLocked, LST_Constraints.SelectedIndices.Count)

			ElseIf OPT_IncludeCost_All.Checked Then
                Call CheckOptimizationOnTab(TAB_Sizing, VariablesModeledEnum.VariablesNotModeled, OptimizeUserLockedEnum.UserControlled, LST_Constraints.SelectedIndices.Count)

			End If
		ElseIf OPT_Optimize_Optimize.Checked Then
            If OPT_IncludeCost_DoNotInclude.Checked Then
                Call CheckOptimizationOnTab(TAB_Sizing, VariablesModeledEnum.VariablesModeled, OptimizeUserLockedEnum.NotUserControlled, LST_Constraints.SelectedIndices.Count)

            ElseIf OPT_IncludeCost_ReportOnly.Checked Then
                Call CheckOptimizationOnTab(TAB_Sizing, VariablesModeledEnum.VariablesModeled, OptimizeUserLockedEnum.UserLocked, LST_Constraints.SelectedIndices.Count)

            ElseIf OPT_IncludeCost_All.Checked Then
                Call CheckOptimizationOnTab(TAB_Sizing, VariablesModeledEnum.VariablesModeled, OptimizeUserLockedEnum.UserControlled, LST_Constraints.SelectedIndices.Count)

            End If
        End If
	End Sub
	''' <summary>
	''' Recomputes the displayed wavespeed only when it is set to be calculated. Each dimension is
	''' converted to feet only when its unit combo has text; otherwise it stays 0. The modulus is
	''' converted with ConvertPressure using an empty target unit, and the fluid bulk modulus is
	''' converted the same way.
	''' </summary>
	Private Sub TXT_C1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_C1.TextChanged
		Dim Multiplier As Single
		Dim Thickness As Single
		Dim Diameter As Single
		Dim Modulus As Single
		Dim C1 As Single
		Dim Wavespeed As Single
		Dim Density As Single
		Dim LiquidModulus As Single

		If OPT_Wavespeed_Calculated.Checked Then

			If Not String.IsNullOrEmpty(CMB_WallThicknessUnits.Text) Then
                Thickness = CSingle(TXT_WallThickness.Text, False, False) * Convert_To_Feet(CMB_WallThicknessUnits.Text)
			End If
			If Not String.IsNullOrEmpty(CMB_InnerDiameterUnits.Text) Then
                Diameter = CSingle(TXT_InnerDiameter.Text, False, False) * Convert_To_Feet(CMB_InnerDiameterUnits.Text)
			End If
			If Not String.IsNullOrEmpty(CMB_ModulusElasticityUnits.Text) Then
                Modulus = ConvertPressure(CSingle(TXT_ModulusElasticity.Text, False, False), CMB_ModulusElasticityUnits.Text, "", -1)
			End If
			C1 = CSingle(TXT_C1.Text, False, False)

			' With constant properties, density and bulk modulus come from the system data;
			' otherwise they come from the pipe object being edited. Density is converted to
			' lbm/ft3 in both cases.
			If SystemData.VariableProperties = VariablePropertiesEnum.PropertiesConstant Then
                If UnitsExist(SystemData.DensityUnits) Then Density = SystemData.Density * Convert_To_lbm_ft3(SystemData.DensityUnits)
                If UnitsExist(SystemData.BulkModulusUnits) Then LiquidModulus = ConvertPressure(SystemData.BulkModulus, SystemData.BulkModulusUnits, "", -1)
			Else
                If UnitsExist(FormPipeObj.FluidDensityUnits) Then Density = FormPipeObj.FluidDensity * Convert_To_lbm_ft3(FormPipeObj.FluidDensityUnits)
                If UnitsExist(FormPipeObj.FluidBulkModulusUnits) Then LiquidModulus = ConvertPressure(FormPipeObj.FluidBulkModulus, FormPipeObj.FluidBulkModulusUnits, "", -1)
            End If

			Wavespeed = CalcWaveSpeed(Modulus, Thickness, Diameter, C1, Density, LiquidModulus)
			' Restraint index 10 applies a percentage increase, so with a computed 4000 and 10
			' entered, 4000 * (10 + 100) / 100 = 4400. An empty percentage forces 0, which blanks
			' the box below.
			If CMB_RestraintType.SelectedIndex = 10 Then
				If TXT_WavespeedIncrease.Text = "" Then
					Wavespeed = 0
				Else
					Multiplier = CSingle(TXT_WavespeedIncrease.Text, False, False)
					Wavespeed = Wavespeed * (Multiplier + 100) / 100
				End If
			End If
			' CalcWaveSpeed works in ft/s, so only a positive result is converted to the display
			' unit; zero or negative results leave the box empty.
			If Wavespeed > 0 Then
                Wavespeed = Wavespeed * Convert_From_FPS(CMB_WavespeedUnits.Text)
				TXT_Wavespeed.Text = ToSTR(Wavespeed)
			Else
				TXT_Wavespeed.Text = ""
			End If
		End If

	End Sub
	''' <summary>
	''' An empty thickness is accepted. Non-numeric text or a value at or below zero shows the
	''' matching message, then refocuses the box with its whole text selected so the user can retype
	''' it.
	''' </summary>
	Private Sub TXT_InsulationThickness_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		If EXE_Mode Then On Error Resume Next

		Dim Cancel As Boolean
		Dim strMsg As String
		Dim WrongDatatype As Boolean
		Dim NotRealPositive As Boolean

		strMsg = "Error validating data."
		WrongDatatype = False
		NotRealPositive = False

		With TXT_InsulationThickness
			If .Text <> "" Then
				If Not IsNumeric(.Text) Then
					WrongDatatype = True
				Else
					If CSingle(.Text, False, False) <= 0 Then
						NotRealPositive = True
					End If
				End If
			End If

			If WrongDatatype Or NotRealPositive Then
				If WrongDatatype Then
					' The numeric check comes first, so "abc" gets the real-number message and "0"
					' or "-2" get the positive message.
					strMsg = "Only real numbers allowed in Thickness field."
				ElseIf NotRealPositive Then
					strMsg = "Thickness value must be greater than zero."
				End If
                Call ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
				Cancel = True
				TXT_InsulationThickness.Focus()
				TXT_InsulationThickness.SelectionStart = 0
				TXT_InsulationThickness.SelectionLength = TXT_InsulationThickness.Text.Length
			End If
		End With
	End Sub
	Private Sub TXT_Length_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	End Sub
	Private Sub TXT_Length_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	End Sub

    ''' <summary>
    ''' Replaces the form's pipe object with a new one marked as temporary and clears the
    ''' graphics-changed flag.
    ''' </summary>
    Private Sub SetFormObj()

        FormPipeObj = Nothing
        FormPipeObj = New Pipe_Cls
        GraphicsChange = False

        FormPipeObj.ThisIsATempObj = True

    End Sub
	Private Sub UpdateStatusList()
		If EXE_Mode Then On Error Resume Next

        ' The form's current control values must be copied into FormPipeObj first, or the status
        ' list would describe stale data.
        TransferPipeData(False)    'This puts current data in FormPipeObj

        FormPipeObj.ShowSpecWindowStatus(LST_Undefined)

	End Sub
	''' <summary>
	''' Copies chosen data from the parent pipe into this form. It does nothing for parent index 0
	''' or when the form has no current pipe. PipeObj(0) is loaded with the form's current data,
	''' without sizes, before the copy dialog opens. If the user accepts, the slot's contents are
	''' copied back into FormPipeObj and the controls are reloaded. The slot is emptied on both
	''' paths.
	''' </summary>
	Private Sub CopyParentData(ByRef ParentIndex As Integer)
        If EXE_Mode Then On Error Resume Next

        If ParentIndex = 0 Or CurrentPipeIndex = 0 Then Exit Sub

        If PipeObj(0) Is Nothing Then PipeObj(0) = New Pipe_Cls

        TransferPipeData(False)

        PipeObj(0).CopyMeFrom(FormPipeObj, CopyType.CopyEverythingNoSizes)

        Dim PipeDataForm As CopyDataFromPipeJct_Form = New CopyDataFromPipeJct_Form With {
            .OtherObjTag = ObjectType.Pipe,
            .OtherObjIndex = ParentIndex
        }

        PipeDataForm.ShowPipeSameAsParent(Me)

		' The same-as combo is reset whether or not the copy is cancelled.
		CMB_SameAs.SelectedIndex = (-1)
		If PipeDataForm.Cancelled Then
            PipeObj(0) = Nothing
            PipeDataForm = Nothing
        Else
			PipeDataForm = Nothing

            FormPipeObj.CopyMeFrom(PipeObj(0), CopyType.CopyEverythingNoSizes)
			'If a pipe was selected then LoadPipeData() will sort out which resistances need
			'to be made read only.

            LST_SizeRanges.SelectedIndex = -1	  'This is not being unselected in LoadAddLossLocal

			' LoadFlag stays set across both loads so control change handlers can tell they are
			' being filled programmatically.
			LoadFlag = True
			LoadPipeData()
			LoadAddLossLocal()
			LoadFlag = False 'If this flag is set false before the LoadAddLossLocal is called then the NV text box will become visible for FV model and once that happens then the added loss data does not make it into the text box
            PipeObj(0) = Nothing
            If HighlightOn Then
                ToggleHighlightTwice()
            End If
        End If
    End Sub
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		Dim Index As Integer
		Dim ThisPipeFormObj As Pipe_Cls

		' With variable fluid properties, the system data and every pipe except the one being
		' edited are restored from their saved copies. InitialPipesData is zero-based, so pipe
		' Index comes from element Index - 1.
		If SystemData.VariableProperties = VariablePropertiesEnum.PropertiesFunctionPT Or SystemData.VariableProperties = VariablePropertiesEnum.PropertiesFunctionH Then
            Call SystemData.CopyMeFrom(InitialSystemData, CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, True)
            'restore all of the pipe properties that changed when variable fluid properties was enabled
            For Index = 1 To InitialPipesData.Count
                If Index <> FormPipeObj.PipeIndex Then PipeObj(Index).CopyMeFrom(InitialPipesData(Index - 1), CopyType.CopySomethingElseNameID)
            Next Index
        End If

        ' The edited pipe's design alerts are replaced with the saved IDs, which are read from 1
        ' to NumSaveDAIDs and re-added as warnings.
        If CurrentPipeIndex > 0 Then
            ThisPipeFormObj = PipeObj(CurrentPipeIndex)
            Call ThisPipeFormObj.ClearAllDesignAlerts()
            For i As Integer = 1 To NumSaveDAIDs
                Call ThisPipeFormObj.AddDesignAlert(SaveDAIDs(i), ErrLvlEnum.ErrLvl_Warning)
            Next
            ThisPipeFormObj = Nothing
        End If

        DialogResult = System.Windows.Forms.DialogResult.Cancel
		SuppressClearOutput = False
		Me.Close()
	End Sub
	Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
		TXT_Notes.Text = ""
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
	End Sub
	Private Sub BTN_FluidProperties_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_FluidProperties.Click
	End Sub
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Pipe_Specifications_Window).OpenHelpFile()
	End Sub
	Private Sub BTN_Help_Wavespeed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HelpSource.HelpLinks(HelpSource.HelpEnum.Wavespeed).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Outer diameter at the ambient side, in feet. It starts from the solver-reduced inner
    ''' diameter and adds twice each applied layer's thickness for resistance order positions 2 to
    ''' 5. For example, an ID of 0.5 ft with one applied 0.1 ft layer gives 0.5 + 0.2 = 0.7 ft.
    ''' </summary>
    Private Function Calc_ODAmb(ByRef LocalPipe As Pipe_Cls) As Single
		Dim v As Object
        Dim objIndex As Integer

        With LocalPipe
            v = .IDFeet(diaChangeEnum.diaSolverReduced) 'Summing is done with element zero set to the pipe ID
			' skip the first one (the pipe layer) when calculating the total OD of the pipe and insulation
            For objIndex = 2 To 5
                If .HTResistance(.HTResistanceOrder(objIndex)).Applied Then
                    '=Sum from 2 to 5 of all insulation layer of (Layer(i).HTResistance.ThicknessFeet*2)
                    v = v + (.HTResistance(.HTResistanceOrder(objIndex)).ThicknessFeet(diaChangeEnum.diaSolver) * 2)
                End If
            Next
        End With
        Calc_ODAmb = v

    End Function

    ''' <summary>
    ''' Setting global-edit usage hides the Status tab. Other values leave the tab's visibility as
    ''' it is.
    ''' </summary>
    Public Property FormUsage() As specwinUsageEnum
        Get
            Return mvarFormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)
            mvarFormUsage = Value
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then TAB_Status.TabVisible = False
        End Set
    End Property

    ''' <summary>
    ''' Maps source index 0, 1 or 2 to its grid text. Any other index returns Nothing.
    ''' </summary>
    Private ReadOnly Property KSourceText(ByVal Index As Integer) As String
		Get
            Select Case Index
                Case 1
                    KSourceText = "Material Library"
                Case 0
                    KSourceText = "User Specified"
                Case 2
                    KSourceText = "Insulation Library"
            End Select

		End Get
	End Property
    ''' <summary>
    ''' Inverse of KSourceText. Text matching none of the three names leaves the Integer default 0,
    ''' so it is handled the same as User Specified.
    ''' </summary>
    Private ReadOnly Property KSourceIndex(ByVal testVal As String) As Integer
        Get

            If testVal = KSourceText(1) Then
                KSourceIndex = 1
            ElseIf testVal = KSourceText(2) Then
                KSourceIndex = 2
            ElseIf testVal = KSourceText(0) Then 'User Specified
                KSourceIndex = 0
            End If

        End Get
    End Property
	''' <summary>
	''' Used only when heat transfer is not modeled. The tab shows icon 2 for insulated or
	''' cased-buried pipe and no icon otherwise.
	''' </summary>
	Private Sub CheckInsulationOnTab()
		If IsHeatTransferModeled() Then
			Exit Sub
		End If
		With TAB_HeatTransfer
            .Text = TAB_HeatTransfer.Text.Trim           'trim before changing the imageindex since the RENVEVIA tab class will uppercase the text if the tab has an image
			Select Case CMB_InsulationType.SelectedIndex
				Case InsulationTypeIndex.Insulated, InsulationTypeIndex.CasedBuried
					.ImageIndex = 2
				Case Else
					.ImageIndex = -1
			End Select
		End With

	End Sub
	''' <summary>
	''' Used only when heat transfer is modeled. Any of the listed resistance models marks the tab
	''' with icon 2. Other model values fall back to the insulation-type check.
	''' </summary>
	Private Sub CheckHeatTransferOnTab()
		If Not IsHeatTransferModeled() Then
			Exit Sub
		End If
		With TAB_HeatTransfer
            Select Case CMB_HeatTransferModel.RENVEVIAListSelectedValue()
                Case pipeHTResistanceEnum.pipeHTSimple, pipeHTResistanceEnum.pipeHTElement, pipeHTResistanceEnum.pipeHTParallel, pipeHTResistanceEnum.pipeHTSeries, pipeHTResistanceEnum.pipeHTEnds, pipeHTResistanceEnum.pipeHTBuried, pipeHTResistanceEnum.pipeHTUserAdded
                    .ImageIndex = 2
                    .Text = TAB_HeatTransfer.Text.Trim
                Case Else
                    'calculates or no heat transfer
                    .Text = TAB_HeatTransfer.Text.Trim           'trim before changing the imageindex since the RENVEVIA tab class will uppercase the text if the tab has an image
                    Select Case CMB_InsulationType.RENVEVIAListSelectedValue()
                        Case InsulationTypeIndex.Insulated, InsulationTypeIndex.CasedBuried
                            .ImageIndex = 2
                        Case Else ' insulation = none or bare buried
                            .ImageIndex = -1
                    End Select
            End Select
		End With
	End Sub
    ''' <summary>
    ''' Icon 3 marks the tab while at least one design alert is checked.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()
        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim
            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rows 3 to 6 are the pipe and the three insulation layers, so this refreshes every thickness
    ''' cell after a unit change.
    ''' </summary>
    Private Sub UpdateHTGridThickness()
        'To enter the thickness for each row
        Dim iRow As Integer = 3

        While iRow <= 6
            Call SetThicknessInGrid(iRow)
            iRow += 1
        End While
    End Sub

    ''' <summary>
    ''' Thickness values come from the library in feet and are converted to the unit text in row 1,
    ''' column 4. For example, a unit that converts feet by a factor of 12 turns 0.125 ft into 1.5.
    ''' A result of zero or less leaves the cell as it was.
    ''' </summary>
    Private Sub SetThicknessInGrid(ByRef Row As Integer)
        'This sub calculates the thickness of a component and enters it in the grid.
        'This sub is called once per component.
        Dim c As Integer
        Dim N As Integer
        Dim T As Integer
        Dim Value As Single
        Dim SourceIndex As Integer

        c = CMB_Material.RENVEVIAListSelectedValue
        If CMB_Size.SelectedItem Is Nothing Then  ' < 0
            N = -1
        Else
            N = CMB_Size.RENVEVIAListSelectedValue
        End If
        If CMB_Type.SelectedItem Is Nothing Then  ' < 0
            T = -1
        Else
            T = CMB_Type.RENVEVIAListSelectedValue
        End If

        With GRD_HeatTransfer
            Select Case Row - 1
                Case 2   'Pipe
                    ' The pipe row is filled only when a type is selected with value above 0;
                    ' otherwise the user's entry is kept.
                    If T > 0 Then
                        With PipeMaterialList(c).PipeSize(N).PipeType(T)
                            Value = .WallThicknessFeet * Convert_From_Feet(GRD_HeatTransfer.TextMatrix(1, 4))
                        End With
                        If Value > 0 Then .TextMatrix(Row, 4) = ToSTR(Value)
                    End If
                Case 3, 4, 5
                    If KSourceIndex(.TextMatrix(Row, 2)) = 1 Then      'pipe material
                        With PipeMaterialList(c).PipeSize(N).PipeType(T)
                            ' The row's column 3 text is looked up as an insulation data set name.
                            ' A non-positive index gives 0, so the cell is left unchanged.
                            SourceIndex = .InsulationDataSetIndex((GRD_HeatTransfer.TextMatrix(Row, 3)), -1, True)
                            If SourceIndex > 0 Then
                                Value = .InsulationThicknessFeet(SourceIndex) * Convert_From_Feet(GRD_HeatTransfer.TextMatrix(1, 4))
                            Else
                                Value = 0.0#
                            End If
                        End With
                        If Value > 0 Then .TextMatrix(Row, 4) = ToSTR(Value)
                    End If
            End Select
        End With

    End Sub
End Class
