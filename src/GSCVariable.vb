' Holds one Goal Seek & Control variable: the pipe or junction it acts on (a positive ObjectType
' is a junction type, zero or below is handled as a pipe), which parameter is varied, an optional
' linked object and optional bounds. BuildData and ParseData write and read that definition as one
' comma-separated line, and ArchiveOutput and UnarchiveOutput store and restore the solver value
' on its own. Before a run, SetupSolver or SetObjectIndices turn tags into indices, and
' CheckVariable tests the parameter against the object's current model options.
' SetVariableValueSolver and SetupBoundsSolver then convert between the solver's base units and
' the user's units. Both exit when ObjectIndex is 0, so indices must be resolved first.
Option Strict Off
Option Explicit On
''' <summary>
''' Only mvarVariableUserUnits gets a start value, from the constructor. Every other field starts at
''' the language default of zero, False or Nothing.
''' </summary>
Friend Class GSCVariable
	' ***************************************************************
	' ***** Goal Seek & Control Variable Data ***************
	Friend VariableID As Integer 'Internal variable unique identifier
	''' <summary>
	''' Zero selects the pipe arrays. A positive value is compared with JctObj(...).JctType and
	''' drives the Select Case in CheckVariable. SetupSolver sends any value that is not positive
	''' down the pipe path.
	''' </summary>
	Friend ObjectType As Integer 'which object has the variable
	Friend ObjectTag As Integer 'tag of the object
	''' <summary>
	''' Its meaning depends on ObjectType. For example, pipes accept 0 to 3 in CheckVariable, while
	''' a surge tank accepts only 0.
	''' </summary>
	Friend ParameterType As Integer 'tells which parameter of the object is being varied
	''' <summary>
	''' A LinkTag of zero means no link. SetupSolver rejects the variable only when a nonzero
	''' LinkTag fails to resolve.
	''' </summary>
	Friend LinkTag As Integer 'For control valves, this is the object whose parameter is to be controlled.  For junctions, MAY be the same as ObjectTag.  For pipes, this is the object whose parameter is to be controlled
	''' <summary>
	''' The bounds are kept in user units. SetupBoundsSolver treats a bound below
	''' GetSpecialOutputFlags(0, False) as unset.
	''' </summary>
	Friend BoundLower As Single 'tells lower limit of parameter being varied
	Friend BoundUpper As Single 'tells the upper limit of the parameter being varied
	''' <summary>
	''' When this is False, SetupSolver and SetObjectIndices return at once. SetupSolver clears it
	''' on any mismatch, so the variable is skipped for that run only.
	''' </summary>
	Friend Apply As Boolean
	''' <summary>
	''' A value of 0 means unresolved. SetVariableValueSolver, SetupBoundsSolver and UnarchiveOutput
	''' do nothing in that case, and CheckVariable returns True without checking.
	''' </summary>
	Friend ObjectIndex As Integer 'Index of the object in question
	Friend LinkIndex As Integer 'Index of the linked object in question
	''' <summary>
	''' CopyMeFrom copies this field, but BuildData does not save it and IsEquivalentTo does not
	''' compare it.
	''' </summary>
	Friend DesignVariableIndex As Integer 'Index of the associated design variable, zero if none.
	
	'Solver values.
	Private mvarVariableValueSolver As Single
	''' <summary>
	''' This is the solver value expressed in mvarVariableUserUnits. SetVariableValueSolver is the
	''' only method besides CopyMeFrom that writes it and the solver value, and it keeps the two in
	''' step.
	''' </summary>
	Private mvarVariableValueUser As Single
	Private mvarVariableUserUnits As String
	''' <summary>
	''' SetupBoundsSolver fills these bounds in solver units. For roughness type 3 they can come out
	''' swapped relative to BoundLower and BoundUpper.
	''' </summary>
	Friend BoundLowerSolver As Single
	Friend BoundUpperSolver As Single
	
	''' <summary>
	''' Writes only VariableID and the solver value. UnarchiveOutput reads these two fields back in
	''' the same order.
	''' </summary>
	Friend Function ArchiveOutput() As String
		Dim ArchiveString As String
		' Errors are trapped only in EXE_Mode. Otherwise a runtime error propagates to the caller.
		If EXE_Mode Then On Error GoTo ErrHandler
		
		'This fucntion is not a perfect match to the unarchive fucntion
		'as this is an outputfunction
		ArchiveString = CDecimalWrite(ToSTR(VariableID))
		' This writes whatever SetVariableValueSolver last stored; nothing here re-reads the
		' object.
		ArchiveString = ArchiveString & "," & CDecimalWrite(ToSTR(VariableValueSolver))
		
		'Done
		ArchiveOutput = ArchiveString
		
		Exit Function
		
