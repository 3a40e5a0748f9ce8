Option Compare Text

Imports DevExpress.XtraEditors
Imports EPASWMM 'SWMM code shared wtih Epanet
Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Saves this pipe, then moves to another pipe or junction. A jump target already set in
	''' JumpToPipeIndex or JumpToJctIndex is used without showing the picker. A pipe jump reloads
	''' this form; a junction jump closes it with OK.
	''' </summary>
	Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click

		Dim Index As Integer
		Dim PipePhysicallyDefined As Boolean
		Dim CheckPipeObj As Pipe_Cls
		Dim FindObjForm As FindWkspcObjects_Form

		CheckPipeObj = New Pipe_Cls

		FindObjForm = New FindWkspcObjects_Form
		If EXE_Mode Then On Error Resume Next

		' A result of 0 means the data failed its close checks. Treat it like Cancel and clear any
		' pending jump target so it is not carried into a later call.
		If DataOnCloseOK() = 0 Then
			'Same as hitting Cancel bottun, so reset any jump values
			JumpToJctIndex = 0
			JumpToPipeIndex = 0
			Exit Sub
		End If

		TransferPipeData(True) 'set changes on this form into current pipeobj
		'Data changes or not of data saved on this form will be decided when compared to OutputDependentBuildStringUponEntry - the string from originl use of form before user entered
		If FormUsage = specwinUsageEnum.specwinUsageNormal Then

			'see if form data is different than what was entered on form
			If OutputDependentBuildStringUponEntry <> FormPipeObj.BuildData(True) Then
				' Clearing of output is only suppressed again if the user backs out. Otherwise the
				' save goes ahead.
				SuppressClearOutput = False
				If UserCancelCheck(False, False) Then
					SuppressClearOutput = True
					Exit Sub
				End If

				'Signify existing results no longer relevant (as of this save), but leave data for Pipe object as is (do not erase since measured data may have been entered, or may want pt in hist after re-solve
				ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
			Else
				' Only checked when the output-dependent fields are unchanged. A change in the
				' full data still marks the model unsaved, but results are kept.
				If FullBuildStringUponFormEntry <> FormPipeObj.BuildData(False) Then
					ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput 'need more integrity checking on heat transfer fields - trigger save state so check happens
				End If
			End If
		End If
		Dim sNoEntry As String
		'if the buried pipe model is selected and the outer radius of the
		'insulation is greater than the pipe depth, set the pipe depth to that value
		If CMB_HeatTransferModel.RENVEVIAListSelectedValue = HeatTransferModelEnum.heatTransferBuriedPipe Then
			' Keep a copy of the form object as it is after TransferPipeData, so it can be
			' restored if the depth check fails.
			CheckPipeObj.CopyMeFrom(FormPipeObj, 0)
		End If
		'if the buried pipe model is selected and the outer radius of the
		'insulation is greater than the pipe depth, set the pipe depth to that value
		If CMB_HeatTransferModel.RENVEVIAListSelectedValue = HeatTransferModelEnum.heatTransferBuriedPipe Then
			Dim dOuterRadius As Single = Calc_ODAmb(FormPipeObj)
			With FormPipeObj
				' Soil thickness is converted to feet and must be at least half the Calc_ODAmb
				' value. For example, 1.5 ft against a Calc_ODAmb of 4 gives 1.5 < 2, so it is
				' rejected.
				If .HTResistance(HTResistanceNameEnum.buriedPipe_Soil).Thickness * Convert_To_Feet(.PipeSoilDepthUnits) < 0.5 * dOuterRadius Then
					sNoEntry = "The buried pipe depth must be greater than the outer radius of the buried pipe and inuslation."
					ShowMessage(sNoEntry, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

					' Restore the copy and stop. The form stays open and PipeObj is not touched.
					FormPipeObj.CopyMeFrom(CheckPipeObj, 0)
					CheckPipeObj = Nothing
					Exit Sub
				End If
			End With
			CheckPipeObj = Nothing
		End If
		'Save data on current pipe object =====================================

		PipeObj(CurrentPipeIndex).CopyMeFrom(FormPipeObj, 0)	'move temp object into main object

		' discernible change so redo graphics
		With PipeObj(CurrentPipeIndex)
			PipePhysicallyDefined = .IsPipeDefined(True, False)
			If GraphicsChange Then .UpdateLabel(True)
		End With
		'Note that this gets run twice for jumps. Fucntionally it does not change anything, so leave it alone.
		ModelChangeEffect(0, False, False) 'indicated graphics and/or solutions need a redraw/resolve
		' Remember the current pipe, so choosing it again in the picker counts as no jump.
		Index = CurrentPipeIndex
		If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
			FindObjForm.ShowJump(Me)
			FindObjForm.ShowDialog(Me)
		Else
			If JumpToPipeIndex > 0 Then
				FindObjForm.JumpToPipeIndex = JumpToPipeIndex
				FindObjForm.JumpToJctIndex = 0
			Else
				If JumpToJctIndex > 0 Then
					FindObjForm.JumpToPipeIndex = 0
					FindObjForm.JumpToJctIndex = JumpToJctIndex
				End If
			End If
		End If

		'Handle jump actions
		If FindObjForm.DialogResult = DialogResult.Cancel Or FindObjForm.JumpToPipeIndex = Index Then
			'Look like user canceled jump
			BTN_Cancel.Enabled = False
			JumpToPipeIndex = 0
			JumpToJctIndex = 0
		Else
			If FindObjForm.JumpToPipeIndex > 0 Then
				'Jumping to pipe - Save data on current pipe object =====================================
				SetFormObj()


				' SetFormObj runs while CurrentPipeIndex still points to the pipe just saved.
				CurrentPipeIndex = FindObjForm.JumpToPipeIndex
				FORMInput.JumpToPipeIndex = CurrentPipeIndex

				' Pipes are selected by negative index and junctions by positive index.
				SelectObjectGraphics(-CurrentPipeIndex, False)

				' The form stays open and is refilled for the new pipe.
				NewPipeLoad()

				JumpToPipeIndex = 0
				JumpToJctIndex = 0

			Else
				'Jumping to Junction
				JumpToPipeIndex = 0
				JumpToJctIndex = FindObjForm.JumpToJctIndex

				' The caller reads FORMInput.JumpToJctIndex after the form closes to open that
				' junction.
				FORMInput.JumpToJctIndex = JumpToJctIndex

				SelectObjectGraphics(JumpToJctIndex, False)
				'unload current form and show pipe datapoint or junction
				DialogResult = System.Windows.Forms.DialogResult.OK
				Me.Close()

			End If

		End If

		FindObjForm.Dispose()
	End Sub

	Private Sub BTN_SizingSummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SizingSummary.Click

		Dim frm As CostSummary_Form
		frm = New CostSummary_Form

		frm.ShowDialog(Me)

	End Sub

	Private Sub BTN_LoadDefaultFrictionDataSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_LoadDefaultFrictionDataSet.Click

		'Reset roughness database field
		FormPipeObj.RoughnessDB = "None"

		'Load pipe data default for this DB
		LoadMSTandFrictionData(FormPipeObj, False, 2)

	End Sub

	Private Sub BTN_LoadDefaultheatTransferData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		SetupHeatTransferGrid()
	End Sub

	Private Sub BTN_Losses_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Dim sTag As String
		Dim lForm As PipeFittingLoss_Form
		Dim ires As System.Windows.Forms.DialogResult
		If EXE_Mode Then On Error Resume Next

		Dim fPipeDia As Single
		Dim vMsg As String

		' Fittings need a diameter greater than zero. Otherwise, switch to the first tab and put
		' focus on the diameter so the user can enter one.
		If CSingle(TXT_InnerDiameter.Text, False, False) <= 0.0# Then
			vMsg = "Fitting/loss entry requires a pipe diameter. First enter a diameter for this pipe then specify fittings & losses."
			ShowMessage(vMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

			TAB_Specs.SelectedIndex = 0

			With TXT_InnerDiameter
				If .Visible And .Enabled Then .Focus()
			End With

			Exit Sub
		End If
		'Call up form to Add Losses
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		lForm = New PipeFittingLoss_Form

		FindCurrentPipeDia(lForm, fPipeDia, True)

		'Send Pipe Number and Pipe Name to the form for the title bar
		lForm.LBL_PipeNumber.Text = TXT_PipeNumber.Text
		lForm.LBL_PipeName.Text = CMB_Name.Text
		If CMB_Material.Text = "(User Specified)" Then
			lForm.LBL_PipeSpec.Text = "User Specified"
		Else
			lForm.LBL_PipeSpec.Text = CMB_Material.Text & " " & CMB_Size.Text & " " & CMB_Type.Text
		End If
		' LossDataString is set after SetupFormBeforeLoad and before SetInitialInfo, so the form
		' starts from the current losses.
		lForm.SetupFormBeforeLoad()
		lForm.LossDataString = TempLossDataString
		lForm.SetInitialInfo()

		SwitchAddLossTab(LST_Summary)
		lForm.ShowDialog(Me)
		' On cancel, TempLossDataString and TXT_TotalK keep their previous values.
		If lForm.Cancelled Then
			DisposeControls(lForm)
			Exit Sub
		End If

		TXT_TotalK.Text = lForm.LBL_TotalLossFactor.Text.Trim

		' Losses are held in TempLossDataString, and the summary list is rebuilt from it.
		TempLossDataString = lForm.BuildLossDataString

		'Enter Losses into Fitting/Loss List
		LoadAddLossLocal()

		DisposeControls(lForm)

	End Sub

	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

		Dim ires, Index As Integer
		Dim sNoEntry As String

		If EXE_Mode Then On Error Resume Next

		Dim dumPipeObj As Pipe_Cls = New Pipe_Cls
		' Junction connectors are set up before the data checks. Other pipes are forced into
		' sectioning when the sectioning data does not offer the include-pipe option.
		If FormPipeObj.isJctConnector Then
			FormPipeObj.SetPipeAsJunctionConnector()
		Else
			If Not SectioningData.ShowIncludePipe Then
				FormPipeObj.IncludeInSectioning = True
			End If
		End If

		If DataOnCloseOK() = 0 Then Exit Sub

		TransferPipeData(True) 'set changes on this form into current pipeobj
		'Data changes or not of data saved on this form will be decided when compared to OutputDependentBuildStringUponEntry - the string from originl use of form before user entered
		If FormUsage = specwinUsageEnum.specwinUsageNormal Then
			'see if form data is different than what was entered on form
			If OutputDependentBuildStringUponEntry <> FormPipeObj.BuildData(True) Then
				SuppressClearOutput = False
				If UserCancelCheck(False, False) Then
					SuppressClearOutput = True
					Exit Sub
				End If

				'Signify existing results no longer relevant (as of this save), but leave data for Pipe object as is (do not erase since measured data may have been entered, or may want pt in hist after re-solve
				ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
			Else
				If FullBuildStringUponFormEntry <> FormPipeObj.BuildData(False) Then
					ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput 'need more integrity checking on heat transfer fields - trigger save state so check happens
				End If
			End If
		End If

		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		'if the buried pipe model is selected and the outer radius of the
		'insulation is greater than the pipe depth, set the pipe depth to that value
		If CMB_HeatTransferModel.RENVEVIAListSelectedValue = HeatTransferModelEnum.heatTransferBuriedPipe Then
			dumPipeObj.CopyMeFrom(FormPipeObj, 0)
		End If
		'if the buried pipe model is selected and the outer radius of the
		'insulation is greater than the pipe depth, set the pipe depth to that value
		If CMB_HeatTransferModel.RENVEVIAListSelectedValue = HeatTransferModelEnum.heatTransferBuriedPipe Then
			Dim dOuterRadius As Single = Calc_ODAmb(FormPipeObj)
			With FormPipeObj
				' The depth check is skipped when the soil depth units are not recognised.
				If CommonStrings.UnitsExist(.PipeSoilDepthUnits) Then
					If .HTResistance(HTResistanceNameEnum.buriedPipe_Soil).Thickness * Convert_To_Feet(.PipeSoilDepthUnits) < 0.5 * dOuterRadius Then
						sNoEntry = "The buried pipe depth must be greater than the outer radius of the buried pipe and inuslation."
						ShowMessage(sNoEntry, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

						FormPipeObj.CopyMeFrom(dumPipeObj, 0)
						dumPipeObj = Nothing
						Exit Sub
					End If
				End If
			End With
			dumPipeObj = Nothing
		End If

		'Save data on current pipe object =====================================
		With PipeObj(CurrentPipeIndex)
			' Number and name are captured before the copy, so layer text is refreshed only when
			' one of them changes.
			Dim iOldNum As Integer = .Number
			Dim sOldName As String = .Name
			.CopyMeFrom(FormPipeObj, 0)	'move temp object into main object

			' discernible change so redo graphics
			Dim bNowPhysicallyDefined As Boolean = .IsPipeDefined(True, False)

			UpdateObjectLabel(PipeObj(CurrentPipeIndex).GoPipe)
			' The name compare ignores case, so a rename that only changes case does not refresh
			' layer text.
			If StrComp(PipeObj(CurrentPipeIndex).Name, sOldName, CompareMethod.Text) <> 0 _
				 Or PipeObj(CurrentPipeIndex).Number <> iOldNum Then
				LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentLayerObjects, -999, False, False)
			End If

			'Update design alerts
			DesignAlertMgr.ClearObjTagFromAllSets(PipeObj(CurrentPipeIndex).Number)
			Dim nAlerts As Integer = PipeObj(CurrentPipeIndex).NumDesignAlerts
			For i As Integer = 1 To nAlerts
				Dim iInd As Integer = DesignAlertMgr.GetDAIndexFromSetID(PipeObj(CurrentPipeIndex).DesignAlertSetID(i))
				DesignAlertMgr.AddObjectIndexToDASet(CurrentPipeIndex, iInd)
			Next
			If GraphicsChange And CurrentPipeIndex > 0 Then
				SetModelStatus(False, False, True)
				' The all-defined flag is only recomputed when this pipe is now defined and the
				' flag was false. A true flag is left as is.
				If bNowPhysicallyDefined And Not FORMMDI(3) Then
					FORMMDI(3) = AreAllObjDefined()
				End If
			End If

			If ParameterData.UseLastPipeAsDefault Then
				ParameterData.LastMaterial = .Material
				ParameterData.LastSize = .Size
				ParameterData.LastType = .MaterialType
			End If

		End With

		'Note that this gets run twice for jumps. Fucntionally it does not change anything, so leave it alone.
		ModelChangeEffect(0, False, False) 'indicated graphics and/or solutions need a redraw/resolve

		' Same As Previous finds this pipe again through its Number.
		PreviousPipeTag = PipeObj(CurrentPipeIndex).Number
		PipeObj(CurrentPipeIndex).ScenarioName = ScenarioMgr.CurrentPathName
		Cursor.Current = System.Windows.Forms.Cursors.Default

		DialogResult = System.Windows.Forms.DialogResult.OK
		Call FORMMDI.UpdateStatusBarObjectInfo(True, False)

		Me.Close()

	End Sub

	Private Sub BTN_SameAsPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsPrev.Click

		Dim lCopyIndex As Integer

		' Same As Previous copies from the pipe whose Number was stored on the last OK.
		lCopyIndex = PipeIndexFromTag(PreviousPipeTag)
		CopyOtherPipe(lCopyIndex, PreviousPipeTag)

	End Sub

	Private Sub BTN_SetColors_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetColors.Click

		Dim ColorDialogResult As DialogResult

		With FORMMDI.CMDialogColor

			' The dialog starts from the current colour. Cancel leaves it unchanged.
			.Color = LBL_PipeColor.BackColor
			.FullOpen = True
			ColorDialogResult = .ShowDialog()

			If ColorDialogResult = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
			LBL_PipeColor.BackColor = .Color

		End With

	End Sub

	Private Sub CMB_FlowParameterType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_FlowParameterType.SelectedIndexChanged

		If EXE_Mode Then On Error Resume Next

		'set editable grid flow column based on table colum selection
		Select Case CMB_FlowParameterType.RENVEVIAListSelectedValue()

			Case FlowParameterTypes.MassFlowRate
				Load_MassFlowRate_Units(CMB_InitialFlowUnits)
			Case FlowParameterTypes.VolumetricFlowRate
				Load_VolumetricFlowRate_Units(CMB_InitialFlowUnits)
			Case FlowParameterTypes.Velocity
				Load_Velocity_Units(CMB_InitialFlowUnits)
		End Select

	End Sub

	Private Sub CMB_FrictionDatabase_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim areData, iMatIndex, iSizeIndex, iTypeIndex As Integer
		Dim DBName As String
		Dim DBIndex As Integer
		Dim myListBoxItem As Object
		Dim aPipeData As PipeTypeSchedule

		' No database selected means there is nothing to load.
		If CMB_FrictionDatabase.SelectedIndex < 0 Then Exit Sub

		iMatIndex = CMB_Material.RENVEVIAListSelectedValue()
		If CMB_Size.SelectedItem Is Nothing Then
			iSizeIndex = -1
		Else
			iSizeIndex = CMB_Size.RENVEVIAListSelectedValue()
		End If
		If CMB_Type.SelectedItem Is Nothing Then
			iTypeIndex = -1
		Else
			iTypeIndex = CMB_Type.RENVEVIAListSelectedValue()
		End If

		DBIndex = CMB_FrictionDatabase.RENVEVIAListSelectedValue() 'returns -1 if no list box selected

		'Do nothing if invalid DB index is selected
		If iMatIndex <= 0 Or iSizeIndex <= 0 Or iTypeIndex <= 0 Then Exit Sub

		Dim fRValue As Single
		Dim frictionUnitID As String
		Dim sFrictionUnits As String

		With PipeMaterialList(iMatIndex).PipeSize(iSizeIndex).PipeType(iTypeIndex)

			'clear the two frictionView text fields in case we change to equivalent length there will not be a value
			TXT_Friction.Text = ""

			'Set friction model for this database
			CMB_FrictionType.BindStart()
			CMB_FrictionType.RENVEVIAListAdd(GetRoughText(.FrictionModel(DBIndex)), .FrictionModel(DBIndex))
			CMB_FrictionType.BindEnd()
			CMB_FrictionType.SelectedIndex = 0
			EnableTextBox(TXT_Friction, False, False, False)

			'Set friction value for this database, converting to pref. unit if necessary
			If .FrictionModel(DBIndex) = FrictionMethodEnum.Eqlen Then

				' Converts from the database units to feet, then to the preferred length unit. For
				' example, 10 m becomes 10 * 3.28084 * 1 = 32.8 when feet are preferred.
				fRValue = .FrictionValue(DBIndex) * Convert_To_Feet(.FrictionValueUnits(DBIndex)) * Convert_From_Feet(ParameterData.PreferredUnits(UnitParameter.ufLength))
				frictionUnitID = ParameterData.PreferredUnits(UnitParameter.ufLength)
				sFrictionUnits = GetCustomDisplayUnit(UnitParameter.ufLength, frictionUnitID)
				' If the preferred unit is not in the list, add it and select it.
				If Not Change_ComboBox_ListIndex(CMB_FrictionUnits, frictionUnitID, False, False, False) Then
					CMB_FrictionUnits.RENVEVIAListAdd(sFrictionUnits, frictionUnitID, -1)
					Change_ComboBox_ListIndex(CMB_FrictionUnits, frictionUnitID, False, False, False)
				End If

				TXT_Friction.Text = ToSTR(fRValue)

			ElseIf .FrictionModel(DBIndex) = FrictionMethodEnum.ColebrookWhite Then
				' Same conversion pattern, but it goes through s2/ft5 and uses the equivalent
				' length factor units.
				fRValue = .FrictionValue(DBIndex) * Convert_To_s2_ft5(.FrictionValueUnits(DBIndex)) * Convert_From_s2_ft5(ParameterData.PreferredUnits(UnitParameter.ufEquivalentLengthFctr))
				frictionUnitID = ParameterData.PreferredUnits(UnitParameter.ufEquivalentLengthFctr)
				sFrictionUnits = GetCustomDisplayUnit(UnitParameter.ufEquivalentLengthFctr, frictionUnitID)
				If Not Change_ComboBox_ListIndex(CMB_FrictionUnits, frictionUnitID, False, False, False) Then
					CMB_FrictionUnits.RENVEVIAListAdd(sFrictionUnits, frictionUnitID, -1)
					Change_ComboBox_ListIndex(CMB_FrictionUnits, frictionUnitID, False, False, False)
				End If
				TXT_Friction.Text = ToSTR(fRValue)


			' Other models show the stored value without conversion. Zero or negative values leave
			' the box blank.
			ElseIf .FrictionValue(DBIndex) > 0.0# Then
				TXT_Friction.Text = ToSTR(.FrictionValue(DBIndex))
			Else
				TXT_Friction.Text = ""
			End If

		End With

		'If the option to select from database is selected, then everthing associated with set and for DB
		If (CMB_FrictionDatabase.Enabled And CMB_FrictionDatabase.Visible) Then CMB_FrictionDatabase.Focus()

	End Sub

	''' <summary>
	''' Tag holds the unit last shown. The value is converted from the Tag unit to the new one. For
	''' example, 3 with Tag ft and new unit m gives 3 * 1 * 0.3048 = 0.914.
	''' </summary>
	Private Sub CMB_FrictionUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Dim s1, s2 As String
		Dim v1, v2 As Single
		Dim isV, isVT As Boolean

		With CMB_FrictionUnits
			s1 = .Text

			' Conversion only happens in database mode, with a material/size/type selected and a
			' value present. Otherwise the Tag just follows the text.
			If OPT_FrictionDatabase_Database.Checked = True And IsMSTSelected() And TXT_Friction.Text <> vbNullString Then

				s1 = .Text
				s2 = CStr(.Tag)
				v1 = CSingle(TXT_Friction.Text, False, False)
				isV = UnitsExist(s1)
				isVT = UnitsExist(s2)

				' If the new unit is not recognised, Tag keeps the last recognised unit, so the
				' next change converts from it.
				If Not isV And isVT Then
					'just change tag to current
					s1 = s2
				ElseIf isV And isVT Then
					v2 = v1 * Convert_To_Feet(s2) * Convert_From_Feet(s1)
					TXT_Friction.Text = ToSTR(v2)
				End If

			End If

			.Tag = s1

		End With

	End Sub

	Private Sub CMB_Geometry_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Geometry.SelectedIndexChanged

		' Set while the combo is filled from code, so the fields are not cleared then.
		If SuppressGeometryChangedEvent Then Exit Sub

		If EXE_Mode Then On Error Resume Next

		' Every geometry change clears both extra dimension fields.
		TXT_NonCylinder1.Text = ""
		TXT_NonCylinder2.Text = ""

		Select Case getGeometryIndex()

			Case 0
				EnableTextBox(TXT_NonCylinder1, False, True, False)
				EnableTextBox(TXT_NonCylinder2, False, True, False)
				LBL_NonCylinder1.Enabled = False
				LBL_NonCylinder2.Enabled = False
				CMB_NonCylinder1Units.Enabled = False
				CMB_NonCylinder2Units.Enabled = False

			Case 3
				EnableTextBox(TXT_NonCylinder1, True, True, False) 'coilDia
				EnableTextBox(TXT_NonCylinder2, False, True, False)
				LBL_NonCylinder1.Enabled = True
				LBL_NonCylinder2.Enabled = False
				CMB_NonCylinder1Units.Enabled = True
				CMB_NonCylinder2Units.Enabled = False

			Case Else
				EnableTextBox(TXT_NonCylinder1, True, True, False)
				EnableTextBox(TXT_NonCylinder2, True, True, False)
				LBL_NonCylinder1.Enabled = True
				LBL_NonCylinder2.Enabled = True
				CMB_NonCylinder1Units.Enabled = True
				CMB_NonCylinder2Units.Enabled = True
		End Select

		Select Case getGeometryIndex()

			' The inner diameter can be edited only for geometries 0 and 3. For the others it is
			' the hydraulic diameter and is not entered by hand.
			Case 0
				LBL_InnerDiameter.Text = "Inner &Diameter:"
				Load_Diameter_Units(CMB_InnerDiameterUnits)

				EnableTextBox(TXT_InnerDiameter, True, False, False)

			Case 1 'Annulus-CMB

				LBL_NonCylinder1.Text = "&Outer Pipe ID:"
				LBL_NonCylinder2.Text = "Inn&er Pipe OD:"
				LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
				Load_Diameter_Units(CMB_NonCylinder1Units)
				Load_Diameter_Units(CMB_NonCylinder2Units)

				EnableTextBox(TXT_InnerDiameter, False, False, False)

			Case 2 'Irregular

				LBL_NonCylinder1.Text = "Flo&w Area:"
				LBL_NonCylinder2.Text = "W&etted Perimeter:"
				LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
				Load_Area_Units(CMB_NonCylinder1Units)
				Load_Diameter_Units(CMB_NonCylinder2Units)

				EnableTextBox(TXT_InnerDiameter, False, False, False)

			Case 3 'COil

				LBL_NonCylinder1.Text = "Coil Diameter:"
				LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
				Load_Diameter_Units(CMB_NonCylinder1Units)
				Load_Diameter_Units(CMB_NonCylinder2Units)

				EnableTextBox(TXT_InnerDiameter, True, False, False)

			Case 4 'Rectangular
				LBL_NonCylinder1.Text = "Duct Width:"
				LBL_NonCylinder2.Text = "Duct Height:"
				LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
				Load_Diameter_Units(CMB_NonCylinder1Units)
				Load_Diameter_Units(CMB_NonCylinder2Units)

				EnableTextBox(TXT_InnerDiameter, False, False, False)

		End Select
		Dim sMsg As String


		'        Call User interface to ask if they want to do this if it has not been done. [i.e. this combo box has only been set once and when initially started - when tag has the DBlIncex
		If CInteger(CStr(CMB_Geometry.Tag), False) = CMB_Geometry.RENVEVIAListSelectedValue Then
			GoTo nowarning
		End If
		' Selecting 0 and then the same model again makes SelectedIndexChanged fire. Setting the
		' current index again would not raise it.
		If CMB_HeatTransferModel.RENVEVIAListSelectedValue = 2 Then
			CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(0)
			CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(2)
		ElseIf CMB_HeatTransferModel.RENVEVIAListSelectedValue = 5 Then
			CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(0)
			CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(5)
		ElseIf CMB_HeatTransferModel.RENVEVIAListSelectedValue = 6 Then
			CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(0)
			CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(6)
		ElseIf CMB_HeatTransferModel.RENVEVIAListSelectedValue = 7 Then
			CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(0)
			' With model 7 and geometry value 4, the model is switched to 2 and the user is told.
			If CMB_Geometry.RENVEVIAListSelectedValue = 4 Then
				sMsg = "The Buried Pipe heat transfer model cannot be used with Linear Resistance Geometry. The Heat Transfer Model was set to Convective Heat Transfer."
				ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
				CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(2)
			Else
				CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(7)
			End If
		End If


nowarning:

		' Toggling twice redraws the highlight without changing its state.
		If HighlightOn Then
			ToggleHighlightTwice()
		End If

	End Sub
End Class
