' Checks whether a pipe has every input it needs and records a checklist of the results. Each
' check appends a label to mvarPropDefString and a status (1 passed, 0 failed) to
' mvarPropDefStatus at the next index counted by mvarNumPropDefs, starting from index 1. Any
' failure clears the running flag OneBad. Its final value is stored in Defined, is pushed to the
' model status only when it changes, and refreshes workspace labels. RoughnessChange turns the
' roughness input into the solver roughness mvareps according to the roughness type.
Option Strict Off
Option Explicit On

Imports ArrowGlobal.Enums
Imports ArrowGlobal.StructuresAndClasses

Partial Friend Class Pipe_Cls
	
	
	
	''' <summary>
	''' Returns True only when every added checklist entry passes. UpdateTheCheckList and FromLoad
	''' decide whether a change in the result is passed on to the model-level status.
	''' </summary>
	Friend Function IsPipeDefined(Optional ByRef UpdateTheCheckList As Boolean = True, Optional ByVal FromLoad As Boolean = False) As Boolean
		
		' These two act as fixed True and False values that the resistance loop ANDs into
		' AllResDefined.
		Dim allHTResData As Boolean = True
		Dim noHTResData As Boolean = False
		
		Dim OneBad As Boolean
		Dim i As Integer
		
		Dim ReducedID As Single
		Dim BadReducedID As Boolean
		
		Dim AllResDefined As Boolean
		
		' In MDI mode a failing call does not stop the checks; execution goes on with the next
		' statement.
		If EXE_Mode = MDI_Mode_ Then On Error Resume Next
		
		' Despite its name, OneBad True means everything checked so far is defined; each failing
		' check sets it False.
		OneBad = True
		' Both arrays run from 0 to 20 and entries start at 1, so one pass can record at most 20
		' entries.
		ReDim mvarPropDefString(20)
		ReDim mvarPropDefStatus(20)
		mvarNumPropDefs = 0
		
		' Zero-length junction connectors have no length entry; they are checked for matching end
		' elevations further down.
		If Not isJctConnector Then
			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Pipe Length"
			If Not UnitsExist(mvarLengthUnits) Then
				OneBad = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If
		End If
		
		mvarNumPropDefs = mvarNumPropDefs + 1
		mvarPropDefString(mvarNumPropDefs) = "Pipe Inner Diameter"
		If Not UnitsExist(mvarIDUnits) Then
			OneBad = False
			mvarPropDefStatus(mvarNumPropDefs) = 0
		Else
			mvarPropDefStatus(mvarNumPropDefs) = 1
		End If
		
		mvarNumPropDefs = mvarNumPropDefs + 1
		mvarPropDefString(mvarNumPropDefs) = "Upstream Junction"
		' A junction label of 0 means no junction is attached at that end.
		If UpstreamJctLabel = 0 Then
			OneBad = False
			mvarPropDefStatus(mvarNumPropDefs) = 0
		Else 
			mvarPropDefStatus(mvarNumPropDefs) = 1
		End If
		
		mvarNumPropDefs = mvarNumPropDefs + 1
		mvarPropDefString(mvarNumPropDefs) = "Downstream Junction"
		If DownstreamJctLabel = 0 Then
			OneBad = False
			mvarPropDefStatus(mvarNumPropDefs) = 0
		Else 
			mvarPropDefStatus(mvarNumPropDefs) = 1
		End If
		
		If isJctConnector Then
			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "End Junctions Must be the Same Elevation For Zero-Length Connectors"
			' The connector is rebuilt as one zero-length segment, and its end elevations are
			' taken from the junctions. The begin elevation is then compared with the end of
			' segment 1, so the check fails when the two junctions differ in elevation.
			ClearAllLengthSegments()
			AddLengthSegment(0, 0)
			SetEndElevationsToJcts()
			
			If Not NearRealNumbers(mvarBeginElevationFeet, mvarLengthSegmentEndElevFeet(1), 0.99999) Then
				OneBad = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If
			
		End If
		
		If Not isJctConnector Then
			
			If True Then
				
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Roughness/Friction"
				' Roughness type 0 needs roughness units, and types 3 and 4 need a nonzero
				' mvarRoughness. Every other type passes.
				If mvarRoughnessType = 0 And Not UnitsExist(mvarRoughnessUnits) Then
					OneBad = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				ElseIf mvarRoughnessType = 3 And mvarRoughness = 0 Then  
					OneBad = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				ElseIf mvarRoughnessType = 4 And mvarRoughness = 0 Then  
					OneBad = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else 
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
			End If
			
			' A Geometry value of 3 adds a Coil Diameter entry, which checks the first
			' non-cylinder dimension units.
			If Geometry = 3 Then
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Coil Diameter" 
				If Not UnitsExist(NonCylinderDimension1Units) Then
					OneBad = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
				
			End If
			
			If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Wavespeed" 
				' The entry fails when units are missing or the wavespeed is not positive. When
				' WavespeedSource is 1, the label is replaced by a hint saying where the fluid
				' properties are entered. That is the Analysis Setup panel when VariableProperties
				' is 0, and the Fluid Properties tab when density or bulk modulus units are
				' missing. The status stays 0 in both cases.
				If Not UnitsExist(WavespeedUnits) Or Wavespeed <= 0 Then
					OneBad = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
					
					If WavespeedSource = 1 Then
						If SystemData.VariableProperties = 0 Then
							Dim fluidProps As New CodeBase.AnalysisSetup.FluidPropertiesData
							If fluidProps.Status(AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP) <> AnalysisSetup.Status.Defined Then
								mvarPropDefString(mvarNumPropDefs) = "Wavespeed - fluid properties are needed to calculate wavespeed" & " - " & "these are entered in the Fluid Properties panel in Analysis Setup"
							End If
						Else
							If Not UnitsExist(FluidDensityUnits) Or Not UnitsExist(FluidBulkModulusUnits) Then
								mvarPropDefString(mvarNumPropDefs) = "Wavespeed - fluid properties are needed to calculate wavespeed" & " - " & "these are entered on the Fluid Properties tab"
							End If
						End If
					End If
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
			End If
			
			If SystemData.VariableProperties = 1 And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Bulk Modulus" 
				If Not UnitsExist(FluidBulkModulusUnits) Then
					OneBad = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
			End If
			
			If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
				' Impedance is checked only while every earlier check has passed. An entry is
				' added only when B is not positive, and that entry is always a failure.
				If OneBad Then
					If B <= 0 Then
						OneBad = False
						mvarNumPropDefs = mvarNumPropDefs + 1
						mvarPropDefString(mvarNumPropDefs) = "Impedance" 
						mvarPropDefStatus(mvarNumPropDefs) = 0
					End If
				End If
			End If
			
			If IsHeatTransferModeled Then
				
				With Me
					If HeatTransferModel = HT.HeatFlux Then
						mvarNumPropDefs = mvarNumPropDefs + 1
						mvarPropDefString(mvarNumPropDefs) = "Heat Flux"
						If Not UnitsExist(mvarU_Units) Or U = 0 Then
							OneBad = False
							mvarPropDefStatus(mvarNumPropDefs) = 0
						Else
							mvarPropDefStatus(mvarNumPropDefs) = 1
						End If
						
					ElseIf HeatTransferModel = HT.FixedHeatRate Then
						mvarNumPropDefs = mvarNumPropDefs + 1
						mvarPropDefString(mvarNumPropDefs) = "Heat Rate"
						If Not UnitsExist(mvarU_Units) Or U = 0 Then
							OneBad = False
							mvarPropDefStatus(mvarNumPropDefs) = 0
						Else
							mvarPropDefStatus(mvarNumPropDefs) = 1
						End If
						
					ElseIf HeatTransferModel = HT.Convection Or HeatTransferModel = HT.Convection_HeatFlux Or HeatTransferModel = HT.Convection_HeatTrace Or HeatTransferModel = HT.BuriedPipe Then 
						
						' A buried pipe has no convection coefficient entry, and its ambient entry
						' is labelled Soil Surface Temperature.
						If HeatTransferModel <> HT.BuriedPipe Then
							mvarNumPropDefs = mvarNumPropDefs + 1
							mvarPropDefString(mvarNumPropDefs) = "Convection Coefficient"
							If Not UnitsExist(mvarU_Units) Then
								OneBad = False
								mvarPropDefStatus(mvarNumPropDefs) = 0
							Else
								mvarPropDefStatus(mvarNumPropDefs) = 1
							End If
						End If
						
						mvarNumPropDefs = mvarNumPropDefs + 1
						If HeatTransferModel = HT.BuriedPipe Then
							mvarPropDefString(mvarNumPropDefs) = "Soil Surface Temperature"
						Else
							mvarPropDefString(mvarNumPropDefs) = "Ambient Temperature"
						End If
						If Not UnitsExist(mvarAmbientTemperatureUnits) Then
							OneBad = False
							mvarPropDefStatus(mvarNumPropDefs) = 0
						Else
							mvarPropDefStatus(mvarNumPropDefs) = 1
						End If
						
						If HeatTransferModel = HT.BuriedPipe Then
							mvarNumPropDefs = mvarNumPropDefs + 1
							mvarPropDefString(mvarNumPropDefs) = "Buried Pipe Depth"
							If Not UnitsExist(PipeSoilDepthUnits) Then
								OneBad = False
								mvarPropDefStatus(mvarNumPropDefs) = 0
							Else
								mvarPropDefStatus(mvarNumPropDefs) = 1
							End If
						End If
						
						' Fluid velocity is required when resistance slot 6 has a conductivity
						' source but no convection coefficient.
						If HeatTransferModel <> HT.BuriedPipe And Me.HTResistance(6).ConductivitySourceType > 0 And Me.HTResistance(6).ConvectionCoeff = 0 Then
							mvarNumPropDefs = mvarNumPropDefs + 1
							mvarPropDefString(mvarNumPropDefs) = "Fluid Velocity"
							If Not UnitsExist(AmbientFluidVelocityUnits) Then
								OneBad = False
								mvarPropDefStatus(mvarNumPropDefs) = 0
							Else
								mvarPropDefStatus(mvarNumPropDefs) = 1
							End If
						End If
						
						If HeatTransferModel = HT.Convection_HeatFlux Then
							mvarNumPropDefs = mvarNumPropDefs + 1
							mvarPropDefString(mvarNumPropDefs) = "Heat Flux"
							If Not UnitsExist(mvarHeatFluxWithConvectionUnits) Then
								OneBad = False
								mvarPropDefStatus(mvarNumPropDefs) = 0
							Else
								mvarPropDefStatus(mvarNumPropDefs) = 1
							End If
						ElseIf HeatTransferModel = HT.Convection_HeatTrace Then
							' Flux tracing checks the flux units. Any other trace type checks both
							' the power-per-length units and the turns-per-length units.
							If TraceType = TraceTypeEnum.Flux Then
								mvarNumPropDefs = mvarNumPropDefs + 1
								mvarPropDefString(mvarNumPropDefs) = "Tracing Flux"
								If Not UnitsExist(mvarHeatFluxWithConvectionUnits) Then
									OneBad = False
									mvarPropDefStatus(mvarNumPropDefs) = 0
								Else
									mvarPropDefStatus(mvarNumPropDefs) = 1
								End If
								
							Else
								mvarNumPropDefs = mvarNumPropDefs + 1
								mvarPropDefString(mvarNumPropDefs) = "Tracing Power" 
								If Not UnitsExist(PowerPerLenUnits) Then
									OneBad = False
									mvarPropDefStatus(mvarNumPropDefs) = 0
								Else
									mvarPropDefStatus(mvarNumPropDefs) = 1
								End If
								
								mvarNumPropDefs = mvarNumPropDefs + 1
								mvarPropDefString(mvarNumPropDefs) = "Tracing Turns" 
								If Not UnitsExist(NumTurnsPerLenUnits) Then
									OneBad = False
									mvarPropDefStatus(mvarNumPropDefs) = 0
								Else
									mvarPropDefStatus(mvarNumPropDefs) = 1
								End If
							End If
							
						End If
						
						
						mvarNumPropDefs = mvarNumPropDefs + 1
						mvarPropDefString(mvarNumPropDefs) = "Heat Transfer Resistance Information"
						AllResDefined = True
						' Slots 1 to 6 are checked, and empty slots are skipped. Each present slot
						' must report itself defined for the current heat transfer model. A
						' conduction slot whose conductivity comes "From Library" or "From
						' Database" also needs a Material name that GetMatNameIndex resolves to a
						' nonzero index.
						For i = 1 To 6
							
							If mvarHTResistance(i) IsNot Nothing Then
								AllResDefined = AllResDefined And mvarHTResistance(i).IsHTResistanceDefined(Me.HeatTransferModel)
								If mvarHTResistance(i).ResistanceType = ResTypes.Conduction Then
									If mvarHTResistance(i).ConductivitySourceType = 1 Then
										If mvarHTResistance(i).ConductivitySourceName = "From Library" OrElse mvarHTResistance(i).ConductivitySourceName = "From Database" Then
											If EmptyString(Material) = False AndAlso GetMatNameIndex(Material) <> 0 Then
												AllResDefined = AllResDefined And allHTResData
											Else
												AllResDefined = AllResDefined And noHTResData
											End If
										End If
									End If
								End If
							End If
						Next i
						
						If AllResDefined Then
							mvarPropDefStatus(mvarNumPropDefs) = 1
						Else
							OneBad = False
							mvarPropDefStatus(mvarNumPropDefs) = 0
						End If
						
					ElseIf HeatTransferModel = HT.Isothermal Then 
						mvarNumPropDefs = mvarNumPropDefs + 1
						mvarPropDefString(mvarNumPropDefs) = "Ambient Temperature"
						If Not UnitsExist(mvarAmbientTemperatureUnits) Then
							OneBad = False
							mvarPropDefStatus(mvarNumPropDefs) = 0
						Else
							mvarPropDefStatus(mvarNumPropDefs) = 1
						End If
						
					End If
					
				End With
				
			End If
			
			' This runs whether or not heat transfer is modeled. Insulation thickness is checked
			' only when slot 3 is applied (-1, the Visual Basic True), and a thickness of zero or
			' less fails.
			If HeatTransferModel <> HT.Convection Then
				If mvarHTResistance(3).Applied = -1 Then
					mvarNumPropDefs = mvarNumPropDefs + 1
					mvarPropDefString(mvarNumPropDefs) = "Insulation Thickness" 
					If mvarHTResistance(3).Thickness <= 0 Then
						
						OneBad = False
						mvarPropDefStatus(mvarNumPropDefs) = 0
					Else
						mvarPropDefStatus(mvarNumPropDefs) = 1
					End If
				End If
			Else
				If HeatTransferModel <> HT.Convection And HeatTransferModel <> HT.Convection_HeatFlux And HeatTransferModel <> HT.Convection_HeatTrace And HeatTransferModel <> HT.BuriedPipe Then
					If mvarHTResistance(3).Applied = -1 Then
						mvarNumPropDefs = mvarNumPropDefs + 1
						mvarPropDefString(mvarNumPropDefs) = "Insulation Thickness" 
						If mvarHTResistance(3).Thickness <= 0 Then
							OneBad = False
							mvarPropDefStatus(mvarNumPropDefs) = 0
						Else
							mvarPropDefStatus(mvarNumPropDefs) = 1
						End If
					End If
				End If
			End If
			
			' The internal insulation check needs the inner diameter units, because the reduced
			' diameter is worked out from the input ID. BadReducedID reports insulation thicker
			' than the pipe allows.
			If UnitsExist(mvarIDUnits) Then
				If InternalInsulationExists Then
					mvarNumPropDefs = mvarNumPropDefs + 1
					mvarPropDefString(mvarNumPropDefs) = "Internal Insulation Thicker than Pipe Dimensions"
					BadReducedID = False
					ReducedID = ReducedHydraulicDiameterForInternalInsulation(diaChangeEnum.diaInput, BadReducedID)
					If BadReducedID Then
						OneBad = False
						mvarPropDefStatus(mvarNumPropDefs) = 0
					Else
						mvarPropDefStatus(mvarNumPropDefs) = 1
					End If
				End If
			End If
			
		End If
		
		' This check sits outside the connector test, so it applies to junction connectors as
		' well.
		If ShowEquivalentLengths Then
			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Equivalent Length Units"
			If Not UnitsExist(EquivLengthUnits) Then
				OneBad = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If
		End If
		
		' Model status is pushed and graphics are flagged only when the result differs from the
		' stored Defined, the caller asked for it, and no load is under way. For example, if
		' Defined is True and OneBad is False, SetModelDefinedStatus(1, False) is called.
		If Not (Defined = OneBad) And UpdateTheCheckList And Not FromLoad Then
			SetModelDefinedStatus(1, OneBad)
			GraphicsChange = True
		End If
		
		' Defined is assigned only after the comparison above, so a change in status can still be
		' detected.
		Defined = OneBad
		
		' Workspace labels are redrawn only while the object-status view button is pressed and the
		' pipe has a label index.
		If FORMMenus.tb_View_ShowObjectStatus.Pressed = True Then
			If WSLabelIndex > 0 Then UpdateWorkspaceLabels(WSLabelIndex)
		End If
		
		IsPipeDefined = OneBad
		
	End Function
	
	''' <summary>
	''' Sets mvareps from the roughness input for the current mvarRoughnessType. It does nothing
	''' while LoadFlag is set, so loading leaves mvareps as it is.
	''' </summary>
	Private Sub RoughnessChange()
		
		If EXE_Mode = MDI_Mode_ Then On Error Resume Next
		
		If LoadFlag Then Exit Sub
		
		Select Case mvarRoughnessType
			Case 0
				' Type 0 converts the roughness value to feet; missing units give 0.
				If UnitsExist(mvarSolverRoughnessUnits) Then
					mvareps = mvarSolverRoughness * Convert_To_Feet(mvarSolverRoughnessUnits)
				Else
					mvareps = 0
				End If
				
			Case 10
				' Type 10 uses the s2/ft5 conversion instead of a length conversion; missing units
				' give 0.
				If UnitsExist(mvarSolverRoughnessUnits) Then
					mvareps = mvarSolverRoughness * Convert_To_s2_ft5(mvarSolverRoughnessUnits)
				Else
					mvareps = 0
				End If
				
			Case 1
				
				' Type 1 multiplies the relative value by the solver ID in feet, for example 0.001
				' × 0.5 ft = 0.0005 ft.
				mvareps = mvarRoughness * mvarSolverIDFeet   
				
			Case 2
				
				mvareps = 0
				
			' Types 8 and 9, and any unlisted type, leave mvareps unchanged.
			Case 8
			Case 9
		End Select
		
	End Sub
End Class