ErrHandler: 
		ErrorMessage("GSCVariable:ArchiveOutput", Err)
	End Function
	
	''' <summary>
	''' Returns True untouched when Apply is False. Each problem appends a message that starts with
	''' a newline, so one ErrorString can collect messages from many variables. Each problem also
	''' returns False and clears Apply, but the variable keeps its definition for later runs.
	''' </summary>
	Friend Function SetupSolver(ByRef ErrorString As String) As Boolean
		If EXE_Mode Then On Error GoTo ErrHandler
		' Three spaces indent the second line of each message.
		Dim PadString As String = "".PadLeft(3)
		
		SetupSolver = True
		If Not Apply Then Exit Function
		
		If ObjectType > 0 Then
			' The lookup returns 0 when the tag is not found in the current scenario. That 0 is
			' the signal tested next.
			ObjectIndex = JctIndexFromTag(ObjectTag)
		Else
			ObjectIndex = PipeIndexFromTag(ObjectTag)
		End If
		If ObjectIndex = 0 Then
			'This variable is linked to a junction that doesn't exist
			SetupSolver = False
			If ObjectType > 0 Then
				ErrorString = ErrorString & vbNewLine & "Junction "
			Else
				ErrorString = ErrorString & vbNewLine & "Pipe "
			End If
			ErrorString = ErrorString & CStr(ObjectTag) & " is used as a Goal Seek & Control variable, but doesn't exist in the current scenario."
			ErrorString = ErrorString & vbNewLine & PadString & "Cannot use it as a Goal Seek & Control variable."
			Apply = False ' Don't use this variable this time around
		Else
			If ObjectType > 0 Then
				' The link is looked up in the same family as the object, so a junction variable
				' links to a junction tag and a pipe variable to a pipe tag.
				LinkIndex = JctIndexFromTag(LinkTag)
			Else
				LinkIndex = PipeIndexFromTag(LinkTag)
			End If
			' A zero index is acceptable when LinkTag is 0. After a link failure the junction type
			' check below still runs, so one variable can add two messages.
			If LinkTag <> 0 And LinkIndex = 0 Then
				'The location at which to track is not valid
				SetupSolver = False
				If ObjectType > 0 Then
					ErrorString = ErrorString & vbNewLine & "Junction " & CStr(ObjectTag) & " is linked to Junction " & CStr(LinkTag)
				Else
					ErrorString = ErrorString & vbNewLine & "Pipe " & CStr(ObjectTag) & " is linked to Pipe " & CStr(LinkTag)
				End If
				ErrorString = ErrorString & " as a Goal Seek & Control variable,"
				ErrorString = ErrorString & vbNewLine & PadString & "but doesn't exist in the current scenario. Cannot use it as a Goal Seek & Control variable."
				Apply = False ' Don't use this variable this time around
			End If
			
			' Compare GSC junction object type with the current model
			If ObjectType > 0 Then
				' ObjectIndex is known to be nonzero here, so the JctObj lookup points at a real
				' junction.
				With JctObj(ObjectIndex)
					If ObjectType <> .JctType Then
						' Let the user know
						SetupSolver = False
						ErrorString = ErrorString & vbNewLine & "Junction " & CStr(ObjectTag) & " is a " & JunctionTypeText(JctObj(ObjectIndex).JctType) & " but the Goal Seek & Control Manager has it as a " & JunctionTypeText(ObjectType) & "."
						ErrorString = ErrorString & vbNewLine & PadString & "Redefine variable in Goal Seek and Control group in Analysis Setup."
						Apply = False 'don't use this variable this time around
					End If
				End With
			End If
		End If
		
		Exit Function
		
ErrHandler: 
		ErrorMessage("GSCVariable:SetupSolver", Err)
	End Function
	
	''' <summary>
	''' Writes seven fields in the order VariableID, ObjectType, ObjectTag, ParameterType, LinkTag,
	''' BoundLower, BoundUpper. ParseData reads them in that same order, so both must change
	''' together. Apply, the indices and the solver values are not saved.
	''' </summary>
	Friend Function BuildData() As String
		Dim SaveData As String
		
		'All real numbers are saved in units as configured by the viewing options
		'Integer values are in the internal value
		SaveData = CDecimalWrite(ToSTR(VariableID))
		SaveData = SaveData & "," & CDecimalWrite(ToSTR(ObjectType))
		SaveData = SaveData & "," & CDecimalWrite(ToSTR(ObjectTag))
		SaveData = SaveData & "," & CDecimalWrite(ToSTR(ParameterType))
		SaveData = SaveData & "," & CDecimalWrite(ToSTR(LinkTag))
		SaveData = SaveData & "," & CDecimalWrite(ToSTR(BoundLower))
		SaveData = SaveData & "," & CDecimalWrite(ToSTR(BoundUpper))
		
		'Done
		BuildData = SaveData
	End Function
	
	Sub CopyMeFrom_DEAD(ByRef OtherVariable As GSCVariable)
	End Sub
	
	''' <summary>
	''' Copies every field of the class, including the private solver and unit values, so the copy
	''' can be used by the solver without calling SetVariableValueSolver again.
	''' </summary>
	Friend Sub CopyMeFrom(ByVal OtherVariable As GSCVariable)
		With OtherVariable
			Me.VariableID = .VariableID
			Me.ObjectType = .ObjectType
			Me.ObjectTag = .ObjectTag
			Me.ParameterType = .ParameterType
			Me.LinkTag = .LinkTag
			Me.BoundLower = .BoundLower
			Me.BoundUpper = .BoundUpper
			Me.Apply = .Apply
			
			Me.ObjectIndex = .ObjectIndex
			Me.LinkIndex = .LinkIndex
			Me.DesignVariableIndex = .DesignVariableIndex
			
			Me.mvarVariableValueSolver = .mvarVariableValueSolver
			Me.mvarVariableValueUser = .mvarVariableValueUser
			Me.mvarVariableUserUnits = .mvarVariableUserUnits
			Me.BoundLowerSolver = .BoundLowerSolver
			Me.BoundUpperSolver = .BoundUpperSolver
		End With
	End Sub
	
	''' <summary>
	''' Compares only the eight definition fields plus Apply. Indices, DesignVariableIndex and
	''' solver-side values are ignored, so two variables at different solver states still compare as
	''' equal. The bounds are compared by exact Single equality.
	''' </summary>
	Friend Function IsEquivalentTo(ByVal OtherVariable As GSCVariable) As Boolean
		With OtherVariable
			If Me.VariableID <> .VariableID Then Return False
			If Me.ObjectType <> .ObjectType Then Return False
			If Me.ObjectTag <> .ObjectTag Then Return False
			If Me.ParameterType <> .ParameterType Then Return False
			If Me.LinkTag <> .LinkTag Then Return False
			If Me.BoundLower <> .BoundLower Then Return False
			If Me.BoundUpper <> .BoundUpper Then Return False
			If Me.Apply <> .Apply Then Return False
		End With
		Return True
	End Function
	
	''' <summary>
	''' Reads the layout written by BuildData. EndCharPosition advances after each call, so
	''' reordering these calls shifts every later field. The OK result is not checked.
	''' </summary>
	Friend Sub ParseData(ByRef DataString As String)
		Dim EndCharPosition As Integer
        Dim SepType As sepTypeEnum
        Dim OK As Integer
		
        EndCharPosition = 1
        SepType = sepTypeEnum.SepTypeComma
		
        GetIntegerData(DataString, EndCharPosition, SepType, VariableID, OK)
        GetIntegerData(DataString, EndCharPosition, SepType, ObjectType, OK)
        GetIntegerData(DataString, EndCharPosition, SepType, ObjectTag, OK)
        GetIntegerData(DataString, EndCharPosition, SepType, ParameterType, OK)
        GetIntegerData(DataString, EndCharPosition, SepType, LinkTag, OK)
        
		' Both bounds are preset to GetSpecialOutputFlags(3, False) before the two reads, so that
		' value is what they hold if the reads do not assign them.
		BoundLower = GetSpecialOutputFlags(3, False)
		BoundUpper = BoundLower
        GetSingleData(DataString, EndCharPosition, SepType, BoundLower, OK)
        GetSingleData(DataString, EndCharPosition, SepType, BoundUpper, OK)
	End Sub
	
	''' <summary>
	''' Returns True, meaning no complaint, when the variable cannot be checked: an unresolved or
	''' out-of-range index, or a junction whose type no longer matches. Those cases are left to
	''' SetupSolver. Otherwise it applies per-type, per-parameter rules. On failure it appends a
	''' message but, unlike SetupSolver, leaves Apply unchanged.
	''' </summary>
	Friend Function CheckVariable(ByRef ErrorString As String) As Boolean
		
        CheckVariable = True

		If ObjectIndex <= 0 Then Return CheckVariable
        If ObjectType = 0 Then
            If ObjectIndex > MaxPipeIndex Then Return CheckVariable
		ElseIf ObjectType > 0 Then
			If ObjectIndex > MaxJctIndex Then Return CheckVariable
			' A junction type mismatch is reported by SetupSolver, not here.
			If ObjectType <> JctObj(ObjectIndex).JctType Then Return CheckVariable
		End If

        Dim ObjectTypeString As String

		Select Case ObjectType
        Case 0 'pipes
			With PipeObj(ObjectIndex)
				' Pipe parameters 0 and 2 are always accepted. Parameter 1 depends on
				' RoughnessType and parameter 3 on the heat transfer setup.
				Select Case ParameterType
                    Case 0, 2
						'allowable type
                    Case 1
						' RoughnessType 3 is the case that SetupBoundsSolver and UnarchiveOutput
						' treat specially.
						Select Case .RoughnessType
							Case 0, 1, 4, 10
								'allowable type
							Case 3
								'allowable type
							Case Else
								'not a viable variable
								CheckVariable = False
								ObjectTypeString = "does not use a friction model with a parameter that can be varied."
						End Select
                    Case 3
						' Parameter 3 needs heat transfer modeled, a convection or buried-pipe
						' model, a positive solver thickness of HTResistance(3), and
						' ResistanceGeometry 0.
						If IsHeatTransferModeled() And (.HeatTransferModel = HT.Convection Or .HeatTransferModel = HT.Convection_HeatFlux Or .HeatTransferModel = HT.Convection_HeatTrace Or .HeatTransferModel = HT.BuriedPipe) Then
							If .HTResistance(3).ThicknessFeet(diaChangeEnum.diaSolver) <= 0 Or .ResistanceGeometry <> 0 Then CheckVariable = False
						Else
							CheckVariable = False
						End If
						' One message covers both failure paths of parameter 3.
						If Not CheckVariable Then ObjectTypeString = "does not use convection heat transfer or does not have insulation."
                    Case Else
                        ' Debug.Assert is compiled out of release builds. There, an unlisted pipe
                        ' parameter leaves CheckVariable True.
                        Debug.Assert(False)
				End Select
			End With
        Case 21 'reliefvalve
			With JctObj(ObjectIndex).JReliefValve
				Select Case ParameterType
                    Case 0
						If (.LossType = 0) Or (.LossType = 1) Or (.LossType = 7) Then '0 1 7
							'Allowable type
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a constant Cv, Kv or K loss model."
						End If
                    Case 1
						If Not UnitsExist(.RestrictedAreaUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data."
						Else
							'allowable type
						End If
                    Case Else
                        ' An unlisted ParameterType is logged but not rejected, so CheckVariable
                        ' stays True. The same pattern holds in every junction case below.
                        WriteLog()
				End Select
			End With
        Case 10 'Check valves
			With JctObj(ObjectIndex).JCheckValve
				Select Case ParameterType
                    Case 0
						If (.LossType = 0) Or (.LossType = 1) Or (.LossType = 7) Then '0 1 7
							'Allowable type
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a constant Cv, Kv or K loss model."
						End If
                    Case 1
						If Not UnitsExist(.RestrictedAreaUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data."
						Else
							'allowable type
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 9 'control valves
			With JctObj(ObjectIndex).JControlValve
				Select Case ParameterType
                    Case 0
						' The test reads SpecialCondition from the junction itself, not from
						' JControlValve.
						If JctObj(ObjectIndex).SpecialCondition = 0 Then
							'allowed
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "has a special condition and is thus not controlling to a setpoint."
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 1 'branch
			With JctObj(ObjectIndex).JBranch
				Select Case ParameterType
                    Case 0
						If Not UnitsExist(.BoundaryFlowUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have an imposed flow modeled."
						Else
							'allowable type
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 3 'assigned flow
			With JctObj(ObjectIndex).JFlowKnown
				Select Case ParameterType
                    Case 0, 2
						' Parameters 0 and 2 need SpecialCondition 0. Parameter 1 is accepted
						' without a test.
						If JctObj(ObjectIndex).SpecialCondition <> 0 Then
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "has a special condition and thus does not maintain flow."
						Else
							'allowed
						End If
                    Case 1
						'allowable type
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 20 'General component
			With JctObj(ObjectIndex).JGenComp
				Select Case ParameterType
                    Case 0
						If .LossType >= 2 Then
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a constant K loss model."
						Else
							'allowable type
						End If
                    Case 1
						If Not UnitsExist(.RestrictedAreaUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data."
						Else
							'allowable type
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 15 'heat exchanger
			With JctObj(ObjectIndex).JHeatExch
				Select Case ParameterType
                    Case 0
						If .LossType >= 2 Then
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a constant K loss model."
						Else
							'allowable type
						End If
                    Case 1
						If .HexType = 0 Then
							'allowable type
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a constant heat rate model."
						End If
                    Case 2
						If (.HexType = 7) Or (.HexType = 8) Then
							'allowable type
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a controlled discharge temperature model."
						End If
                    Case 3
						If .HexType = 10 Then
							'allowable type
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a fixed temperature rise model."
						End If
                    Case 4
						If .HexType = 11 Then
							'allowable type
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a fixed enthalpy rise model."
						End If
                    Case 5, 6, 7, 8
						If (.HexType >= 1) And (.HexType <= 6) Then
							'allowable type
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a heat exchanger model which supports this variable."
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 12 'orificies
			With JctObj(ObjectIndex).JOrifice
				Select Case ParameterType
					Case 0
						' LossType 1 requires OrificeType below 2. LossType 0 and 14 pass, and any
						' other LossType above 1 fails. For example, LossType 14 with OrificeType
						' 3 passes, while LossType 1 with OrificeType 2 fails.
						If .LossType = 1 Then
							If .OrificeType >= 2 Then
								'not a viable variable
								CheckVariable = False
								ObjectTypeString = "can only vary the area or diameter when using a sharp-edged or round-edged model."
							Else
								'allowable type
							End If
						ElseIf (.LossType > 1) And (.LossType <> 14) Then
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "cannot vary the area or diameter when a vairable K or resistance curve model."
						Else
							'allowable type 1
						End If
                    Case 1
						' Only LossType 1 with OrificeType 2 passes. For example, LossType 0 and
						' LossType 14 both fall to the final Else and get the user specified K
						' message.
						If (.LossType >= 2) And (.LossType <> 14) Then
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a constant K loss model."
                        ElseIf .OrificeType = 2 And .LossType = 1 Then
                            ' allowable type
                        Else
                            ' Not a viable variable
							CheckVariable = False
							ObjectTypeString = "does not use a user specified K loss model."
						End If
					Case 2
						If .ExitType = 0 Then
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "can only allow varying elevation if an exit orifice."
						Else
							'allowable type
						End If
					Case 3
						If Not UnitsExist(.RestrictedAreaUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data."
						Else
							'allowable type
						End If
					Case 4
						' The three branches choose the message by which requirement fails: CdA
						' units, a Cd loss model (LossType 0 or 14), or both.
						If Not UnitsExist(.RestrictedAreaUnits) And (.LossType <> 0) And (.LossType <> 14) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data and does not use a Cd loss model."
						ElseIf Not UnitsExist(.RestrictedAreaUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data."
						ElseIf .LossType <> 0 And .LossType <> 14 Then
							CheckVariable = False
							ObjectTypeString = "does not use a Cd loss model."
						Else
							'allowable type
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 16 'spray
			With JctObj(ObjectIndex).JSpray
				Select Case ParameterType
                    Case 0
						If .LossType <> 0 Then
							CheckVariable = False
							ObjectTypeString = "does not use a constant Cd model."
						Else
							'allowable
						End If
                    Case 3
						If .LossType <> 0 Then
							CheckVariable = False
							ObjectTypeString = "does not use a constant Cd model."
						ElseIf (.LossType = 0) And (.SprayType = 0) Then
							CheckVariable = False
							ObjectTypeString = "is a single spray element."
						Else
							'allowable
						End If
                    Case 5
						If Not UnitsExist(.RestrictedAreaUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data."
						Else
							'allowable type
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 8 'valve
			With JctObj(ObjectIndex).JValve
				Select Case ParameterType
                    Case 0
						' Parameters 0 and 3 split LossType 0 and 7 by the open percentage table.
						' Parameter 0 needs no table, parameter 3 needs one, so at most one of
						' them passes for a given valve.
						If (.LossType = 0) Or (.LossType = 7) Then '0 7
							'allowable type
							If .DoesJctUseOpenPctTable Then
								CheckVariable = False
								ObjectTypeString = "does not use a constant Cv, Kv or K factor loss model."
							Else
								'okay
							End If
						ElseIf .LossType = 1 Then '1
							' With LossType 1, only a handbook ValveSource is rejected; any other
							' source passes.
							If (.LossType = 1) And (.ValveSource = valveSourceEnum.valveSourceHandbook) Then
								CheckVariable = False
								ObjectTypeString = "uses a handbook K value which cannot be changed. Change to a User Specified K value for goal seeking."
							Else
								'okay
							End If
						Else
							CheckVariable = False
							ObjectTypeString = "does not use a constant Cv, Kv or K factor loss model."
						End If
                    Case 2
						If Not UnitsExist(.RestrictedAreaUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data."
						Else
							'allowable type
						End If
                    Case 3
						If (.LossType = 0) Or (.LossType = 7) Then '0 7
							'allowable type
							If Not .DoesJctUseOpenPctTable Then
								CheckVariable = False
								ObjectTypeString = "does not use an open percentage loss model."
							Else
								'okay
							End If
						Else
							CheckVariable = False
							ObjectTypeString = "does not use an open percentage loss model."
						End If
                    Case 1
						If .ExitType = 0 Then
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "can only allow varying elevation if an exit valve."
						Else
							'allowable type
						End If
                    Case Else
                        WriteLog()
                End Select
			End With
        Case 13 'venturi
			With JctObj(ObjectIndex).JVenturi
				Select Case ParameterType
                    Case 0
						If .LossType <> 1 Then
							CheckVariable = False
							ObjectTypeString = "does not use a constant K loss model."
						Else
							'allowable type
						End If
                    Case 1
						If Not UnitsExist(.RestrictedAreaUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data."
						Else
							'allowable type
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 17 'pump
			With JctObj(ObjectIndex).JPump
				Select Case ParameterType
                    Case 0
						' Parameters 0 and 3 need PumpType 0 and ControlType 0, and parameter 3
						' also needs a nonzero ImpellerVariationType. Parameter 4 needs PumpType 0
						' with a nonzero ControlType, so it excludes parameters 0 and 3.
						If .PumpType <> 0 Then
							CheckVariable = False
							ObjectTypeString = "does not have a pump curve."
						ElseIf .ControlType <> 0 Then
							CheckVariable = False
							ObjectTypeString = "has a flow or pressure controller to vary speed."
						Else
							'allowable type
						End If
                    Case 1
						If (.PumpType = 1) Or (.PumpType = 2) Then
							'allowable type
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "is not a fixed flow pump."
						End If
                    Case 2
						If (.PumpType = 3) Or (.PumpType = 4) Then
							'allowable type
						Else
							'not a viable variable
							CheckVariable = False
							ObjectTypeString = "is not an fixed pressure/head rise pump."
						End If
                    Case 3
						If .PumpType <> 0 Then
							CheckVariable = False
							ObjectTypeString = "does not have a pump curve."
						ElseIf .ControlType <> 0 Then
							CheckVariable = False
							ObjectTypeString = "has a flow or pressure controller to vary speed."
						ElseIf .ImpellerVariationType = 0 Then
							CheckVariable = False
							ObjectTypeString = "currently does not allow impeller changes (you must choose a modified impeller option)."
						Else
							'allowable type
						End If
                    Case 4
						If .PumpType <> 0 Then
							CheckVariable = False
							ObjectTypeString = "does not have a pump curve."
						ElseIf .ControlType = 0 Then
							CheckVariable = False
							ObjectTypeString = "does not have a flow or pressure controller with a setpoint that can be varied."
						Else
							'allowable type
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
		Case 2 'tanks
			With JctObj(ObjectIndex).JTank
				Select Case ParameterType
					Case 0
						'allowable type
					Case 1
						'allowable type
					Case 2
						'if heat transfer is modeled
						If Not IsHeatTransferModeled() Then
							CheckVariable = False
							ObjectTypeString = "can only vary the temperature when using heat transfer."
						Else
							'allowed
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
		Case 4 'known boundary pressure
			With JctObj(ObjectIndex).JPresKnown
				Select Case ParameterType
					Case 0
						'always allowed
					Case 1
						'always allowed
					Case 2
						'if heat transfer is modeled
						If Not IsHeatTransferModeled() Then
							CheckVariable = False
                            ObjectTypeString = "can only vary the temperature when using heat transfer."
						Else
							'allowed
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        Case 14 'screens
			With JctObj(ObjectIndex).JScreen
				Select Case ParameterType
                    Case 0
						If .ScreenType >= 4 Then
							CheckVariable = False
							ObjectTypeString = "can only vary the area when using a standard screen type model."
						Else
							'allowed
						End If
                    Case 1
						If .LossType >= 2 Then
							CheckVariable = False
							ObjectTypeString = "does not use a constant K loss model."
						ElseIf .ScreenType <> 4 Then
							CheckVariable = False
							ObjectTypeString = "does not use a user specified K loss model."
						Else
							'allowable type
						End If
                    Case 2
						If Not UnitsExist(.RestrictedAreaUnits) Then
							CheckVariable = False
							ObjectTypeString = "does not have CdA data."
						Else
							'allowable type
						End If
                    Case Else
                        WriteLog()
				End Select
			End With
        ' A surge tank has no With block because only ParameterType 0 is accepted and no junction
        ' data is read.
        Case 27 'surge tank
			Select Case ParameterType
				Case 0
					'allowable
                Case Else
                    WriteLog()
			End Select
		' Junction types not listed here, and negative ObjectType values, pass without checks.
		Case Else
			'all others are allowed
	End Select
	
	' The message starts with a space and the object name, with no leading newline, and ends with
	' a newline. This is the reverse of the layout SetupSolver uses.
	If Not CheckVariable Then
        If ObjectType = 0 Then
            ErrorString = ErrorString & " pipe " & CStr(ObjectTag)
        Else
            ErrorString = ErrorString & JunctionTypeText(ObjectType) & " junction " & CStr(ObjectTag)
        End If

        ErrorString = ErrorString & " " & ObjectTypeString & " Cannot use as a GSC variable."
		ErrorString = ErrorString & vbNewLine
	End If
        End Function

        ''' <summary>
        ''' Refreshes only ObjectIndex; LinkIndex is left as it was and no type check is made. An
        ''' unknown tag leaves ObjectIndex at 0, which makes the value and bounds methods do
        ''' nothing.
        ''' </summary>
        Friend Sub SetObjectIndices()

            'This function is used to set the ObjectIndex parameter.  This routine assumes that all indices do not change after open command has been completed and otherwise not called.  This function trys to look-up the index by searching the ObjectTag if the ObjectIndex is not valid. 

            If EXE_Mode Then On Error GoTo ErrHandler

            'Will only set values if necessary
            '============================================================
            If Not (Apply) Then Exit Sub

        If ObjectType > 0 Then
            ObjectIndex = JctIndexFromTag(ObjectTag)
        Else
            ObjectIndex = PipeIndexFromTag(ObjectTag)
        End If

        'The variable check is handled elsewhere


        Exit Sub
