' Copies the properties a user has ticked in a global-edit grid from a source junction onto this
' junction, and reports whether any copy failed. Each grid row's RowData holds a jctcomlistItems
' value, and column 1's check state says whether that property is copied. If the custom-name row
' is ticked, the source's custom component is applied first. The ticked rows are then copied one
' by one, in grid order, with a mode combo deciding how some lists and flags merge. When the grid
' is not the common-data grid, the type-specific copier runs last.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils.Menu

Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Data.Common
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.Utils.Drawing
Partial Friend Class JunctionCommon

	Public Function CopyDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1FlexGridClassic, Optional ByRef GlobalJctChangeType As Integer = 1) As Boolean

		'restore bad pump in case user changed it. OK to do with null junction if not pump

		Dim i As Integer
		Dim CustomJctcomNum As Integer
		Dim ItemIndex As Integer
		Dim CompIndex As Integer
		Dim SaveConfig As Integer
		Dim CopyError As Boolean

		Dim TempJctArray(1) As Integer
		Dim TempChan As Integer
		Dim TempBool As Boolean
		Dim ComIndex As Integer
		Dim CustomJctcomSelected As Boolean

		' In EXE_Mode, a runtime error in any step is skipped and execution continues with the
		' next statement, so a failed property copy does not stop the others.
		If EXE_Mode Then On Error Resume Next

		CopyError = False
		CustomJctcomSelected = False
		' Only the first custom-name row is examined, because Exit For sits inside the Case and
		' runs whether or not that row is checked. An unchecked first row ends the scan with
		' CustomJctcomSelected still False.
		For i = 0 To GEGrid.Rows - 1
			Select Case GEGrid.RowData(i)
				Case jctcomlistItems.jctcomlistCustomName
					If GEGrid.Cell(CellPropertySettings.flexcpChecked, i, 1) = CellCheckedSettings.flexChecked Then CustomJctcomSelected = True
					Exit For
			End Select
		Next i

		If CustomJctcomSelected = True Then
			' The source pump's current configuration is captured before the custom-component
			' update so it can be written back afterwards.
			If SourceJct.JctType = JunctionTypeEnum.PUMP Then
				SaveConfig = SourceJct.JPump.CurrentConfig
			End If
			' UpdateCustomJcts takes an array of junction indices. Only element 1 is filled here,
			' with this junction's index.
			TempJctArray(1) = JctIndexFromTag(mvarNumber)
			CompIndex = GetCustomCompIndex(SourceJct.CustomName)
			CustomName = SourceJct.CustomName

			DBCustom_Mod.UpdateCustomJcts(CompIndex, ComponentData.objtypesEnum.objtypeJct, TempJctArray, False, False)

			If SourceJct.JctType = JunctionTypeEnum.PUMP Then
				' The saved configuration is restored only if it does not exceed the source pump's
				' NumConfigs after the update. For example, a saved config of 3 with 2 configs
				' leaves the value the update produced.
				If Not SaveConfig > SourceJct.JPump.NumConfigs Then
					SourceJct.JPump.CurrentConfig = SaveConfig
				End If
			End If
		End If

		' The error array is emptied before copying, so after the call it holds only messages from
		' this copy, such as the max-cost-group error below.
		ClearErrorArray()

		' Inside this block, names with a leading dot read the source junction. Bare names and
		' mvar fields write this junction.
		With SourceJct
			For i = 0 To GEGrid.Rows - 1
				If GEGrid.Cell(CellPropertySettings.flexcpChecked, i, 1) = CellCheckedSettings.flexChecked Then
					Select Case GEGrid.RowData(i)
						Case jctcomlistItems.jctcomlistName
							Name = .Name
						Case jctcomlistItems.jctcomlistCustomName
							CustomName = .CustomName
							CustomJctcomSelected = True
						Case jctcomlistItems.jctcomlistShow
							' The source's show flags are stored on this junction first. The fill
							' and delete branches below test those stored flags, not this
							' junction's old ones.
							Me.IsNumberShown = .IsTextShownOnWksp(geEnumShowOptions.geJunctionNo)
							Me.IsNameShown = .IsTextShownOnWksp(geEnumShowOptions.geJunctionName)
							If GetGEJctGridComboListEnum(geJctShowOnWorkspaceComboText) = geEnumGridComboListJctSWO.geJctDoNotChange Then

								ShowNameNum = .ShowNameNum

							ElseIf GetGEJctGridComboListEnum(geJctShowOnWorkspaceComboText) = geEnumGridComboListJctSWO.geJctFillBlanks Then

								' Fill-blanks mode writes a 1 into ShowNameNum for each label the
								' source shows. Labels this junction already shows are kept.
								If IsNumberShown Then PutBit(1, geEnumShowOptions.geJunctionNo, ShowNameNum)
								If IsNameShown Then PutBit(1, geEnumShowOptions.geJunctionName, ShowNameNum)

							ElseIf GetGEJctGridComboListEnum(geJctShowOnWorkspaceComboText) = geEnumGridComboListJctSWO.geJctDeleteDuplicates Then

								' Delete-duplicates mode writes a 0 for each label the source
								' shows, leaving only labels the source does not show.
								If IsNumberShown Then PutBit(0, geEnumShowOptions.geJunctionNo, ShowNameNum)
								If IsNameShown Then PutBit(0, geEnumShowOptions.geJunctionName, ShowNameNum)

							End If
						Case jctcomlistItems.jctcomlistElevation
							Elevation = .Elevation
							ElevationUnits = .ElevationUnits.Trim
						' A tank source copies no outlet elevation. The units check compares
						' against mvarElevationUnits, which already holds the source's units if
						' the elevation row came earlier in the grid.
						Case jctcomlistItems.jctcomlistElevationOut
							If SourceJct.JctType = JunctionTypeEnum.TANK Then
							Else
								SecondElevationUsed = .SecondElevationUsed
								ElevationOut = .ElevationOut
								If Not mvarElevationUnits = .ElevationUnits.Trim Then _
								  ShowMessage("There is an inconsistent units for the outlet elevation at junction J" & ToSTR(Number), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
							End If
						Case jctcomlistItems.jctcomlistUseInElev
							If SourceJct.JctType = JunctionTypeEnum.TANK Then
							Else
								SecondElevationUsed = .SecondElevationUsed
								' The outlet elevation is set equal to this junction's own
								' Elevation. If the elevation row was ticked and came earlier in
								' the grid, that value is already the source's elevation.
								ElevationOut = Elevation
							End If
						Case jctcomlistItems.jctcomlistDesignFactor
							' The design factor is copied for change-all and change-selection. The
							' pumps-only mode copies it only when this junction's JctType is not
							' 17. Any other GlobalJctChangeType value copies nothing.
							Select Case GlobalJctChangeType
								Case geEnumGridComboListChange.geChangeAll, geEnumGridComboListChange.geChangeSelection
									'Globally Change DF used since coming from Utilities GE.
									DesignFactor = .DesignFactor
								Case geEnumGridComboListChange.geSelectionPumpsOnly
									If Not JctType = 17 Then DesignFactor = .DesignFactor
							End Select
						Case jctcomlistItems.jctcomlistInitialPressure
							' Tank and known-pressure sources are skipped. Do-not-change copies
							' type, value and units. Fill-blanks copies value and units, but not
							' the type, only when this junction has no pressure units yet. Other
							' modes change nothing.
							If SourceJct.JctType = JunctionTypeEnum.TANK Or SourceJct.JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
							ElseIf GetGEJctGridComboListEnum(geJctInitialPressureComboText) = geEnumGridComboListJctSWO.geJctDoNotChange Then
								InitialPressureType = .InitialPressureType
								InitialPressure = .InitialPressure
								InitialPressureUnits = .InitialPressureUnits.Trim

							ElseIf GetGEJctGridComboListEnum(geJctInitialPressureComboText) = geEnumGridComboListJctSWO.geJctFillBlanks Then

								If Not UnitsExist(InitialPressureUnits) Then
									InitialPressure = .InitialPressure
									InitialPressureUnits = .InitialPressureUnits.Trim
								End If
							End If
						Case jctcomlistItems.jctcomlistInitialTemp
							' Same rules as initial pressure: tank and known-pressure sources are
							' skipped, and fill-blanks acts only when this junction has no
							' temperature units.
							If SourceJct.JctType = JunctionTypeEnum.TANK Or SourceJct.JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
							ElseIf GetGEJctGridComboListEnum(geJctInitialTemperatureComboText) = geEnumGridComboListJctSWO.geJctDoNotChange Then
								InitialTemperature = .InitialTemperature
								InitialTemperatureUnits = .InitialTemperatureUnits.Trim

							ElseIf GetGEJctGridComboListEnum(geJctInitialTemperatureComboText) = geEnumGridComboListJctSWO.geJctFillBlanks Then

								If Not UnitsExist(InitialTemperatureUnits) Then
									InitialTemperature = .InitialTemperature
									InitialTemperatureUnits = .InitialTemperatureUnits.Trim
								End If
							End If
						Case jctcomlistItems.jctcomlistIcon
							ComIndex = .IconIndex
							IconIndex = .IconIndex
							' The icon image is rebuilt only when ImageIndex is above 0. An empty
							' label color falls back to the toolbox default color for the source's
							' type, and a negative icon index falls back to the default icon.
							' Those fallbacks are used only to draw the image: the stored
							' IconIndex and WSLabelColor remain the source's raw values.
							If ImageIndex > 0 Then
								Dim wslc As Color = SourceJct.WSLabelColor
								If wslc.IsEmpty Then wslc = ComponentData.ToolboxData(SourceJct.JctType).UserDefaultColor
								Dim jctIconIndex As Integer = SourceJct.IconIndex
								If jctIconIndex < 0 Then jctIconIndex = ComponentData.ToolboxData(SourceJct.JctType).UserDefaultIcon
								GoJunction.Image.Image = GetJunctionIcon(SourceJct.JctType, jctIconIndex, .IconRotation, wslc, False)
								IconIndex = SourceJct.IconIndex
								WSLabelColor = SourceJct.WSLabelColor
								IconRotation = SourceJct.IconRotation
							End If
						Case jctcomlistItems.jctcomlistIconSize
							ImageSize = .ImageSize
						Case jctcomlistItems.jctcomlistNotes
							' Do-not-change replaces the notes. Fill-blanks appends the source
							' notes after a blank line when this junction already has notes. Any
							' other mode only calls WriteLog.
							If GetGEJctGridComboListEnum(geJctNotesComboText) = geEnumGridComboListJctSWO.geJctDoNotChange Then
								Notes = .Notes
							ElseIf GetGEJctGridComboListEnum(geJctNotesComboText) = geEnumGridComboListJctSWO.geJctFillBlanks Then
								If Not EmptyString(Notes) Then
									Notes = RemoveNotesCRLF(Notes & vbNewLine & vbNewLine & .Notes, "", True)
								Else
									Notes = .Notes
								End If
							Else
								WriteLog()
							End If
						Case jctcomlistItems.jctcomlistSpecialCondition
							SpecialCondition = .SpecialCondition
						Case jctcomlistItems.jctcomlistDesignAlert
							' Do-not-change replaces the whole alert list with the source's.
							' Fill-blanks adds only the alerts whose set ID is absent here, where
							' an index of 0 means absent. Do-not-add-delete leaves the list alone.
							' Delete-duplicates removes every alert the source also has. Loops run
							' 1-based, so a source with no alerts does nothing.
							If GetGEJctGridComboListEnum(geJctDesignLimitsComboText) = geEnumGridComboListJctSWO.geJctDoNotChange Then
								ClearAllDesignAlerts()
								For CustomJctcomNum = 1 To .NumDesignAlerts
									AddDesignAlert(.DesignAlertSetID(CustomJctcomNum), .DesignAlertVersion(CustomJctcomNum), ComponentData.objtypesEnum.objtypeJct)
								Next CustomJctcomNum

							ElseIf GetGEJctGridComboListEnum(geJctDesignLimitsComboText) = geEnumGridComboListJctSWO.geJctFillBlanks Then

								For CustomJctcomNum = 1 To .NumDesignAlerts
									If GetDesignAlertIndexInObject(.DesignAlertSetID(CustomJctcomNum)) = 0 Then
										AddDesignAlert(.DesignAlertSetID(CustomJctcomNum), .DesignAlertVersion(CustomJctcomNum), ComponentData.objtypesEnum.objtypeJct)
									End If
								Next CustomJctcomNum
							ElseIf GetGEJctGridComboListEnum(geJctDesignLimitsComboText) = geEnumGridComboListJctSWO.geJctDoNotAddDelete Then
							ElseIf GetGEJctGridComboListEnum(geJctDesignLimitsComboText) = geEnumGridComboListJctSWO.geJctDeleteDuplicates Then
								For CustomJctcomNum = 1 To .NumDesignAlerts
									CompIndex = GetDesignAlertIndexInObject(.DesignAlertSetID(CustomJctcomNum))
									If CompIndex > 0 Then RemoveDesignAlert(.DesignAlertSetID(CustomJctcomNum))
								Next CustomJctcomNum
							Else
								WriteLog()
							End If
						Case jctcomlistItems.jctcomlistCostDBsUsed
							' The Boolean passed to ClearAllCostDBs, AddCostDB and RemoveCostDB is
							' False in this branch, which works with NumCostDBsUsed and
							' CostDBDesc. The energy branch below passes True and works with the
							' energy lists. TempBool is set again before every call.
							If GetGEJctGridComboListEnum(geJctCostDBComboText) = geEnumGridComboListJctSWO.geJctDoNotChange Then
								TempBool = False
								ClearAllCostDBs(TempBool)
								For CustomJctcomNum = 1 To .NumCostDBsUsed
									Dim newItem As String = .CostDBDesc(CustomJctcomNum)
									TempBool = False
									AddCostDB(newItem, TempBool)
								Next CustomJctcomNum

							ElseIf GetGEJctGridComboListEnum(geJctCostDBComboText) = geEnumGridComboListJctSWO.geJctFillBlanks Then
								Dim newItem As String
								' This is a linear search of this junction's list for each source
								' entry, so only descriptions missing here are added. An equal
								' description already present is not added again.
								For ItemIndex = 1 To .NumCostDBsUsed
									TempBool = False
									For CustomJctcomNum = 1 To NumCostDBsUsed
										If CostDBDesc(CustomJctcomNum) = .CostDBDesc(ItemIndex) Then
											TempBool = True
											Exit For
										End If
									Next CustomJctcomNum
									If TempBool = False Then
										newItem = .CostDBDesc(ItemIndex)
										TempBool = False
										AddCostDB(newItem, TempBool)
									End If
								Next ItemIndex

							ElseIf GetGEJctGridComboListEnum(geJctCostDBComboText) = geEnumGridComboListJctSWO.geJctDeleteDuplicates Then
								Dim newItem As String
								For ItemIndex = 1 To .NumCostDBsUsed
									' Each description the source has is removed here once, at its
									' first match. The inner loop exits right after removal, so
									' the shrinking list is not walked further.
									For CustomJctcomNum = 1 To NumCostDBsUsed
										If CostDBDesc(CustomJctcomNum) = .CostDBDesc(ItemIndex) Then
											newItem = .CostDBDesc(ItemIndex)
											TempBool = False
											RemoveCostDB(newItem, TempBool)
											Exit For
										End If
									Next CustomJctcomNum
								Next ItemIndex
							End If
						Case jctcomlistItems.jctcomlistEnergyCostDBsUsed
							If GetGEJctGridComboListEnum(geJctEnergyCostDBComboText) = geEnumGridComboListJctSWO.geJctDoNotChange Then
								' Same replace, fill and delete logic as the cost databases, but
								' with True selecting the energy cost databases and the energy
								' counts and descriptions.
								TempBool = True
								ClearAllCostDBs(TempBool)
								For CustomJctcomNum = 1 To .NumEnergyCostDBsUsed
									Dim newItem As String = .EnergyCostDBDesc(CustomJctcomNum)
									TempBool = True
									AddCostDB(newItem, TempBool)
								Next CustomJctcomNum

							ElseIf GetGEJctGridComboListEnum(geJctEnergyCostDBComboText) = geEnumGridComboListJctSWO.geJctFillBlanks Then
								Dim newItem As String
								For ItemIndex = 1 To .NumEnergyCostDBsUsed
									TempBool = False
									For CustomJctcomNum = 1 To NumEnergyCostDBsUsed
										If EnergyCostDBDesc(CustomJctcomNum) = .EnergyCostDBDesc(ItemIndex) Then
											TempBool = True
											Exit For
										End If
									Next CustomJctcomNum
									If TempBool = False Then
										newItem = .EnergyCostDBDesc(ItemIndex)
										TempBool = True
										AddCostDB(newItem, TempBool)
									End If
								Next ItemIndex

							ElseIf GetGEJctGridComboListEnum(geJctEnergyCostDBComboText) = geEnumGridComboListJctSWO.geJctDeleteDuplicates Then
								Dim newItem As String
								For ItemIndex = 1 To .NumEnergyCostDBsUsed
									For CustomJctcomNum = 1 To NumEnergyCostDBsUsed
										If EnergyCostDBDesc(CustomJctcomNum) = .EnergyCostDBDesc(ItemIndex) Then
											newItem = .EnergyCostDBDesc(ItemIndex)
											TempBool = True
											RemoveCostDB(newItem, TempBool)
											Exit For
										End If
									Next CustomJctcomNum
								Next ItemIndex
							End If
						Case jctcomlistItems.jctcomlistCostMultMaterial
							'convert existing multipiers to new units
							If Not .CostMultUnits = mvarCostMultUnits Then
								For CustomJctcomNum = 1 To mvarNumCostMults
									SetCostMult(mvarCostMultType(CustomJctcomNum), GetCostMult(mvarCostMultType(CustomJctcomNum)) * Convert_To_Decimal(mvarCostMultUnits) * Convert_From_decimal(.CostMultUnits))
								Next CustomJctcomNum
								mvarCostMultUnits = .CostMultUnits
							End If
							'update material cost mult array
							For CustomJctcomNum = 1 To mvarNumCostMults
								If mvarCostMultType(CustomJctcomNum) = optobjCostTypeEnum.optobjCostTypeMaterial Then
									SetCostMult(mvarCostMultType(CustomJctcomNum), .GetCostMult(mvarCostMultType(CustomJctcomNum)))
								End If
							Next CustomJctcomNum
						Case jctcomlistItems.jctcomlistCostMultInstallation
							'convert existing multipiers to new units
							If Not .CostMultUnits = mvarCostMultUnits Then
								For CustomJctcomNum = 1 To mvarNumCostMults
									SetCostMult(mvarCostMultType(CustomJctcomNum), GetCostMult(mvarCostMultType(CustomJctcomNum)) * Convert_To_Decimal(mvarCostMultUnits) * Convert_From_decimal(.CostMultUnits))
								Next CustomJctcomNum
								mvarCostMultUnits = .CostMultUnits
							End If
							For CustomJctcomNum = 1 To mvarNumCostMults
								If mvarCostMultType(CustomJctcomNum) = optobjCostTypeEnum.optobjCostTypeInstallation Then
									SetCostMult(mvarCostMultType(CustomJctcomNum), .GetCostMult(mvarCostMultType(CustomJctcomNum)))
								End If
							Next CustomJctcomNum
						Case jctcomlistItems.jctcomlistCostMultMaintenance
							'convert existing multipiers to new units
							If Not .CostMultUnits = mvarCostMultUnits Then
								For CustomJctcomNum = 1 To mvarNumCostMults
									SetCostMult(mvarCostMultType(CustomJctcomNum), GetCostMult(mvarCostMultType(CustomJctcomNum)) * Convert_To_Decimal(mvarCostMultUnits) * Convert_From_decimal(.CostMultUnits))
								Next CustomJctcomNum
								mvarCostMultUnits = .CostMultUnits
							End If
							For CustomJctcomNum = 1 To mvarNumCostMults
								If mvarCostMultType(CustomJctcomNum) = optobjCostTypeEnum.optobjCostTypeMaintenance Then
									SetCostMult(mvarCostMultType(CustomJctcomNum), .GetCostMult(mvarCostMultType(CustomJctcomNum)))
								End If
							Next CustomJctcomNum
						Case jctcomlistItems.jctcomlistCostMultOperation
							'convert existing multipiers to new units
							If Not .CostMultUnits = mvarCostMultUnits Then
								For CustomJctcomNum = 1 To mvarNumCostMults
									SetCostMult(mvarCostMultType(CustomJctcomNum), GetCostMult(mvarCostMultType(CustomJctcomNum)) * Convert_To_Decimal(mvarCostMultUnits) * Convert_From_decimal(.CostMultUnits))
								Next CustomJctcomNum
								mvarCostMultUnits = .CostMultUnits
							End If
							For CustomJctcomNum = 1 To mvarNumCostMults
								If mvarCostMultType(CustomJctcomNum) = optobjCostTypeEnum.optobjCostTypeOperation Then
									SetCostMult(mvarCostMultType(CustomJctcomNum), .GetCostMult(mvarCostMultType(CustomJctcomNum)))
								End If
							Next CustomJctcomNum
						Case jctcomlistItems.jctcomlistMaxGroupMaterial
							' A group named by the source is looked up only for JctType 17 and 9,
							' each with its own group type. Other types, or a name that is not
							' found (index 0), set the max cost group to "None".
							Select Case JctType
								Case 17
									TempChan = ComponentData.WkspGroups.GetGroupNameIndex(.GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial), Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
								Case 9
									TempChan = ComponentData.WkspGroups.GetGroupNameIndex(.GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial), Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
								Case Else
									TempChan = 0
							End Select
							If TempChan = 0 Then
								SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial, "None")
							Else
								' The group is assigned only if this junction is a member, which
								' means a positive index in the group. Otherwise an error is
								' logged and the method returns True.
								TempChan = ComponentData.WkspGroups.GetObjIndexInGroup(TempChan, ComponentData.objtypesEnum.objtypeJct, JctIndex, False, True)
								If TempChan > 0 Then
									SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial, .GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial))
								Else
									mvarErrorString = "Junction " & ToSTR(mvarNumber) & ", error setting Max Cost Group to '" & .GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial) & "'. Junction not in specified group."
									AddStringToErrorArray(mvarErrorString)
									CopyError = True
								End If
							End If
						Case jctcomlistItems.jctcomlistMaxGroupInstallation
							Select Case JctType
								Case 17
									TempChan = ComponentData.WkspGroups.GetGroupNameIndex(.GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation), Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
								Case 9
									TempChan = ComponentData.WkspGroups.GetGroupNameIndex(.GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation), Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
								Case Else
									TempChan = 0
							End Select
							If TempChan = 0 Then
								SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation, "None")
							Else
								' Unlike the material case, if this junction is not in the group,
								' the installation group is left unchanged and no error is
								' recorded.
								TempChan = ComponentData.WkspGroups.GetObjIndexInGroup(TempChan, ComponentData.objtypesEnum.objtypeJct, JctIndex, False, True)
								If TempChan > 0 Then SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation, .GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation))
							End If
						Case jctcomlistItems.jctcomlistMaxGroupMaintenance
							Select Case JctType
								Case 17
									TempChan = ComponentData.WkspGroups.GetGroupNameIndex(.GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance), Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
								Case 9
									TempChan = ComponentData.WkspGroups.GetGroupNameIndex(.GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance), Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
								Case Else
									TempChan = 0
							End Select
							If TempChan = 0 Then
								SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance, "None")
							Else
								' As with installation, a junction outside the group keeps its
								' maintenance group silently.
								TempChan = ComponentData.WkspGroups.GetObjIndexInGroup(TempChan, ComponentData.objtypesEnum.objtypeJct, JctIndex, False, True)
								If TempChan > 0 Then SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance, .GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance))
							End If
						Case jctcomlistItems.jctcomlistServiceStart
							' Start and end share ServiceUnits. Before the source's units are
							' adopted, this junction's existing end time is converted into them
							' unless it holds -9999, which is left as is. Conversion goes through
							' seconds: end × Convert_To_seconds(old) × Convert_From_seconds(new).
							If Not .ServiceUnits = ServiceUnits Then
								If Not ServiceEnd = -9999 Then
									ServiceEnd = ServiceEnd * Convert_To_seconds(ServiceUnits) * Convert_From_seconds(.ServiceUnits)
								End If
							End If
							ServiceUnits = .ServiceUnits
							ServiceStart = .ServiceStart
						Case jctcomlistItems.jctcomlistServiceEnd
							' This is the mirror of the service-start case. The existing start
							' time, unless it is -9999, is converted into the source's units
							' before the units and end time are copied.
							If Not .ServiceUnits = ServiceUnits Then
								If Not ServiceStart = -9999 Then
									ServiceStart = ServiceStart * Convert_To_seconds(ServiceUnits) * Convert_From_seconds(.ServiceUnits)
								End If
							End If
							ServiceUnits = .ServiceUnits
							ServiceEnd = .ServiceEnd
					End Select
				End If
			Next i
		End With

		' A header other than "Common Data" in cell (0,0) means the grid carries type-specific
		' rows, so the junction's internal type object copies those too. A True from it marks the
		' whole copy as failed.
		If GEGrid.Cell(CellPropertySettings.flexcpText, 0, 0) <> "Common Data" Then
			'no common data, there are specific type data
			'use the specific type to copy data as default
			TempBool = mvarInternalType.CopyJctTypeDataFromGrid(SourceJct, GEGrid)
			If TempBool Then CopyError = True
		End If

		' The result is True when any copy step recorded an error, not when the copy succeeded.
		CopyDataFromGrid = CopyError

	End Function

End Class
