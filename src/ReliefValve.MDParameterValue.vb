' Turns a relief valve's stored settings into display values, one per model-data identifier, for
' the dialogs and the data browser. A single Select Case on ModelDataID picks a branch that reads
' the valve's loss type, flags, values and unit strings. Most branches return text. Tabular items
' return a Tuple that pairs a caption with a data set. Before returning, those branches clear and
' refill the data set's HeaderColumnNames and may set its CurveType. The raw data set found
' through ParentJct and the member transient and Cv/xT tables are changed in place, so other
' holders of them see the headers from the latest call.
Option Strict Off
Option Explicit On

Imports ArrowGlobal.LocalizationHelper
Imports ArrowGlobal.StringEnums
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Windows
Imports System.Drawing
Imports System.IO
Imports ArrowGlobal
Imports SmartPlantCommandLine
Imports ArrowASM
Imports ArrowGlobal.Presentation

Partial Friend Class ReliefValve
	

    'Conventional and External Pilot

    'Data members and views used for X/T data when Valve type is Relief Internal or Exit and Constant Cv.
	
	
	Public Function GetMDParameterValue(ByVal ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As Object
		
		' Each Case assigns the function name as the return value. Identifiers that have no Case,
		' or an empty one such as mdidPVData and mdidBlowdownType, return Nothing.
		Select Case ModelDataID
			Case mdidLossCoefficientDescription 'For this item, both static and dynamic case are handled here
				' For Cv and Kv, a zero or negative mvarUserLossValue adds "(Undefined)", so 0
				' gives "Cv Constant (Undefined)". The K factor and varying labels do not check
				' the value.
				If LossType = ltCv Then
					If mvarUserLossValue > 0 Then
						GetMDParameterValue = "Cv Constant"
					Else
						GetMDParameterValue = "Cv Constant (Undefined)"
					End If
				ElseIf LossType = ltKv Then 'Valid for dynamic case only
					If mvarUserLossValue > 0 Then
						GetMDParameterValue = "Kv Constant"
					Else
						GetMDParameterValue = "Kv Constant (Undefined)"
					End If
				ElseIf LossType = ltKFactor Then 
					GetMDParameterValue = "K Factor"			
				ElseIf LossType = ltKVarying Then 
					GetMDParameterValue = "K Variable"			
				ElseIf LossType = ltResistanceCurve Then 
					GetMDParameterValue = "Resistance Curve"			
				ElseIf LossType = ltCvVarying Then 
					GetMDParameterValue = "Cv Variable"			
				ElseIf LossType = ltKvVarying Then 
					GetMDParameterValue = "Kv Variable"			
				ElseIf LossType = ltCdCurve Then
					GetMDParameterValue = "Cd Constant"
				Else
					' With Option Strict Off, 0 converts to False, so an unlisted loss type stops
					' in a debug build and returns Nothing otherwise.
					Debug.Assert(0)
				End If
			Case mdidLossValue
				' This mirrors the description branch. Cv, Kv and Cd print mvarUserLossValue
				' through ToSTR when it is positive and "Undefined" when it is not. K factor
				' prints the value unchecked, and every varying or curve type prints the fixed
				' word "Variable".
				If LossType = ltCv Then
					If mvarUserLossValue > 0 Then
						GetMDParameterValue = ToSTR(mvarUserLossValue)
					Else
						GetMDParameterValue = "Undefined"
					End If
				ElseIf LossType = ltKv Then  'Valid for dynamic case only
					If mvarUserLossValue > 0 Then
						GetMDParameterValue = ToSTR(mvarUserLossValue)
					Else
						GetMDParameterValue = "Undefined"
					End If
				ElseIf LossType = ltKFactor Then 
					GetMDParameterValue = ToSTR(mvarUserLossValue)
				ElseIf LossType = ltKVarying Then 
					GetMDParameterValue = "Variable"
				ElseIf LossType = ltResistanceCurve Then 
					GetMDParameterValue = "Variable"
				ElseIf LossType = ltCvVarying Then 
					GetMDParameterValue = "Variable"
				ElseIf LossType = ltKvVarying Then 
					GetMDParameterValue = "Variable"
				ElseIf LossType = ltCdCurve Then 
					If mvarUserLossValue > 0 Then
						GetMDParameterValue = ToSTR(mvarUserLossValue)
					Else
						GetMDParameterValue = "Undefined"
					End If
				Else
					Debug.Assert(0)
				End If
			' Builds two lines joined by vbCrLf: an axis label after "Flow: " and another after
			' "Loss: ". Constant loss types get "N/A". For example, ltKVarying with volume flow
			' gives "Flow: Vol. Flow Rate, <unit>" then "Loss: K".
			Case mdidFlowDescription
				Select Case LossType
					Case ltCv, ltKFactor, ltKv
                        GetMDParameterValue = "N/A"
                    Case Else
                        GetMDParameterValue = "Flow: "
						' For Cv and Kv varying, the flow-line label shows head or pressure loss
						' instead of a flow quantity. CrackPressureType 0 selects head units; any
						' other value selects pressure, using the display-pressure family when
						' Balanced is True. CrackPressureUnits supplies the unit.
						If (LossType = ltCvVarying) Or (LossType = ltKvVarying) Then
							If CrackPressureType = 0 Then
								GetMDParameterValue = GetMDParameterValue & "Head Loss, " & GetCustomDisplayUnit(pdrHead, CrackPressureUnits).Trim
							Else
								If Balanced = False Then
									GetMDParameterValue = GetMDParameterValue & "Pressure Loss, " & GetCustomDisplayUnit(pdrPressure, CrackPressureUnits).Trim
								Else
									GetMDParameterValue = GetMDParameterValue & "Pressure Loss, " & GetCustomDisplayUnit(pdrDisplayPressure, CrackPressureUnits).Trim
								End If
							End If
						Else
                            ' A FlowType outside these four adds nothing, which leaves the bare
                            ' "Flow: ". Reynolds number takes no unit.
                            If FlowType = IdxVolumeFlow Then
                                GetMDParameterValue = GetMDParameterValue & "Vol. Flow Rate, " & GetCustomDisplayUnit(pdrFlow, FlowUnits).Trim
                            ElseIf FlowType = IdxMassFlow Then
                                GetMDParameterValue = GetMDParameterValue & "Mass Flow Rate, " & GetCustomDisplayUnit(pdrMassFlow, FlowUnits).Trim
                            ElseIf FlowType = IdxVelocityFlow Then
                                GetMDParameterValue = GetMDParameterValue & "Velocity, " & GetCustomDisplayUnit(pdrVelocity, FlowUnits).Trim
                            ElseIf FlowType = IdxReynoldsFlow Then
                                GetMDParameterValue = GetMDParameterValue & "Reynolds No."
                            End If
                        End If
						GetMDParameterValue = GetMDParameterValue & vbCrLf & "Loss: "
						' ltCdCurve matches none of these branches, so its loss line stays "Loss:
						' " with nothing after it.
						If LossType = ltKVarying Then
                            GetMDParameterValue = GetMDParameterValue & "K"
						ElseIf LossType = ltResistanceCurve Then
							If CrackPressureType = 0 Then
								GetMDParameterValue = GetMDParameterValue & "Head Loss, " & GetCustomDisplayUnit(pdrHead, CrackPressureUnits).Trim
							Else
								If Balanced = False Then
									GetMDParameterValue = GetMDParameterValue & "Pressure Loss, " & GetCustomDisplayUnit(pdrPressure, CrackPressureUnits).Trim
								Else
									GetMDParameterValue = GetMDParameterValue & "Pressure Loss, " & GetCustomDisplayUnit(pdrDisplayPressure, CrackPressureUnits).Trim
								End If
							End If
						ElseIf LossType = ltCvVarying Then
                            ' The Cv and Kv unit comes from the base unit of that unit family, not
                            ' from any stored user unit.
                            GetMDParameterValue = GetMDParameterValue & "Cv, " & GetCustomDisplayUnit(pdrCv, UnitFamily(pdrCv).BaseUnit.Trim)
						ElseIf LossType = ltKvVarying Then
							GetMDParameterValue = GetMDParameterValue & "Kv, " & GetCustomDisplayUnit(pdrKv, UnitFamily(pdrKv).BaseUnit.Trim)
						End If
					End Select
			Case mdidCurveFitData
				
				
				Select Case LossType
					Case ltCv, ltKFactor, ltKv
						GetMDParameterValue = "N/A"
					Case Else
						' Constrained linear and linear-plus-fixed-point fits always build the
						' constants text. If a raw data set is found, the result is
						' Tuple(constants, data set); if not, the result is just the text. Curve
						' fit types outside these two and XY interpolation leave the result
						' Nothing.
						If (CurveFitType = cftConstrainedLinear) Or (CurveFitType = cftLinearAndFixedPoint) Then
							Dim xstr As String
							xstr = ""
							For i As Integer = 0 To 4
								If i <> 0 Then xstr = xstr & ", "
								' Five constants are always shown, and indices from
								' NumCurveFitConsts on print "0". With NumCurveFitConsts = 2 the text
								' is "c0, c1, 0, 0, 0".
								If i < NumCurveFitConsts Then
									xstr = xstr & ToSTR(mvarCurveFitConstant(i))
								Else
									xstr = xstr & "0"
								End If
							Next i
							Dim obj As RawDataSet
							
							' The raw data set is looked up by the parent junction's
							' RawDataFileName. It is changed in place here, not copied.
							obj = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
							If obj Is Nothing Then
								GetMDParameterValue = xstr
							Else
								obj.HeaderColumnNames.Clear()
								' The first header stays blank. When VariableDataType is 1 and the
								' loss type is Cv or Kv varying, the next columns are
								' Head/Pressure then Loss Factor; otherwise they are Flow then
								' Head/Pressure.
								obj.HeaderColumnNames.Add("")
								
								If VariableDataType = 1 And ((LossType = ltCvVarying) Or (LossType = ltKvVarying)) Then
									obj.HeaderColumnNames.Add("Head/Pressure")
									obj.HeaderColumnNames.Add("Loss Factor")
								Else
									obj.HeaderColumnNames.Add("Flow")
									obj.HeaderColumnNames.Add("Head/Pressure")
								End If
								
								obj.CurveType = CurveFitType
								GetMDParameterValue = Tuple.Create(xstr, obj)
							End If
						ElseIf CurveFitType = cftXYInterpolation Then
							' XY interpolation returns a table only for VariableDataType 1. A
							' missing data set gives "Undefined" here, while the fitted branch
							' above falls back to the constants text.
							If VariableDataType = 1 Then
								Dim obj As RawDataSet
								obj = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
								If obj Is Nothing Then
									GetMDParameterValue = "Undefined"
								Else
									obj.HeaderColumnNames.Clear()
									obj.HeaderColumnNames.Add("")
									
									If VariableDataType = 1 And ((LossType = ltCvVarying) Or (LossType = ltKvVarying)) Then
										obj.HeaderColumnNames.Add("Head/Pressure")
										obj.HeaderColumnNames.Add("Loss Factor")
									Else
										obj.HeaderColumnNames.Add("Flow")
										obj.HeaderColumnNames.Add("Head/Pressure")
									End If
									
									obj.CurveType = CurveFitType
									GetMDParameterValue = Tuple.Create("XY-Data", obj)
								End If
							Else
								GetMDParameterValue = "N/A"
							End If
						End If
				End Select
				
				
				
			Case mdidValveType
				If ValveType = vtReliefInternal Then
					GetMDParameterValue = "Relief Internal"
				ElseIf ValveType = vtReliefExit Then 
					GetMDParameterValue = "Relief At Exit"
				ElseIf ValveType = vtReliefInline Then
					GetMDParameterValue = "Relief Inline"
				Else
					Debug.Assert(0)
				End If
			Case mdidYieldPressure
				' Unit-bearing values are formatted as ToSTR value, a space, then the trimmed
				' display unit. If UnitsExist rejects the stored unit string, yield and back
				' pressure show "N/A".
				If CommonStrings.UnitsExist(CrackPressureUnits) = True Then
					GetMDParameterValue = ToSTR(CrackPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily(), CrackPressureUnits).Trim
				Else
					GetMDParameterValue = "N/A"
				End If
			Case mdidBackPressure
				If CommonStrings.UnitsExist(BackPressureUnits) = True Then
					GetMDParameterValue = ToSTR(BackPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily(), BackPressureUnits).Trim
				Else
					GetMDParameterValue = "N/A"
				End If
				
				
			Case mdidRestrictedAreaAndUnits
				' Without valid units, a positive restricted area still shows as a bare number,
				' and zero or a negative value shows "Undefined".
				If CommonStrings.UnitsExist(RestrictedAreaUnits) = True Then
					GetMDParameterValue = ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(pdrArea, RestrictedAreaUnits).Trim
				Else
					If RestrictedArea > 0 Then
						GetMDParameterValue = ToSTR(RestrictedArea)
					Else
						GetMDParameterValue = "Undefined"
					End If
				End If
			Case mdidBaseArea
                ' Fixed and variable base areas both print mvarBaseAreaValue with area units. Base
                ' area types not listed return Nothing.
                Select Case BaseAreaType
                    Case bUpstreamPipe
                        GetMDParameterValue = "Upstream Pipe"
                    Case bDownStreamPipe
                        GetMDParameterValue = "Downstream Pipe"
                    Case bFixedArea, bVarArea 'Both are permissible when creating new item
                        GetMDParameterValue = ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(pdrArea, BaseAreaUnits).Trim
                    Case bUpstreamPipeTe
                        GetMDParameterValue = "Upstream Pipe Reduced"
                    Case bDownStreamPipeTe
                        GetMDParameterValue = "Downstream Pipe Reduced"
                End Select
			Case mdidOptimizationMap
				' Only flag values 5, 3 and 2 have names; every other value shows "None".
				If mvarOptimizeFlag = 5 Then
					GetMDParameterValue = "Sized"
				ElseIf mvarOptimizeFlag = 3 Then 
					GetMDParameterValue = "Cost in Sizing"
				ElseIf mvarOptimizeFlag = 2 Then 
					GetMDParameterValue = "Cost Report Only"
				Else 
					GetMDParameterValue = "None"
				End If
				
			Case mdidConstraintMap
				' Constraint names are read from index 1 through mvarNumConstraints and joined
				' with ", ", so two names A and B give "A, B". The "N/A" fallback applies only
				' when the joined text is empty, for example a single blank name or a negative
				' count.
				If mvarNumConstraints = 0 Then
					GetMDParameterValue = "None"
				Else
					Dim retConstraints As String = ""
					
					For xitem As Integer = 1 To mvarNumConstraints
						If xitem > 1 Then
							retConstraints = retConstraints & ", "
						End If
						retConstraints = retConstraints & mvarConstraintName(xitem)
					Next xitem
					If retConstraints = "" Then retConstraints = "N/A"
					GetMDParameterValue = retConstraints
				End If
			Case mdidPVData
            Case mdidFlowDiameter
                ' Flow diameter and length print bare numbers without units, and zero or negative
                ' values print "N/A".
                If FD > 0 Then
                    GetMDParameterValue = ToSTR(FD)
                Else
                    GetMDParameterValue = "N/A"
                End If
            Case mdidFlowLength
                If FL > 0 Then
                    GetMDParameterValue = ToSTR(FL)
                Else
                    GetMDParameterValue = "N/A"
                End If
            Case mdidIDAndUnits
                If CommonStrings.UnitsExist(IDUnits) = True Then
                    GetMDParameterValue = ToSTR(ID) & " " & GetCustomDisplayUnit(pdrLength, IDUnits).Trim
                Else
                    GetMDParameterValue = "N/A"
                End If
			Case mdidVaporizationModel
				' The mapping is inverted: PctDependentValues 0 shows "Yes", and any nonzero value
				' shows "No".
				If PctDependentValues = 0 Then
					GetMDParameterValue = "Yes"
				Else
					GetMDParameterValue = "No"
				End If
			Case mdidTransientFeatureCode
				
				' When transient features are hidden, or the condition code is outside -1 to 2,
				' the result is Nothing.
				If ComponentData.ShowTransientFeatures = True Then
					Select Case TransientSpecialCondition
						Case -1
							GetMDParameterValue = "N/A"
						Case 0
							GetMDParameterValue = "None"
						Case 1
							GetMDParameterValue = "Ignore Transient"
						Case 2
							GetMDParameterValue = "Infinite Pipe"
					End Select
				End If
				
			Case mdidYesNoUsedDynamics
				
				
				' The table is returned only when YDataVaries(1) is true. Its headers are rebuilt
				' as "Data Point" and "Time", plus a third column chosen by loss type. That column
				' holds an absolute quantity when PctDependentValues is 0 and a percent of steady
				' state otherwise. K varying, resistance curve and ltCvF keep only the two
				' columns.
				If mvarTransientData(tdidXT).YDataVaries(1) Then
					mvarTransientData(tdidXT).HeaderColumnNames.Clear()
					mvarTransientData(tdidXT).HeaderColumnNames.Add("Data" & vbCrLf & "Point")
					mvarTransientData(tdidXT).HeaderColumnNames.Add("Time")
					
					If PctDependentValues = 0 Then
						Select Case LossType
							Case ltCv, ltCvVarying
								mvarTransientData(tdidXT).HeaderColumnNames.Add("Cv") 'LOCALIZE
							Case ltKFactor
								mvarTransientData(tdidXT).HeaderColumnNames.Add("K") 'LOCALIZE - no display unit for this, use units label
							Case ltKVarying, ltResistanceCurve, ltCvF
								'for these cases don't display extra column
							Case ltKv, ltKvVarying
								mvarTransientData(tdidXT).HeaderColumnNames.Add("Kv") 'LOCALIZE
							Case ltCdCurve 'New code as of January 2022
                                mvarTransientData(tdidXT).HeaderColumnNames.Add("Area") 'LOCALIZE 'Alphanumeric data type
                        End Select
                    Else
                        Select Case LossType
                            Case ltCv, ltCvVarying
                                mvarTransientData(tdidXT).HeaderColumnNames.Add("% Cv of " & vbCrLf & "Steady State")
                            Case ltKFactor
                                mvarTransientData(tdidXT).HeaderColumnNames.Add("% K of " & vbCrLf & "Steady State")
                            Case ltKVarying, ltResistanceCurve, ltCvF
                            'For these three don't display extra column.
                            Case ltKv, ltKvVarying
                                mvarTransientData(tdidXT).HeaderColumnNames.Add("% Kv of " & vbCrLf & "Steady State")
                            Case ltCdCurve 'New code as of January 2022
                                mvarTransientData(tdidXT).HeaderColumnNames.Add("% Area of " & vbCrLf & "Steady State")
                        End Select
                    End If

                    ' Return exits the function at once with the caption and the shared transient
                    ' table.
                    Return Tuple.Create("Yes - Table", mvarTransientData(tdidXT))
                Else
                    GetMDParameterValue = "No"
                End If
			Case mdidYesNoUsedDynamics2
				
				
				' This repeats the mdidYesNoUsedDynamics logic against the tdidPHI1 table, so
				' header changes must be made in both branches.
				If mvarTransientData(tdidPHI1).YDataVaries(1) Then
					mvarTransientData(tdidPHI1).HeaderColumnNames.Clear()
					mvarTransientData(tdidPHI1).HeaderColumnNames.Add("Data" & vbCrLf & "Point")
					mvarTransientData(tdidPHI1).HeaderColumnNames.Add("Time")
					
					If PctDependentValues = 0 Then
						Select Case LossType
							Case ltCv, ltCvVarying
								mvarTransientData(tdidPHI1).HeaderColumnNames.Add("Cv") 'LOCALIZE
							Case ltKFactor
								mvarTransientData(tdidPHI1).HeaderColumnNames.Add("K") 'LOCALIZE - no display unit for this, use units label
							Case ltKVarying, ltResistanceCurve, ltCvF
								'for these cases don't display extra column
							Case ltKv, ltKvVarying
								mvarTransientData(tdidPHI1).HeaderColumnNames.Add("Kv") 'LOCALIZE
							Case ltCdCurve             'New code as of January 2022
								mvarTransientData(tdidPHI1).HeaderColumnNames.Add("Area") 'LOCALIZE 'Alphanumeric data type
						End Select
					Else
						Select Case LossType
							Case ltCv, ltCvVarying
								mvarTransientData(tdidPHI1).HeaderColumnNames.Add("% Cv of " & vbCrLf & "Steady State")
							Case ltKFactor
								mvarTransientData(tdidPHI1).HeaderColumnNames.Add("% K of " & vbCrLf & "Steady State")
							Case ltKVarying, ltResistanceCurve, ltCvF
								'For these three don't display extra column.
							Case ltKv, ltKvVarying
								mvarTransientData(tdidPHI1).HeaderColumnNames.Add("% Kv of " & vbCrLf & "Steady State")
							Case ltCdCurve 'New code as of January 2022
								mvarTransientData(tdidPHI1).HeaderColumnNames.Add("% Area of " & vbCrLf & "Steady State")
						End Select
					End If
					Return Tuple.Create("Yes - Table", mvarTransientData(tdidPHI1))
				Else
					GetMDParameterValue = "No"
				End If
			Case mdidFlowingDensity
				
				' The fixed choices end with a tab. The user value uses ToString instead of ToSTR,
				' and its unit is not trimmed. An unlisted RefDensityType returns Nothing.
				Select Case RefDensityType
					Case GlobalDeclarations.refdensityEnum.NoCorrection
						GetMDParameterValue = "No Correction" & vbTab
					Case GlobalDeclarations.refdensityEnum.WaterAtSTP
						GetMDParameterValue = "Water @STP" & vbTab
					Case GlobalDeclarations.refdensityEnum.UserSpecified
						GetMDParameterValue = RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(pdrDensity, RefDensityUserUnits)
				End Select
				
				
			Case mdidOpeningType
				
				' Opening codes 0 to 2 and closing codes 0 to 3 are named, and closing alone
				' allows "Never". Other codes return Nothing.
				Select Case OpeningType
					Case 0
						GetMDParameterValue = "Instant" 
					Case 1
						GetMDParameterValue = "Time" 
					Case 2
						GetMDParameterValue = "Pressure" 
				End Select
				
			Case mdidClosingType
				
				Select Case ClosingType
					Case 0
						GetMDParameterValue = "Instant" 
					Case 1
						GetMDParameterValue = "Time" 
					Case 2
						GetMDParameterValue = "Pressure" 
					Case 3
						GetMDParameterValue = "Never" 
				End Select
			Case mdidValveBalancedOrUnbalanced
				If Balanced = True Then
					GetMDParameterValue = "Yes"
				Else
					GetMDParameterValue = "No"
				End If
			Case mdidLinearOrNonLinearReliefValve
				
				' VariableDataType also decides the curve-fit table headers and whether XY
				' interpolation data is shown. Values other than 0 and 1 return Nothing here.
				Select Case VariableDataType
					Case 0 '??LOCALIZE
						GetMDParameterValue = "Linear"
					Case 1 '??LOCALIZE
						GetMDParameterValue = "Non-linear"
				End Select
			Case mdidOverPressure
			    ' Over and blowdown pressure report missing units as "Undefined", unlike yield and
			    ' back pressure, which use "N/A".
			    If CommonStrings.UnitsExist(OverPressureUnits) = True Then
                    GetMDParameterValue = ToSTR(OverPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily(), OverPressureUnits).Trim
                Else
                    GetMDParameterValue = "Undefined"
                End If
                
            Case mdidBlowdownPressure
			    If CommonStrings.UnitsExist(BlowdownPressureUnits) = True Then
                    GetMDParameterValue = ToSTR(BlowdownPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily(), BlowdownPressureUnits).Trim
                Else
                    GetMDParameterValue = "Undefined"
                End If
			Case mdidBlowdownType
			Case mdidRemoteSensing
				Dim [cstr] As String
				' The result is two lines, for example "Remote Sensing = Yes, <value> <unit>" then
				' "Remote Pipe = P<number>(Outlet)". RemotePipeNumber is a tag that is mapped
				' through PipeIndexFromTag to a PipeObj entry. RemoteLocationType 1 prints Inlet
				' and any other value prints Outlet; a negative tag prints None.
				If UseRemoteSensing = True Then
					
					[cstr] = "Remote Sensing = Yes" & ", " & ToSTR(RemoteSetpointHigh) & " " & GetCustomDisplayUnit(GetPressureUnitFamily(), RemoteSetpointHighUnits).Trim
					If RemotePipeNumber >= 0 Then
						[cstr] = [cstr] & vbNewLine & "Remote Pipe = " & "P" & PipeObj(PipeIndexFromTag(RemotePipeNumber)).Number & If(RemoteLocationType <> 1, "(Outlet)", "(Inlet)")
					Else
						[cstr] = [cstr] & vbNewLine & "Remote Pipe = None"
					End If
					GetMDParameterValue = [cstr]
				Else
					GetMDParameterValue = "Remote Sensing = No"
				End If
			Case mdidClosingRate 'This is not displayed in the dialogs.  It is displayed in the data browser only.
				
				' The leading Yes or No follows ApplyClosingRate alone, so a valve with only an
				' opening rate reads "No - Opening Only".
				If ApplyClosingRate And ApplyOpeningRate Then
					GetMDParameterValue = "Yes - Opening and Closing"
				ElseIf ApplyClosingRate Then 
					GetMDParameterValue = "Yes - Closing Only"
				ElseIf ApplyOpeningRate Then 
					GetMDParameterValue = "No - Opening Only"
				Else
					GetMDParameterValue = "No"
				End If
            Case mdidFlowOrFaceArea 'Only used in dynamic models
                'The DesignationText does not need localization (it is an acronym for American Petroleum Institute Standard 526
                'and the Designation literrals are standard labels that do not need localization.  Also, they are proper nouns.
                Dim s As String = ""
                ' Only the Cd curve loss type has a flow area; every other type returns "N/A"
                ' immediately. The text starts with the API 526 designation or "User Specified -
                ' ", then the area with units or "Undefined".
                If LossType = ltCdCurve Then
                    If CdADataSource = effectiveorfareaSourceEnum.API526 Then
                        s = s & "API 526, Designation " & Get_API526_DesignationText(API526Designation) & " - " 'One of 20 designations, A thru T
                    Else
                        s = s & "User Specified - "
                    End If
                Else
                    Return ("N/A")
                End If
                If CommonStrings.UnitsExist(mvarFlowAreaUnits) = True Then
                    s = s & CommonStrings.ToSTR(mvarFlowArea) _
                        & " " & GetCustomDisplayUnit(pdrArea, mvarFlowAreaUnits).Trim
                Else
                    s = s & "Undefined"
                End If
                GetMDParameterValue = s
            Case mdidCvKvXt
				' A table with no data points shows "No". Otherwise the headers become blank, Cv
				' and xT, and CurveType is forced to XY interpolation before the table is
				' returned.
				If mvarUserCvKv_XtInfo.NumDataPoints > 0 Then
					mvarUserCvKv_XtInfo.HeaderColumnNames.Clear()
					mvarUserCvKv_XtInfo.HeaderColumnNames.Add("")
					mvarUserCvKv_XtInfo.HeaderColumnNames.Add("Cv")
					mvarUserCvKv_XtInfo.HeaderColumnNames.Add("xT")
					mvarUserCvKv_XtInfo.CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation ' LOCALIZE? Or code word?
					GetMDParameterValue = Tuple.Create("Yes - Table", mvarUserCvKv_XtInfo)
				Else
					GetMDParameterValue = "No"
				End If
			Case mdidExitTemperatureAndUnits
				If CommonStrings.UnitsExist(ExitTemperatureUnits) = True Then
                    ' Unlike most other branches, the temperature unit is not trimmed.
                    GetMDParameterValue = ToSTR(ExitTemperature) & " " & GetCustomDisplayUnit(pdrTemperature, ExitTemperatureUnits)
                Else
                    GetMDParameterValue = "Undefined"
                End If
			Case mdidFillingAndDraining3
				' Items 4 and 5 below also depend on FillingDrainingVentable. When it is False
				' they show "N/A" whatever their stored values, and when it is True missing units
				' show "Undefined".
				If FillingDrainingVentable = True Then 
					GetMDParameterValue = "Yes"
				Else
					GetMDParameterValue = "No"
				End If
			Case mdidFillingAndDraining4
                If FillingDrainingVentable = True Then
                    If UnitsExist(FillingDrainingCdAreaUnits) = True Then
                        GetMDParameterValue = CommonStrings.ToSTR(FillingDrainingCdArea) _
                        & " " & GetCustomDisplayUnit(pdrArea, FillingDrainingCdAreaUnits)
                    Else
                        GetMDParameterValue = "Undefined"
                    End If
                Else
                    GetMDParameterValue = "N/A"
                End If
			Case mdidFillingAndDraining5
				If FillingDrainingVentable = True Then 
					If CommonStrings.UnitsExist(FillingDrainingExternalTemperatureUnits) = True Then
						GetMDParameterValue = CommonStrings.ToSTR(FillingDrainingExternalTemperature) & " " & GetCustomDisplayUnit(pdrTemperature, FillingDrainingExternalTemperatureUnits) 'PI - 0013
					Else
						GetMDParameterValue = "Undefined"
					End If
				Else
					GetMDParameterValue = "N/A"
				End If
		End Select
		
	End Function
	
	
End Class