ErrHandler:
        ErrorMessage("GSCVariable:SetObjectIndices", Err)
    End Sub

    ''' <summary>
    ''' This value is changed only through SetVariableValueSolver or CopyMeFrom.
    ''' </summary>
    Friend ReadOnly Property VariableValueSolver() As Single

        Get
            VariableValueSolver = mvarVariableValueSolver

        End Get


    End Property

    Friend ReadOnly Property VariableValueUser() As Single

        Get
            VariableValueUser = mvarVariableValueUser

        End Get


    End Property

    ''' <summary>
    ''' The property has no As clause, so under Option Strict Off its type is Object even though it
    ''' holds a String.
    ''' </summary>
    Friend ReadOnly Property VariableUserUnits()

        Get
            VariableUserUnits = mvarVariableUserUnits


        End Get
    End Property

    Private Sub Class_Initialize_Renamed()

        ' This gives VariableUserUnits a value before SetVariableValueSolver first reads units
        ' from the object.
        mvarVariableUserUnits = "None"
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Reads the two fields written by ArchiveOutput. When the variable is resolved, it stores the
    ''' archived value, pushes it into the object's solver data and flags the affected objects with
    ''' GSCDesignVariableDirty. When ObjectIndex is 0 the value is read and then dropped.
    ''' </summary>
    Friend Sub UnarchiveOutput(ByRef ArchiveString As String)
        'Mostly I copied the archive output format, but did not copy the handling 
        'of Special Flag values.
        If EXE_Mode Then On Error GoTo ErrHandler

        Dim ID As Integer
        Dim ID2 As Single
        Dim EndCharPosition As Integer
        Dim SepType As sepTypeEnum
        Dim OK As Integer

        EndCharPosition = 1
        SepType = sepTypeEnum.SepTypeComma
        GetIntegerData(ArchiveString, EndCharPosition, SepType, ID, OK)
        GetSingleData(ArchiveString, EndCharPosition, SepType, ID2, OK)

        If ObjectIndex > 0 Then
            ' ForceNewVal True makes the archived number the solver value and derives the user
            ' value from it, rather than reading the object's current value.
            Call SetVariableValueSolver(ID2, True)

            If ObjectType > 0 Then
                With JctObj(ObjectIndex)
                    ' The junction path passes mvarVariableValueSolver and the pipe path passes
                    ' ID2. After the call above, both hold the archived number.
                    Call .TransferXTSAndGSCValuesToSolver(solverValueTypeEnum.solverValueTypeGSC, ParameterType, mvarVariableValueSolver)
                End With
                JctObj(ObjectIndex).GSCDesignVariableDirty = True
                UpdateSolverDataAffectedByDesignVariables(ObjectIndex, False, True)
            Else
                With PipeObj(ObjectIndex)
                    Call .TransferXTSAndGSCValuesToSolver(solverValueTypeEnum.solverValueTypeGSC, ParameterType, ID2)
                End With
                PipeObj(ObjectIndex).GSCDesignVariableDirty = True
                ' The pipe and the junctions at JctIndexAtPipeEnd(1) and JctIndexAtPipeEnd(2) are
                ' all flagged dirty.
                JctObj(PipeObj(ObjectIndex).JctIndexAtPipeEnd(1)).GSCDesignVariableDirty = True
                JctObj(PipeObj(ObjectIndex).JctIndexAtPipeEnd(2)).GSCDesignVariableDirty = True

                ' For RoughnessType 3 or 4, the call below ignores its 0 argument and reloads both
                ' values from the pipe after the transfer. This replaces the archived number with
                ' what the pipe now reports.
                If PipeObj(ObjectIndex).RoughnessType = 3 Or PipeObj(ObjectIndex).RoughnessType = 4 Then
                    'The roughness will be varying - this will handle the bookkeeping
                    Call SetVariableValueSolver(0, False)
                End If

            End If

        End If

        Exit Sub

