' Restores a pipe's material, size, type, geometry and friction entries after the material lists
' are rebuilt, fills the fluid property grid and viscosity summary from FormPipeObj, runs the two
' friction-source radio buttons, and builds the insulation data name list. LoadPipeRangeMaterials
' saves the current friction and dimension entries first. It reloads or narrows the material list,
' then passes the saved entries to ResetFrictionData only when the old selection survives.
' ResetFrictionData raises the radio handlers before it re-selects any values, so the lists it
' searches are already rebuilt. Option Compare Text makes every string "=" and "<>" test here
' case-insensitive, including the "(User Specified)" checks.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class Pipe_Form
	Inherits System.Windows.Forms.Form

	'Variable to Copy Pipe Object
	'-- Local Variable used to temporarily store FluidType
	'Place holder for selected fluid by name
	'Place holder for selected fluid by index
	'-- Index of the selected pipe

	Public WithEvents FRM_Size As System.Windows.Forms.GroupBox
	''' <summary>
	''' Lists the friction data set descriptions for the current material, size and type.
	''' LoadFrictionDatabase fills it, and it is enabled only while the Database option is in use.
	''' </summary>
	Public WithEvents CMB_FrictionDatabase As CodeBase.RENVEVIAComboBox
	''' <summary>
	''' Friction source option. ResetFrictionData maps code 0 to this button and code 1 to
	''' OPT_FrictionDatabase_Database.
	''' </summary>
	Public WithEvents OPT_FrictionDatabase_Unspecified As System.Windows.Forms.RadioButton
	Public WithEvents OPT_FrictionDatabase_Database As System.Windows.Forms.RadioButton
	''' <summary>
	''' Filled by SetupInsulationDataNames according to the source chosen in
	''' CMB_InsulationDataSource.
	''' </summary>
	Public WithEvents CMB_InsulationDataName As CodeBase.RENVEVIAComboBox
	Public WithEvents CMB_InsulationDataSource As CodeBase.RENVEVIAComboBox
	Public WithEvents LBL_InsulationDataName As System.Windows.Forms.Label

	''' <summary>
	''' Saves the friction, geometry and material/size/type entries. It then either reloads the full
	''' material list (normal case) or limits it to the material of the pipe's size range
	''' (optimization case). It re-selects what it can and restores friction only when material,
	''' size and type all match their saved values again.
	''' </summary>
	Private Sub LoadPipeRangeMaterials()
		On Error GoTo 0
		' Errors are raised normally unless EXE_Mode is set, in which case failing statements are
		' skipped and the method carries on.
		If EXE_Mode = True Then On Error Resume Next
		Dim PipeRangeIndex As Integer
		Dim MaterialName As String
		Dim Size As String
		Dim Type As String
		Dim FrictionDBType As Integer
		Dim FrictionDataSet As String
		Dim FrictionModel As String
		Dim FrictionValue As String
		Dim FrictionValueUnits As String
		Dim GeometryDisplay As Integer
		Dim InnerDiameter As String
		Dim InnerDiameterUnits As String
		Dim NonCylinder1 As String
		Dim NonCylinder1Units As String
		Dim NonCylinder2 As String
		Dim NonCylinder2Units As String
		Dim SizeIndex As Integer
		Dim IsMCU As Boolean
		Dim IsDID As Integer
		Dim bRet As Boolean

		' If neither option is checked, FrictionDBType keeps its default of 0, and
		' ResetFrictionData then selects the Unspecified option.
		If OPT_FrictionDatabase_Unspecified.Checked = True Then
			FrictionDBType = 0
		ElseIf OPT_FrictionDatabase_Database.Checked = True Then
			FrictionDBType = 1
		End If
		' These values are read now so they can be written back after the lists below are reloaded
		' and re-selected.
		FrictionDataSet = CMB_FrictionDatabase.Text
		FrictionModel = CMB_FrictionType.Text
		FrictionValue = TXT_Friction.Text
		FrictionValueUnits = CMB_FrictionUnits.Text

		GeometryDisplay = CMB_Geometry.RENVEVIAListSelectedValue
		InnerDiameter = TXT_InnerDiameter.Text.Trim
		InnerDiameterUnits = CMB_InnerDiameterUnits.Text.Trim
		NonCylinder1 = TXT_NonCylinder1.Text.Trim
		NonCylinder1Units = CMB_NonCylinder1Units.Text.Trim
		NonCylinder2 = TXT_NonCylinder2.Text.Trim
		NonCylinder2Units = CMB_NonCylinder2Units.Text.Trim

		MaterialName = CMB_Material.Text
		' For a user-specified material, the size key is the diameter text plus its units: "4"
		' with "in" gives "4 in". An empty diameter leaves Size empty, and Type is always empty.
		If MaterialName = "(User Specified)" Then
			Size = TXT_InnerDiameter.Text.Trim
			If Size <> vbNullString Then Size = Size & " " & CMB_InnerDiameterUnits.Text
			Type = ""
		Else
			Size = CMB_Size.Text
			Type = MSTTrimSTD(CMB_Type.Text)
		End If

		PipeRangeIndex = GetPipeSizeRangeNumber(FormPipeObj.PipeSizeRangeName)
		' And binds tighter than Or, so the full list is used when no range is found, when
		' OptimizeFlag is neither 4 nor 5, or when OptimizeLevel is 2 or less. For example, range
		' 3, flag 4, level 3 takes the Else branch; flag 2 takes this branch.
		If PipeRangeIndex < 1 Or FormPipeObj.OptimizeFlag <> 4 And FormPipeObj.OptimizeFlag <> 5 Or OptimizationData.OptimizeLevel <= 2 Then
			LoadUserMats()
			CMB_Material.SelectedIndex = Find_ComboBox_ListIndex(CMB_Material, MaterialName, False, False)
			CMB_Size.SelectedIndex = Find_ComboBox_ListIndex(CMB_Size, Size, False, False)
			CMB_Type.SelectedIndex = Find_ComboBox_ListIndex(CMB_Type, Type, False, True)

			FRM_Size.Text = "Size"
			' The saved geometry and dimensions are written back only if "(User Specified)" was
			' found again after the reload.
			If MaterialName = CMB_Material.Text And MaterialName = "(User Specified)" Then
				CMB_Geometry.SelectedIndex = CMB_Geometry.RENVEVIAListGetIndex(GeometryDisplay)
				TXT_InnerDiameter.Text = InnerDiameter
				bRet = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, InnerDiameterUnits, False, False, False)
				TXT_NonCylinder1.Text = NonCylinder1
				bRet = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, NonCylinder1Units, False, False, False)
				TXT_NonCylinder2.Text = NonCylinder2
				bRet = Change_ComboBox_ListIndex(CMB_NonCylinder2Units, NonCylinder2Units, False, False, False)
				ResetFrictionData(FrictionDBType, FrictionDataSet, FrictionModel, FrictionValue, FrictionValueUnits)
			Else
				' A database material gets its saved friction back only if all three selections
				' were found. Otherwise whatever the new selection set up stays in place.
				If MaterialName = CMB_Material.Text And Size = CMB_Size.Text And Type = MSTTrimSTD(CMB_Type.Text) Then
					ResetFrictionData(FrictionDBType, FrictionDataSet, FrictionModel, FrictionValue, FrictionValueUnits)
					bRet = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, InnerDiameterUnits, False, False, False)
					bRet = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, NonCylinder1Units, False, False, False)
					bRet = Change_ComboBox_ListIndex(CMB_NonCylinder2Units, NonCylinder2Units, False, False, False)
				End If
			End If
		Else
			CMB_Material.BindStart()
			CMB_Material.BindEnd()

			With PipeSizeRange(PipeRangeIndex)
				' The only material added is the range's own material, with GetMatNameIndex as its
				' list value.
				CMB_Material.RENVEVIAListAdd(.Material, GetMatNameIndex(.Material))
				' Each level is selected only if the level above matched. IsMCU records whether
				' the chain is still unbroken. Each change handler is called directly after its
				' index is set, so the next lookup searches the list as it stands after that
				' handler has run.
				SizeIndex = Find_ComboBox_ListIndex(CMB_Material, MaterialName, False, False)
				IsMCU = False
				If SizeIndex >= 0 Then
					CMB_Material.SelectedIndex = SizeIndex
					CMB_Material_SelectedIndexChanged(CMB_Material, New System.EventArgs())
					IsMCU = True
				End If
				If IsMCU Then
					IsMCU = False
					SizeIndex = Find_ComboBox_ListIndex(CMB_Size, Size, False, False)
					If SizeIndex >= 0 Then
						CMB_Size.SelectedIndex = SizeIndex
						CMB_Size_SelectedIndexChanged(CMB_Size, New System.EventArgs())
						IsMCU = True
					End If
				End If
				If IsMCU Then
					IsMCU = False
					SizeIndex = Find_ComboBox_ListIndex(CMB_Type, Type, False, True)
					If SizeIndex >= 0 Then
						CMB_Type.SelectedIndex = SizeIndex
						IsMCU = True
					End If
				End If
				' Fallback for a continuous size range when the chain broke. Going from index -1
				' to 0 forces a selection change even if 0 was already selected. The range
				' material is then re-selected, and the size and type come from the middle
				' discrete size that GetMidDescreteSize returns. Non-continuous ranges get no
				' fallback.
				If Not IsMCU And PipeSizeRange(PipeRangeIndex).DiameterVariation = DiameterVariationType.ContinuousSizeRange Then
					CMB_Material.SelectedIndex = -1
					CMB_Material.SelectedIndex = 0
					TXT_InnerDiameter.Text = ""
					CMB_Material.SelectedIndex = Find_ComboBox_ListIndex(CMB_Material, .Material, False, False)
					SizeIndex = GetMidDescreteSize(PipeRangeIndex)
					With .DiscreteSizeList(SizeIndex)
						CMB_Size.SelectedIndex = Find_ComboBox_ListIndex(CMB_Size, .MSize, False, False)
						CMB_Type.SelectedIndex = Find_ComboBox_ListIndex(CMB_Type, .MType, False, False)
					End With
				End If
				' Friction is restored only if the saved material, size and type are all current
				' again, whether found directly or through the fallback.
				If MaterialName = CMB_Material.Text And Size = CMB_Size.Text And Type = MSTTrimSTD(CMB_Type.Text) Then ResetFrictionData(FrictionDBType, FrictionDataSet, FrictionModel, FrictionValue, FrictionValueUnits)
				' The frame caption names where the size comes from. A common size group takes
				' priority over the candidate set name.
				If IsAutomatedSizingUsedAny() Then
					If OptimizationData.OptimizeLevel = 5 Or OptimizationData.OptimizeLevel = 4 Then
						IsDID = GetGroupIndexFromPipeIndex(CurrentPipeIndex)
						If IsDID > 0 Then
							Dim GroupName As String
							GroupName = ComponentData.WkspGroups(IsDID).GroupName
							' Names longer than 25 characters keep their first 24 characters plus
							' "...". A 30-character name is therefore shown as 27 characters.
							If GroupName.Length() > 25 Then GroupName = GroupName.Substring(0, 24) & "..."
							FRM_Size.Text = "Size (From Common Size Group: " & GroupName & ")"
						Else
							If FormPipeObj.PipeSizeRangeName <> vbNullString Then
								Dim TempPipeRangeName As String
								TempPipeRangeName = FormPipeObj.PipeSizeRangeName
								If TempPipeRangeName.Length() > 25 Then TempPipeRangeName = TempPipeRangeName.Substring(0, 24) & "..."
								FRM_Size.Text = "Size (From Candidate Set: " & TempPipeRangeName & ")"
							End If
						End If
					End If
				End If
			End With
		End If
	End Sub
	''' <summary>
	''' Writes FormPipeObj's fluid name, temperature, pressure, density, viscosity and vapor
	''' pressure, with display units, into GRD_Fluid columns 1 and 2. It then writes a summary of
	''' the viscosity model into TXT_ViscosityData and places that box below the grid. Row labels
	''' are written only while LoadFlag is set.
	''' </summary>
	Private Sub UpdateVariableProperties()
		Dim FluidIndex As Integer
		Dim MCUFluid As Fluid

		If LoadFlag = True Then
			With GRD_Fluid
				' Settling slurry mode adds rows 6 to 8. The grid height becomes row 0's height
				' times 9 plus 5: a 20-pixel row gives 185. Only the labels of these rows are set
				' here.
				If IsSettlingSlurryMode() Then
					.Rows = 9
					.Height = .get_RowHeight(0) * .Rows + 5
					.set_TextMatrix(6, 0, "Solid Concentration")
					.set_TextMatrix(7, 0, "Solid Name")
					.set_TextMatrix(8, 0, "Solid Density")
				End If
				.set_TextMatrix(0, 0, "Fluid")
				.set_TextMatrix(1, 0, "Temperature")
				.set_TextMatrix(2, 0, "Pressure")
				.set_TextMatrix(3, 0, "Density")
				.set_TextMatrix(4, 0, "Dynamic Viscosity")
				.set_TextMatrix(5, 0, "Vapor Pressure")
				.set_ColAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter)
				.set_ColAlignment(2, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter) 'units column -- want to left justify the units
			End With
		End If

		With FormPipeObj
			' When VariableProperties is 3, the grid is cut to three rows holding default labels
			' with "Unspecified" and "N/A". FluidIndex is set to 0 just before the test, so the
			' empty branch is never taken.
			If ComponentData.SystemData.VariableProperties = 3 Then
				LBL_HTVariablePropNote.Visible = True
				LBL_HTVariablePropGroup.Visible = True
				GRD_Fluid.Rows = 3
				GRD_Fluid.set_TextMatrix(1, 0, "Default Temperature")
				GRD_Fluid.set_TextMatrix(2, 0, "Default Pressure")
				FluidIndex = 0
				If FluidIndex > 0 Then

				Else
					GRD_Fluid.set_TextMatrix(0, 1, "Unspecified")
					GRD_Fluid.set_TextMatrix(1, 1, "N/A")
					GRD_Fluid.set_TextMatrix(1, 2, "N/A")
					GRD_Fluid.set_TextMatrix(2, 1, "N/A")
					GRD_Fluid.set_TextMatrix(2, 2, "N/A")
				End If
			Else

				FluidIndex = FindProjectFluidIndex(ComponentData.SystemData, .FluidName, .FluidType, .PipeIndex, FormPipeObj)

				' TempFluidIndex keeps the index found here, which may be 0 or less, even when the
				' local FluidIndex is later set to 1.
				TempFluidIndex = FluidIndex

				' FluidChangeFlag is only ever set here, never cleared, whenever the pipe's fluid
				' name differs from the name the grid shows.
				If .FluidName <> GRD_Fluid.get_TextMatrix(0, 1) Then FluidChangeFlag = True
				If EmptyString(.FluidName) = False And FluidIndex > 0 Then
					TempFluidName = .FluidName
					' An alias equal to the name shows the name alone. Any other non-empty alias
					' except "User Specified" is shown followed by the name passed through
					' AddParen. Otherwise the plain name is shown.
					If ComponentData.SystemData.ProjectFluid(FluidIndex).FluidNameAlias = .FluidName Then
						GRD_Fluid.set_TextMatrix(0, 1, .FluidName)
					Else
						If EmptyString(ComponentData.SystemData.ProjectFluid(FluidIndex).FluidNameAlias) = False And ComponentData.SystemData.ProjectFluid(FluidIndex).FluidNameAlias <> "User Specified" Then
							GRD_Fluid.set_TextMatrix(0, 1, ComponentData.SystemData.ProjectFluid(FluidIndex).FluidNameAlias & " " & AddParen(.FluidName, False))
						Else
							GRD_Fluid.set_TextMatrix(0, 1, .FluidName)
						End If
					End If
				Else
					' With no name, or a name not found in the project, the display and any later
					' ProjectFluid lookups fall back to project fluid 1.
					TempFluidName = "None"
					FluidIndex = 1
					If EmptyString(ComponentData.SystemData.ProjectFluid(FluidIndex).FluidNameAlias) = False Then
						GRD_Fluid.set_TextMatrix(0, 1, ComponentData.SystemData.ProjectFluid(FluidIndex).FluidNameAlias & " " & AddParen("User Specified", False))
					Else
						GRD_Fluid.set_TextMatrix(0, 1, "User Specified")
					End If
				End If
				LocalFluidType = .FluidType

				' Each property follows the same pattern: if its units are not set, both cells are
				' blanked. Otherwise the value and its display unit are shown. Pressure uses the
				' special output text for code 3 instead of blanks.
				If UnitsExist(.FluidTemperatureUnits) = False Then
					GRD_Fluid.set_TextMatrix(1, 1, "")
					GRD_Fluid.set_TextMatrix(1, 2, "")
				Else
					GRD_Fluid.set_TextMatrix(1, 1, ToSTR(.FluidTemperature))
					GRD_Fluid.set_TextMatrix(1, 2, GetCustomDisplayUnit(7, .FluidTemperatureUnits))
					' Row 1 is relabeled only when temperature units exist. The test uses
					' FluidIndex, which may be the fallback fluid 1.
					Select Case ComponentData.SystemData.ProjectFluid(FluidIndex).IndependentVariableType
						Case 1, 2
							GRD_Fluid.set_TextMatrix(1, 0, "Solids Concentration")
					End Select
				End If

				If UnitsExist(.FluidPressureUnits) = False Then
					GRD_Fluid.set_TextMatrix(2, 1, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
					GRD_Fluid.set_TextMatrix(2, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
				Else
					GRD_Fluid.set_TextMatrix(2, 1, ToSTR(.FluidPressure))
					' Vapor pressure below uses the same unit category, 6, as pressure.
					GRD_Fluid.set_TextMatrix(2, 2, GetCustomDisplayUnit(6, .FluidPressureUnits))
				End If
				If UnitsExist(.FluidDensityUnits) = False Then
					GRD_Fluid.set_TextMatrix(3, 1, "")
					GRD_Fluid.set_TextMatrix(3, 2, "")
				Else
					GRD_Fluid.set_TextMatrix(3, 1, ToSTR(.FluidDensity))
					GRD_Fluid.set_TextMatrix(3, 2, GetCustomDisplayUnit(8, .FluidDensityUnits))
				End If

				If UnitsExist(.FluidViscosityUnits) = False Then
					GRD_Fluid.set_TextMatrix(4, 1, "")
					GRD_Fluid.set_TextMatrix(4, 2, "")
				Else
					GRD_Fluid.set_TextMatrix(4, 1, ToSTR(.FluidViscosity))
					GRD_Fluid.set_TextMatrix(4, 2, GetCustomDisplayUnit(19, .FluidViscosityUnits))
				End If

				If UnitsExist(.FluidVaporPressureUnits) = False Then
					GRD_Fluid.set_TextMatrix(5, 1, "")
					GRD_Fluid.set_TextMatrix(5, 2, "")
				Else
					GRD_Fluid.set_TextMatrix(5, 1, ToSTR(.FluidVaporPressure))
					GRD_Fluid.set_TextMatrix(5, 2, GetCustomDisplayUnit(6, .FluidVaporPressureUnits))
				End If

				Dim ViscTxt As String
				ViscTxt = ""
				' chb selects the model text. ViscosityData(1) to (3) hold the model constants,
				' with their units in ViscosityConstantUnits. Case values are matched by value,
				' not by position, and any chb value not listed leaves the text empty.
				Select Case .ViscosityData.chb
					Case 0 ' Newtonian
						ViscTxt = "Viscosity model is Newtonian"
					Case 1 ' Duffy
						ViscTxt = "Viscosity model is Duffy Method for pulp and paper"
						ViscTxt = ViscTxt & vbCrLf & "Pulp Type = " & .ViscosityData.StockTextDuffy(.ViscosityData.PulpType)
						ViscTxt = ViscTxt & vbCrLf & "Dryness = " & ToSTR(.ViscosityData(1)) & "%"
						' The Duffy safety factor line appears only when the factor is positive.
						If .ViscosityData(2) > 0.0! Then ViscTxt = ViscTxt & vbCrLf & "Safety Factor = " & ToSTR(.ViscosityData(2))
					Case 2 ' Brecht and Heller
						ViscTxt = "Viscosity model is Brecht & Heller for pulp and paper"
						ViscTxt = ViscTxt & vbCrLf & "Pulp Type = " & .ViscosityData.StockTextBH(.ViscosityData.PulpType)
						ViscTxt = ViscTxt & vbCrLf & "Dryness = " & ToSTR(.ViscosityData(1)) & "%"
					Case 3 ' Power Law
						ViscTxt = "Viscosity model is Power Law (non-newtonian)"
						ViscTxt = ViscTxt & vbCrLf & "K= " & ToSTR(.ViscosityData(1)) & " " & .ViscosityData.ViscosityConstantUnits(1)
						ViscTxt = ViscTxt & vbCrLf & "n= " & ToSTR(.ViscosityData(2))
					Case 4 ' Bingham Plastic
						ViscTxt = "Viscosity model is Bingham Plastic (non-newtonian)"
						ViscTxt = ViscTxt & vbCrLf & "Plastic Viscosity= " & ToSTR(.ViscosityData(1)) & " " & .ViscosityData.ViscosityConstantUnits(1)
						ViscTxt = ViscTxt & vbCrLf & "Yield Stress= " & ToSTR(.ViscosityData(2)) & " " & .ViscosityData.ViscosityConstantUnits(2)
					Case 5 ' Settling Slurry
						ViscTxt = "Viscosity model is Settling Slurry - Wilson, Addie, Clift"
					Case 9 ' Settling Slurry
						ViscTxt = "Viscosity model is Settling Slurry - 4-Component Model"
					Case 10 ' Settling Slurry
						ViscTxt = "Viscosity model is Settling Slurry - Wasp-Heterogeneous Model"
					Case 7 ' Settling Slurry
						ViscTxt = "Viscosity model is Settling Slurry - SRC 2-Layer"
					Case 6
						ViscTxt = "Viscosity model is Homogeneous Scale-up"
					Case 8 ' Herschel-Bulkley
						ViscTxt = "Viscosity Model is Herschel-Bulkley (non-newtonian)"
						ViscTxt = ViscTxt & vbCrLf & "K= " & ToSTR(.ViscosityData(1)) & " " & .ViscosityData.ViscosityConstantUnits(1)
						ViscTxt = ViscTxt & vbCrLf & "n= " & ToSTR(.ViscosityData(2))
						ViscTxt = ViscTxt & vbCrLf & "τo= " & ToSTR(.ViscosityData(3)) & " " & .ViscosityData.ViscosityConstantUnits(3)
						' For Herschel-Bulkley only, scale test details come from the pipe's own
						' fluid index, not the local FluidIndex. They are added when that fluid
						' uses scale data with a non-empty scale material. The test pipe line is
						' skipped for "(User Specified)", and the diameter line needs a positive
						' diameter with units set.
						If .FluidIndex > 0 Then
							If ComponentData.SystemData.ProjectFluid(.FluidIndex).NSLScaleDataUsed And ComponentData.SystemData.ProjectFluid(FormPipeObj.FluidIndex).NSLScaleMaterial IsNot Nothing Then
								MCUFluid = ComponentData.SystemData.ProjectFluid(FormPipeObj.FluidIndex)
								If MCUFluid.NSLScaleMaterial.Length > 0 Then
									If MCUFluid.NSLScaleMaterial <> "(User Specified)" Then ViscTxt = ViscTxt & vbCrLf & "Scale Test Pipe = " & MCUFluid.NSLScaleMaterial & ", " & MCUFluid.NSLScaleSize & ", " & MCUFluid.NSLScaleMaterialType
									If MCUFluid.NSLScaleID > 0.0 And UnitsExist(MCUFluid.NSLScaleIDUnits) Then ViscTxt = ViscTxt & vbCrLf & "Scale Test Diameter = " & MCUFluid.NSLScaleID.ToString() & " " & GetCustomDisplayUnit(10, MCUFluid.NSLScaleIDUnits)
								End If
								MCUFluid = Nothing
							End If
						End If
				End Select
				TXT_ViscosityData.Text = ViscTxt
			End If
		End With
		' This comes after all row changes, so the sizing and the 13-pixel gap below it use the
		' final grid height.
		SizeGridGeneric(GRD_Fluid, 10, 0, False, False)
		TXT_ViscosityData.Top = GRD_Fluid.Top + GRD_Fluid.Height + 13

	End Sub
	''' <summary>
	''' CheckedChanged fires on both check and uncheck. The data set list is reloaded only when this
	''' option becomes checked.
	''' </summary>
	Private Sub OPT_FrictionDatabase_Database_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_FrictionDatabase_Database.CheckedChanged
		CMB_FrictionDatabase.Enabled = True
		If OPT_FrictionDatabase_Database.Checked Then Call LoadFrictionDatabase()
	End Sub
	''' <summary>
	''' Runs on check and uncheck alike. It enables the friction text box, reloads the roughness
	''' types into CMB_FrictionType, and disables the data set list.
	''' </summary>
	Private Sub OPT_FrictionDatabase_Unspecified_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_FrictionDatabase_Unspecified.CheckedChanged
		Dim TempStr As String
		Call CommonControls.EnableTextBox(TXT_Friction, True, False, False)
		' The units text is re-selected after the roughness list reloads if it names real units.
		TempStr = CMB_FrictionUnits.Text
		Call Pipe_Mod.Load_Roughness_Text(CMB_FrictionType)
		If UnitsExist(TempStr) Then CMB_FrictionUnits.SelectedIndex = CommonControls.Find_ComboBox_ListIndex(CMB_FrictionUnits, TempStr)
		CMB_FrictionDatabase.Enabled = False
	End Sub
	''' <summary>
	''' Does nothing unless material, size and type all have positive list values. A missing size or
	''' type counts as -1. Otherwise it lists friction data sets 1 to NumFrictionDataSets with their
	''' numbers as values. It selects the default set by text, or else the first entry if the list
	''' is not empty.
	''' </summary>
	Private Sub LoadFrictionDatabase()
		Dim MatIndex As Integer
		Dim SizeIndex As Integer
		Dim TypeIndex As Integer
		Dim i As Integer

		MatIndex = CMB_Material.RENVEVIAListSelectedValue
		If CMB_Size.SelectedItem Is Nothing Then SizeIndex = -1 Else SizeIndex = CMB_Size.RENVEVIAListSelectedValue
		If CMB_Type.SelectedItem Is Nothing Then TypeIndex = -1 Else TypeIndex = CMB_Type.RENVEVIAListSelectedValue

		If MatIndex <= 0 Or SizeIndex <= 0 Or TypeIndex <= 0 Then Exit Sub

		With ComponentData.PipeMaterialList(MatIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
			CMB_FrictionDatabase.BindStart()
			For i = 1 To .NumFrictionDataSets(-1, -1)
				CMB_FrictionDatabase.RENVEVIAListAdd(.FrictionDescription(i), i)
			Next i
			CMB_FrictionDatabase.BindEnd()

			Dim bRet As Boolean = Change_ComboBox_ListIndex(CMB_FrictionDatabase, .FrictionDataSetDefault, False, False, False)
			If bRet = False Then
				If CMB_FrictionDatabase.RENVEVIAList.Count > 0 Then
					CMB_FrictionDatabase.SelectedItem = CMB_FrictionDatabase.RENVEVIAList(0)
				End If
			End If
		End With

	End Sub

	''' <summary>
	''' Selects the friction source given by FrictionDBType, then re-selects the saved model, units
	''' and value, or the saved data set and units. The ByRef arguments are only read.
	''' </summary>
	Private Sub ResetFrictionData(ByRef FrictionDBType As Integer, ByRef FrictionDataSet As String, ByRef FrictionModel As String, ByRef FrictionValue As String, ByRef FrictionValueUnits As String)
        Dim bRet As Boolean

        Select Case FrictionDBType
			Case 0
				' Setting Checked to the value it already has raises no CheckedChanged, so the
				' handler is called directly. Either way, the lists are rebuilt before the values
				' below are looked up in them.
				If OPT_FrictionDatabase_Unspecified.Checked = True Then OPT_FrictionDatabase_Unspecified_CheckedChanged(OPT_FrictionDatabase_Unspecified, New System.EventArgs()) Else OPT_FrictionDatabase_Unspecified.Checked = True
			Case 1
				If OPT_FrictionDatabase_Database.Checked = True Then OPT_FrictionDatabase_Database_CheckedChanged(OPT_FrictionDatabase_Database, New System.EventArgs()) Else OPT_FrictionDatabase_Database.Checked = True
		End Select

		' Values are applied according to which option is checked now, so a code other than 0 or 1
		' leaves the current option deciding.
		If OPT_FrictionDatabase_Unspecified.Checked = True Then
            bRet = Change_ComboBox_ListIndex(CMB_FrictionType, FrictionModel, False, False, False)
            bRet = Change_ComboBox_ListIndex(CMB_FrictionUnits, FrictionValueUnits, False, False, False)
            TXT_Friction.Text = FrictionValue
        ElseIf OPT_FrictionDatabase_Database.Checked Then
            bRet = Change_ComboBox_ListIndex(CMB_FrictionDatabase, FrictionDataSet, False, False, False)
            bRet = Change_ComboBox_ListIndex(CMB_FrictionUnits, FrictionValueUnits, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' True for any non-empty material text other than "(User Specified)", compared
    ''' case-insensitively.
    ''' </summary>
    Private Function IsMSTSelected() As Boolean
        If (String.IsNullOrEmpty(CMB_Material.Text) = False) Then
            If (CMB_Material.Text <> "(User Specified)") Then Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Rebuilds CMB_InsulationDataName for the current source. Database lists the descriptions plus
    ''' their name suffixes, sorted. Custom lists the custom insulation names, sorted. Unspecified
    ''' gives one blank entry and disables the list. The selection becomes the database default,
    ''' else the previous position, else the first entry.
    ''' </summary>
    Friend Sub SetupInsulationDataNames()
        Dim CurrentIndex As Integer = -1
        Dim MatIndex As Integer = CMB_Material.RENVEVIAListSelectedValue()
        Dim SizeIndex As Integer

        If (CMB_Size.SelectedItem Is Nothing) Then
            SizeIndex = -1
        Else
            SizeIndex = CMB_Size.RENVEVIAListSelectedValue()
        End If
        Dim TypeIndex As Integer

        If (CMB_Type.SelectedItem Is Nothing) Then
            TypeIndex = -1
        Else
            TypeIndex = CMB_Type.RENVEVIAListSelectedValue()
        End If
        ' The descs arrays are used from index 1. Each is sized to count + 1, and slot 0 is never
        ' filled or added to the list.
        Dim descs = New String(1) {}
        Dim CurrentIndexName As Integer

        With CMB_InsulationDataName
            If (.SelectedItem Is Nothing) Then
                CurrentIndexName = -1
            Else
                ' The old position is saved before the list is rebuilt so that it can be restored
                ' afterwards if it still fits.
                CurrentIndexName = .SelectedIndex
            End If

            .BindStart()

            Select Case KSourceIndex(CMB_InsulationDataSource.Text)
                Case InsulationDataSource.Database
                    descs = New String(ComponentData.PipeMaterialList(MatIndex).PipeSize(SizeIndex).PipeType(TypeIndex).NumInsulationDataSets(-1, -1)) {}
                    Dim sched As PipeTypeSchedule = ComponentData.PipeMaterialList(MatIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
                    Dim i2 As Integer

                    With sched
                        i2 = .NumInsulationDataSets(-1, -1)

                        For i As Integer = 1 To i2
                            descs(i) = .InsulationDescription(i) & .InsulationDatabaseNameAppend(i)
                        Next

                        Sort_String_Array(descs, i2)

                        ' Only the first description equal to the default is used, and the match
                        ' ignores the name suffix.
                        For i As Integer = 1 To i2
                            'keep track of the default material set index
                            If (.InsulationDescription(i) = .InsulationDataSetDefault) Then
                                ' The search covers descs(1) onward for i2 entries. List entries
                                ' are added starting from descs(1), so array slot k becomes list
                                ' position k - 1: a default sorted into descs(3) gives
                                ' CurrentIndex 2.
                                CurrentIndex = Array.IndexOf(descs, .InsulationDescription(i) & .InsulationDatabaseNameAppend(i), 1, i2) - 1
                                Exit For
                            End If
                        Next
                    End With

                    If (i2 > 0) Then

                        'then send into box
                        For i As Integer = 1 To i2
                            .RENVEVIAListAdd(descs(i), -1)
                        Next
                    Else
                        ' A blank placeholder is added so the list always has an entry 0 for the
                        ' final selection.
                        .RENVEVIAListAdd("", -1)
                    End If

                    CMB_InsulationDataName.Enabled() = True
                    LBL_InsulationDataName.Enabled() = True

                Case InsulationDataSource.Custom
                    descs = New String(ComponentData.NumCustomInsulations) {}
                    Dim i2 As Integer = ComponentData.NumCustomInsulations

                    For i As Integer = 1 To i2

                        With ComponentData.CustomInsulationObj(i)

                            'put into list box
                            descs(i) = .Name()

                        End With
                    Next

                    Sort_String_Array(descs, i2)

                    If (i2 > 0) Then

                        'then send into box
                        For i As Integer = 1 To i2
                            .RENVEVIAListAdd(descs(i), -1)
                        Next
                    Else
                        .RENVEVIAListAdd("", -1)
                    End If

                    CMB_InsulationDataName.Enabled() = True
                    LBL_InsulationDataName.Enabled() = True

                Case InsulationDataSource.Unspecified
                    .RENVEVIAListAdd("", -1)
                    CMB_InsulationDataName.Enabled() = False
                    LBL_InsulationDataName.Enabled() = False
            End Select

            .BindEnd()
            'set value last set or the default
            If (CurrentIndex <> -1) Then
                .SelectedItem = .RENVEVIAList(CurrentIndex)
            ElseIf (CurrentIndexName <> -1 And CurrentIndexName < .RENVEVIAList.Count And KSourceIndex(CMB_InsulationDataSource.Text) <> InsulationDataSource.Unspecified) Then
                .SelectedItem = .RENVEVIAList(CurrentIndexName)
            Else
                .SelectedItem = .RENVEVIAList(0) 'default to first entry
            End If

        End With
    End Sub

End Class