ErrHandler:
        ErrorMessage("Unarchive:Output ")
    End Sub

    ''' <summary>
    ''' Works in two modes. With ForceNewVal False, NewVal is ignored and both values are read back
    ''' from the object. With ForceNewVal True, NewVal becomes the solver value and the user value
    ''' is converted from the family's base unit. The user units are always refreshed from the
    ''' object first.
    ''' </summary>
    Friend Sub SetVariableValueSolver(Optional ByRef NewVal As Single = 0, Optional ByRef ForceNewVal As Boolean = False)

        If EXE_Mode Then On Error GoTo ErrHandler
        If ObjectIndex = 0 Then Exit Sub

        Dim UnitFamilyIndex As Integer
        Dim BaseUnit As String
        Dim UOM As String
        Dim WellheadPressure As Single
        Dim UserCurrentValue As Single
        Dim SolverCurrentValue As Single

        If ObjectType > 0 Then
            With JctObj(ObjectIndex)
                ' This call is the only source of UOM and SolverCurrentValue in this method; both
                ' are used below.
                UserCurrentValue = .GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParameterType, UOM, SolverCurrentValue)
            End With
        Else
            With PipeObj(ObjectIndex)
                UserCurrentValue = .GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParameterType, UOM, SolverCurrentValue)
            End With
        End If

        mvarVariableUserUnits = UOM
        If ForceNewVal = True Then
            mvarVariableValueSolver = NewVal
            If UnitsExist(mvarVariableUserUnits) = True Then
                UnitFamilyIndex = GetUnitFamilyIndexFromUnitName(mvarVariableUserUnits)
                ' GetUnitFamilyIndexFromUnitName returns -1 for an unrecognized unit, and the
                ' value is then copied without conversion.
                If UnitFamilyIndex = -1 Then
                    mvarVariableValueUser = NewVal
                Else
                    ' Pipe parameters 2 and 3 and valve (ObjectType 8) parameter 3 keep the solver
                    ' number as the user value. They exit before any unit conversion.
                    If ObjectType = 0 Then
                        If ParameterType = 2 Then
                            mvarVariableValueUser = mvarVariableValueSolver
                            Exit Sub
                        ElseIf ParameterType = 3 Then
                            mvarVariableValueUser = mvarVariableValueSolver
                            Exit Sub
                        End If
                    ElseIf ObjectType = 8 Then
                        If ParameterType = 3 Then
                            mvarVariableValueUser = mvarVariableValueSolver
                            Exit Sub
                        End If
                    End If

                    BaseUnit = UnitFamily(UnitFamilyIndex).BaseUnit
                    Select Case UnitFamilyIndex
                        Case 6
                            'Pressure family
                            If IsPressAbsolute(mvarVariableUserUnits) Or (SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure) Then
                                mvarVariableValueUser = ConvertPressure(mvarVariableValueSolver, BaseUnit, mvarVariableUserUnits, -1)
                            Else
                                Select Case ObjectType
                                    Case 0
                                        WellheadPressure = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, ObjectIndex, 1, 0, 0)
                                    Case Is > 0
                                        WellheadPressure = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ObjectIndex).JctElevation(1), 0)
                                End Select
                                mvarVariableValueUser = ConvertPressure(mvarVariableValueSolver, BaseUnit, mvarVariableUserUnits, WellheadPressure)
                            End If
                        ' Families 11 and 12 always convert with -1 and never look up the ambient
                        ' pressure.
                        Case 11, 12
                            'Pressure family
                            mvarVariableValueUser = ConvertPressure(mvarVariableValueSolver, BaseUnit, mvarVariableUserUnits, -1)
                        Case 7
                            'TEMP: Conversion to temperature always deals in degrees relative to the base.
                            mvarVariableValueUser = ConvertTemperature(mvarVariableValueSolver, "deg. R", mvarVariableUserUnits)
                        Case Else
                            ' Any other family scales by a single factor from the base unit to the
                            ' user unit. For example, a factor of 12 turns a solver value of 2
                            ' into 24.
                            mvarVariableValueUser = mvarVariableValueSolver * GetConversionFactor(UnitFamilyIndex, BaseUnit, mvarVariableUserUnits)
                    End Select
                End If
            Else
                ' With no user units, the user value equals the solver value.
                mvarVariableValueUser = mvarVariableValueSolver
            End If
        Else
            'mvarVariableValue is blank = read from elemnt object be turned into the appropriate units
            mvarVariableValueUser = UserCurrentValue
            mvarVariableValueSolver = SolverCurrentValue
        End If
        Exit Sub

ErrHandler:
        ErrorMessage("GSCVariable:SetVariableValueSolver")
    End Sub

    ''' <summary>
    ''' The user bounds are first copied unchanged, so an early exit leaves the solver bounds equal
    ''' to them. The method exits when the variable is unresolved or when both bounds are unset.
    ''' </summary>
    Friend Sub SetupBoundsSolver()
        'This routine is identical to the SetVariableUserSolver function above for most variables
        'but includes additional steps for roughness variables

        If EXE_Mode Then On Error GoTo ErrHandler
        BoundLowerSolver = BoundLower
        BoundUpperSolver = BoundUpper

        Dim SolverCurrentValue As Single
        If ObjectIndex = 0 Then Exit Sub
        ' Both bounds must be below the flag for the early exit; And evaluates both sides.
        If BoundLower < GetSpecialOutputFlags(0, False) And _
            BoundUpper < GetSpecialOutputFlags(0, False) Then Exit Sub

        Dim UnitFamilyIndex As Integer
        Dim BaseUnit As String
        Dim UOM As String
        Dim UserCurrentValue As Single
        If ObjectType > 0 Then
            With JctObj(ObjectIndex)
                UserCurrentValue = .GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParameterType, UOM, SolverCurrentValue)
            End With
        Else
            With PipeObj(ObjectIndex)
                UserCurrentValue = .GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParameterType, UOM, SolverCurrentValue)
            End With
        End If

        'The only variables with bounds are roughness variables
        'At the user level, this is a C factor
        'At the solver level, this is a Darcy Roughness factor
        'If user and solver type are the same (Darcy), then the bounds for solver and user matcvh
        'If user is C-Factor and solver is darcy, then bound must be reversed
        If ObjectType = 0 AndAlso ParameterType = 1 AndAlso PipeObj(ObjectIndex).RoughnessType = 3 Then
            If BoundLower > 0 Then
                BoundUpperSolver = 1.0 / ((BoundLower / PipeObj(ObjectIndex).RoughnessSelect(diaChangeEnum.diaInput)) ^ 1.8518518518518516)
            Else
                ' A bound that is not positive is marked with GetSpecialOutputFlags(3, False)
                ' instead of being divided.
                BoundUpperSolver = GetSpecialOutputFlags(3, False)
            End If

            If BoundUpper > 0 Then
                BoundLowerSolver = 1.0 / ((BoundUpper / PipeObj(ObjectIndex).RoughnessSelect(diaChangeEnum.diaInput)) ^ 1.8518518518518516)
            Else
                BoundLowerSolver = GetSpecialOutputFlags(3, False)
            End If
        End If

        Dim UserLower As Single
        Dim UserUpper As Single
        If UnitsExist(UOM) = True Then
            UserLower = BoundLower
            UserUpper = BoundUpper
            ' Unset bounds are converted as 0 here. The last two lines of this block then mark any
            ' bound below GetSpecialOutputFlags(0, False) with GetSpecialOutputFlags(3, False)
            ' again.
            If (UserLower < GetSpecialOutputFlags(3, False)) Then UserLower = 0
            If (UserUpper < GetSpecialOutputFlags(3, False)) Then UserUpper = 0

            UnitFamilyIndex = GetUnitFamilyIndexFromUnitName(UOM)
            If UnitFamilyIndex = -1 Then
                ' For an unrecognized unit family, both solver bounds are marked with
                ' GetSpecialOutputFlags(3, False) and the method returns.
                BoundLowerSolver = GetSpecialOutputFlags(3, False)
                BoundUpperSolver = GetSpecialOutputFlags(3, False)
                Exit Sub
            End If

            BaseUnit = UnitFamily(UnitFamilyIndex).BaseUnit
            Select Case UnitFamilyIndex
                Case 6, 11, 12 'Pressure family
                    ' Pressure bounds always pass -1, unlike SetVariableValueSolver, which may use
                    ' the ambient pressure for family 6.
                    BoundLowerSolver = ConvertPressure(UserLower, UOM, BaseUnit, -1)
                    BoundUpperSolver = ConvertPressure(UserUpper, UOM, BaseUnit, -1)
                Case 7
                    'TEMP: Conversion to temperature always deals in degrees relative to the base.
                    BoundLowerSolver = ConvertTemperature(UserLower, UOM, "deg. R")
                    BoundUpperSolver = ConvertTemperature(UserUpper, UOM, "deg. R")

                Case Else
                    ' This is the inverse of SetVariableValueSolver's factor: it converts from the
                    ' user unit to the base unit.
                    BoundLowerSolver = UserLower * GetConversionFactor(UnitFamilyIndex, UOM, BaseUnit)
                    BoundUpperSolver = UserUpper * GetConversionFactor(UnitFamilyIndex, UOM, BaseUnit)
            End Select
            If BoundLower < GetSpecialOutputFlags(0, False) Then BoundLowerSolver = GetSpecialOutputFlags(3, False)
            If BoundUpper < GetSpecialOutputFlags(0, False) Then BoundUpperSolver = GetSpecialOutputFlags(3, False)
        End If
        Exit Sub

ErrHandler:
        ErrorMessage("GSCVariable:SetupBoundsSolver")
    End Sub

End Class
