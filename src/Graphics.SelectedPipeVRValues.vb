' Builds the cell text that the Visual Report shows for pipes and junctions, and clears the report
' form. The pipe-parameter builder seeds one cell per selected parameter and pipe with the
' parameter's label text. It then appends either input text or a formatted output value with a
' unit, picking the data source from the current VR image and the output group. The
' design-requirement builder does the same for each requested constraint set, keyed by pipe or
' junction index. Both read shared state: the VisualOutput selections for the current image,
' MaxPipeIndex/MaxJctIndex and the global PipeObj/JctObj arrays. Both return a dictionary of
' dictionaries, outer key parameter or set number, inner key object index.
Partial Module Graphics


    Private Function GetAllSelectedPipeVRParamValues(ByVal ObjType As ComponentData.objtypesEnum,
                                          ByVal GroupEnum As ComponentData.OutputParamGroupEnum,
                                          ByRef TimeStep As Integer) As Dictionary(Of Integer, Dictionary(Of Integer, String))

        'Purpose:   Return values that are selected to be shared in the Visual Report, input and output
        '           GroupNum is current group

        If EXE_Mode Then On Error Resume Next

        ' ImageNum picks the VR image (the branches below handle 0, 1 and 2). It is the first
        ' index into every per-image selection, label and unit array read here, so all lookups
        ' describe the same image.
        Dim ImageNum As Integer = VisualOutput.CurrentVRImage
        Dim DefaultFlowType As GlobalDeclarations.transFilePipeEnum
        Dim DefaultPipeUnitText As String
        Dim UsesDefaultPipeUnits As Boolean
        ' These three arrays are read in parallel for the chosen group. NumGroupVRParams(ImageNum)
        ' gives how many parameters are selected. VRParamIDLabels(ImageNum, item) and
        ' VRParamIDUnitText(ImageNum, item) give each one's ID and its unit-row text, with item
        ' running from 1.
        Dim NumGroupVRParams As Integer() = VisualOutput.GetVRNumGroupArray(GroupEnum)
        Dim VRParamIDLabels As Integer(,) = VisualOutput.GetVRParamIDGroupArray(GroupEnum)
        Dim VRParamIDUnitText As String(,) = VisualOutput.GetVRUnitsGroupArray(GroupEnum)
        ' OutputParams holds the parameter definitions and is always indexed with
        ' Math.Abs(ParamID). A negative ID therefore reads the same definition as its positive
        ' counterpart while staying a separate dictionary key.
        Dim OutputParams As OutputParameter() = ComponentData.GetOutputParamGroupFromGroupNumber(GroupEnum)
        ' ValueRep is the result: ParamID maps to a map from pipe index (1 to MaxPipeIndex) to
        ' cell text. UnitsRep keeps the unit-row text per ParamID for the image-1 unit lookup
        ' further down.
        Dim ValueRep As New Dictionary(Of Integer, Dictionary(Of Integer, String))
        Dim UnitsRep As New Dictionary(Of Integer, String)

        'This dictionary will hold the values of the currently selected variables
        'The parmID is the key to the inner dictionary, which is the pipe index
        'and the value is a string with the value plus units that will go in the
        'cell.  The pipe index will be used to determine which column goes where

        Dim NumPipeVRParamsforImage As Integer = NumGroupVRParams(ImageNum)

        ' First pass: every selected parameter gets a cell for every pipe before any values are
        ' fetched. Later code can then append with &= without checking whether a key exists.
        For item As Integer = 1 To NumPipeVRParamsforImage
            'Populate all units stuff before solving:
            Dim ParamID As Integer = VRParamIDLabels(ImageNum, item)
            ' Dictionary.Add raises if the same ParamID is selected twice for this image. Outside
            ' EXE_Mode that error propagates to the caller.
            ValueRep.Add(ParamID, New Dictionary(Of Integer, String))
            For PipeIndex As Integer = 1 To MaxPipeIndex
                ' Each cell starts with the parameter's VRText label. A Nothing or empty label
                ' becomes "", so later appends never start from Nothing.
                ValueRep(ParamID).Add(PipeIndex, If(String.IsNullOrEmpty(OutputParams(Math.Abs(ParamID)).VRText), "", OutputParams(Math.Abs(ParamID)).VRText))
            Next PipeIndex
            ' The unit text is stored under the same ParamID key, so UnitsRep(ParamID) lines up
            ' with ValueRep(ParamID).
            UnitsRep.Add(ParamID, VRParamIDUnitText(ImageNum, item))
            'End Populate
        Next item

        'Add condition here to determine whether to populate output values.
        If Not ComponentData.OutputData.IsThereOutput Then

            ' This branch runs when IsThereOutput is False. Text-only parameters get input text.
            ' Numeric parameters are fetched per pipe and only on image 0; a pipe with no valid
            ' unit text keeps just its label.
            For Each ParamID As Integer In ValueRep.Keys

                Dim ObjIndices(MaxPipeIndex) As Integer
                Dim i As Integer = 1
                For Each PipeKey As Integer In ValueRep(ParamID).Keys
                    ObjIndices(i) = PipeKey
                    i += 1
                Next

                ' TextOnlyOutput decides between input text, which is appended verbatim, and
                ' numeric output, which is formatted with digits and units.
                If OutputParams(Math.Abs(ParamID)).TextOnlyOutput Then

                    'Get pipe input vars
                    Dim InputTextArray(MaxPipeIndex) As String ' This is returned by reference.
                    Dim s As Integer = 0 ' This is the OutputFileTimeStep.  Never should be needed here
                    ' The call fills InputTextArray by index, 1 to MaxPipeIndex. It receives the
                    ' output-file timestep s = 0 and the image number shifted by one (image 0 is
                    ' passed as 1).
                    GetPipeInputVars(InputTextArray, ParamID, s, ImageNum + 1, -1)
                    For PipeIndex As Integer = 1 To MaxPipeIndex
                        ' Input text is appended directly after the label, with no separating
                        ' space.
                        ValueRep(ParamID)(PipeIndex) &= InputTextArray(PipeIndex)
                    Next PipeIndex
                Else
                    'DO Output 
                    For PipeIndex As Integer = 1 To MaxPipeIndex
                        ' PipeOutputVals is reallocated for each pipe, so every entry starts at 0.
                        ' On images other than 0 no fetch happens, and the 0 in
                        ' PipeOutputVals(PipeIndex) is what reaches the threshold test below.
                        DefaultPipeUnitText = "None"
                        Dim PipeOutputVals(MaxPipeIndex) As Double

                        ' Unit text comes from GetPipeInUnits for this pipe and parameter and
                        ' replaces the "None" placeholder. The value fetch uses this raw unit
                        ' text, before any display conversion.
                        DefaultPipeUnitText = GetPipeInUnits(PipeIndex, ParamID)

                        ' If UnitsExist rejects the unit text, nothing is appended and the cell
                        ' keeps only its label.
                        If UnitsExist(DefaultPipeUnitText) Then
                            'get input units based on group data and the image number of the VR.
                            If ImageNum = 0 Then
                                'get input units from global units 
                                Dim FixedFlow As Boolean = True
                                Dim FixedPress As Boolean = True
                                ' Here the pipe index is passed, so only PipeOutputVals(PipeIndex)
                                ' is expected to be filled for this iteration. The -1 stands where
                                ' the numbered images pass TimeStep.
                                GetPipeOutputVars(PipeOutputVals, ParamID, DefaultPipeUnitText, PipeIndex, FixedFlow, FixedPress, -1, UseOutputFileOnly)
                            End If

                            'So, we have the right value, the next part is to see how the initial VR handles display
                            'Checking for special os.write values
                            'CustomDisplayUnit will be converted value based on param type and initial unit
                            'This handles prepend cases, not prepend cases, and NA cases
                            If OutputParams(Math.Abs(ParamID)).UsesUnits Then
                                ' Conversion to the custom display unit happens after the fetch,
                                ' so it changes only the label shown, not the number already
                                ' obtained.
                                DefaultPipeUnitText = GetCustomDisplayUnit(OutputParams(Math.Abs(ParamID)).UnitType, DefaultPipeUnitText)
                            End If

                            ' Values greater than GetSpecialOutputFlags(0, True) are printed as
                            ' numbers; anything else falls to the NA text. When ShowUnits is True
                            ' the number is appended without a unit, and when it is False the
                            ' display unit follows the number.
                            If OutputParams(Math.Abs(ParamID)).UsesUnits And (PipeOutputVals(PipeIndex) > GetSpecialOutputFlags(0, True)) And VisualOutput.ShowUnits Then
                                ' FormattedNumber receives the same value three times and rounds
                                ' to VisualOutput.Digits.
                                ValueRep(ParamID)(PipeIndex) &= " " & FormattedNumber(PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), VisualOutput.Digits)
                            ElseIf OutputParams(Math.Abs(ParamID)).UsesUnits And (PipeOutputVals(PipeIndex) > GetSpecialOutputFlags(0, True)) Then
                                ValueRep(ParamID)(PipeIndex) &= " " & FormattedNumber(PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), VisualOutput.Digits) & " " & DefaultPipeUnitText
                            ElseIf (Not OutputParams(Math.Abs(ParamID)).UsesUnits) And (PipeOutputVals(PipeIndex) > GetSpecialOutputFlags(0, True)) Then
                                ' Parameters that don't use units get just the number, whatever
                                ' ShowUnits is.
                                ValueRep(ParamID)(PipeIndex) &= " " & FormattedNumber(PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), VisualOutput.Digits)
                            Else
                                'Case os.na, os.write, others...
                                ValueRep(ParamID)(PipeIndex) &= " " & ToLowerAFT(GetSpecialOutputTextNA())
                            End If
                        End If
                    Next PipeIndex
                End If
            Next
        Else 'No Output, will display Not Applicable
            ' This branch runs when IsThereOutput is True. It dispatches the input and output
            ' readers by group and image, and builds per-parameter unit text with fallbacks.
            For Each ParamID As Integer In ValueRep.Keys
                ' ObjIndices lists the pipe keys in insertion order, starting at index 1. Because
                ' the keys were added as 1..MaxPipeIndex, ObjIndices(i) = i; for MaxPipeIndex = 3
                ' it is {0, 1, 2, 3}, with element 0 unused.
                Dim ObjIndices(MaxPipeIndex) As Integer
                Dim i As Integer = 1
                For Each PipeKey As Integer In ValueRep(ParamID).Keys
                    ObjIndices(i) = PipeKey
                    i += 1
                Next

                Dim ObjKey As Integer
                ObjKey = Math.Abs(ParamID)
                ' The absolute parameter ID is converted to the flow-type enum. Only the image-2
                ' transient unit lookup uses it.
                DefaultFlowType = ObjKey

                If ImageNum = 2 Then
                End If

                ' For text-only parameters the reader depends on the group. A group not listed in
                ' the Select makes no call, so the array stays Nothing-filled, and appending
                ' Nothing adds "" to each cell.
                If OutputParams(Math.Abs(ParamID)).TextOnlyOutput Then
                    Dim InputTextArray(MaxPipeIndex) As String ' This is returned by reference.
                    'Get pipe input vars
                    Select Case GroupEnum
                        Case ComponentData.OutputParamGroupEnum.paramGroupPipe, ComponentData.OutputParamGroupEnum.paramGroupPipeTransient
                            GetPipeInputVars(InputTextArray, ParamID, 0, ImageNum + 1, -1)
                        Case ComponentData.OutputParamGroupEnum.paramGroupPipeHT
                            GetPipeHTInputVars(InputTextArray, ParamID, 0)
                        Case ComponentData.OutputParamGroupEnum.paramGroupPipeSizing
                            ' The sizing reader is also given MaxPipeIndex and ObjIndices, the
                            ' index list built above.
                            GetPipeOptInputVars(MaxPipeIndex, ObjIndices, InputTextArray, ParamID, 0, False)
                    End Select
                    For PipeIndex As Integer = 1 To MaxPipeIndex
                        ' Cells are addressed through ObjIndices, which here equals PipeIndex.
                        ValueRep(ParamID)(ObjIndices(PipeIndex)) &= InputTextArray(PipeIndex)
                    Next PipeIndex
                Else
                    ' PipeOutputVals is allocated once per parameter and filled by a single reader
                    ' call below. The whole array is then read in the pipe loop.
                    Dim PipeOutputVals(MaxPipeIndex) As Double ' This is returned by reference
                    'Determine whether to prepend with unit text
                    Dim MyOutputParam = OutputParams(Math.Abs(ParamID))
                    ' Unit text is resolved in order of priority. Image 1 with VRParamFilter(1) =
                    ' 0 takes the unit-row text. Image 2 takes transient unit types, where
                    ' paramGroupPipe or paramGroupPipeTransient map to objtypePipeTransient and
                    ' any other group to objtypeSlurryTransient. Other images map the group to its
                    ' own object type.
                    If MyOutputParam.UsesUnits Then
                        UsesDefaultPipeUnits = True

                        ' First, Get the Pipe Units
                        DefaultPipeUnitText = "None"
                        'Get Pipe Output Unit Text
                        If ImageNum = 1 And VisualOutput.VRParamFilter(1) = 0 Then
                            'This uses timestep/unit text from output table scrollmenu at bottom of grid
                            DefaultPipeUnitText = UnitsRep(ParamID)
                        ElseIf ImageNum = 2 Then
                            'Transient Mode
                            If GroupEnum = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient Or GroupEnum = ComponentData.OutputParamGroupEnum.paramGroupPipe Then
                                ' The transient lookups key on DefaultFlowType, the absolute ID.
                                ' The steady lookups below pass the signed ParamID.
                                DefaultPipeUnitText = GetOutputUnitsForType(ComponentData.objtypesEnum.objtypePipeTransient, DefaultFlowType)
                            Else
                                DefaultPipeUnitText = GetOutputUnitsForType(ComponentData.objtypesEnum.objtypeSlurryTransient, DefaultFlowType)
                            End If
                        Else
                            Select Case GroupEnum
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipe
                                    DefaultPipeUnitText = GetOutputUnitsForType(ComponentData.objtypesEnum.objtypePipe, ParamID)
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipeHT
                                    DefaultPipeUnitText = GetOutputUnitsForType(ComponentData.objtypesEnum.objtypePipeHTOutput, ParamID)
                                Case ComponentData.OutputParamGroupEnum.paramGroupSlurry
                                    DefaultPipeUnitText = GetOutputUnitsForType(ComponentData.objtypesEnum.objtypeSlurryOutput, ParamID)
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipeSizing
                                    DefaultPipeUnitText = GetOutputUnitsForType(ComponentData.objtypesEnum.objtypePipeOptOutput, ParamID)
                            End Select
                        End If
                        'Second, Initial Unit is DefaultPipeUnitText
                        'ObjType is FrmPipe=GetOutputUnitsType(pipe) or GetOutputUnitsTypeTransient
                        'ParamID is passing what type parameter we are talking about (pressure, head, etc)
                        'ObjNum is just the pipe ID, only use for non-text parameters(case statement)
                        If Not UnitsExist(DefaultPipeUnitText) Then
                            ' Any unit text that fails UnitsExist, including "None" left by an
                            ' unlisted group, is replaced by the preferred unit for the
                            ' parameter's UnitType.
                            DefaultPipeUnitText = ComponentData.ParameterData.PreferredUnits(MyOutputParam.UnitType)
                        End If
                    Else
                        ' Without units, UsesDefaultPipeUnits is False, which selects the
                        ' number-only branch below whatever ShowUnits is.
                        UsesDefaultPipeUnits = False
                        DefaultPipeUnitText = "None"
                    End If

                    'Only run if the parameter is not text output
                    'Number of arguments is different in the various output solver calls
                    Select Case ImageNum
                        ' Image 0 passes -1 as the time step to GetPipeOutputVars, and images 1
                        ' and 2 pass the caller's TimeStep. The HT and sizing readers get no time
                        ' step at all. Any group not listed makes no call, leaving every value at
                        ' 0 for the threshold test.
                        Case 0 'Solve data
                            Select Case GroupEnum
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipe
                                    ' The 0 sits where the first branch passed a single pipe
                                    ' index, and the results are read for all pipes afterwards.
                                    GetPipeOutputVars(PipeOutputVals, ParamID, DefaultPipeUnitText, 0, True, True, -1, UseOutputFileOnly)
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipeHT
                                    GetPipeHTOutputVars(PipeOutputVals, ParamID, DefaultPipeUnitText, 0, False, True)
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipeSizing
                                    GetPipeOptOutputVars(MaxPipeIndex, ObjIndices, PipeOutputVals, ParamID, DefaultPipeUnitText, 0, True, False)
                            End Select
                        Case 1 'Output Table data
                            Select Case GroupEnum
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipe
                                    GetPipeOutputVars(PipeOutputVals, ParamID, DefaultPipeUnitText, 0, True, True, TimeStep, UseOutputFileOnly)
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipeHT
                                    GetPipeHTOutputVars(PipeOutputVals, ParamID, DefaultPipeUnitText, 0, False, True)
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipeSizing
                                    GetPipeOptOutputVars(MaxPipeIndex, ObjIndices, PipeOutputVals, ParamID, DefaultPipeUnitText, 0, True, False)
                            End Select
                        Case 2 'Transient Data
                            Select Case GroupEnum
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipe
                                    GetPipeOutputVars(PipeOutputVals, ParamID, DefaultPipeUnitText, 0, True, True, TimeStep, UseOutputFileOnly)
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipeHT
                                    GetPipeHTOutputVars(PipeOutputVals, ParamID, DefaultPipeUnitText, 0, False, True)
                                Case ComponentData.OutputParamGroupEnum.paramGroupPipeSizing
                                    GetPipeOptOutputVars(MaxPipeIndex, ObjIndices, PipeOutputVals, ParamID, DefaultPipeUnitText, 0, True, False)
                            End Select
                    End Select

                    If OutputParams(Math.Abs(ParamID)).UsesUnits Then
                        ' As in the first branch, the display unit is converted only after the
                        ' values were fetched in the resolved unit.
                        DefaultPipeUnitText = GetCustomDisplayUnit(OutputParams(Math.Abs(ParamID)).UnitType, DefaultPipeUnitText)
                    End If

                    ' MaxPipeIndex of 0 skips this loop and leaves each parameter's inner
                    ' dictionary empty. The same holds for the seeding loop.
                    For PipeIndex As Integer = 1 To MaxPipeIndex

                        'handle river mile (89) differently (don't allow user to modify)
                        If ParamID = 89 Then
                            ' Parameter 89 always uses scientific notation with Digits significant
                            ' digits: Digits = 4 gives "0.000E+00", so 1234.5 becomes "1.235E+03".
                            ' Digits must be at least 1, since New String raises on a negative
                            ' count.
                            Dim tempFormatStr As String = "0." & New String("0"c, VisualOutput.Digits - 1) & "E+00"
                            ValueRep(ParamID)(ObjIndices(PipeIndex)) &= " " & Format(PipeOutputVals(PipeIndex), tempFormatStr)
                            ' Jumping to the label skips the unit and NA handling, so this
                            ' parameter never shows a unit or the NA text.
                            GoTo NextPipeIndex
                        End If

                        ' The threshold test reads PipeOutputVals through ObjIndices while the
                        ' number printed uses PipeIndex; the two agree because ObjIndices(i) = i.
                        ' The branch order matches the first branch: ShowUnits True means no unit
                        ' text, False means the unit is appended.
                        If (UsesDefaultPipeUnits) And (PipeOutputVals(ObjIndices(PipeIndex)) > GetSpecialOutputFlags(0, True)) And VisualOutput.ShowUnits Then
                            ValueRep(ParamID)(PipeIndex) &= " " & FormattedNumber(PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), VisualOutput.Digits)
                        ElseIf (UsesDefaultPipeUnits) And (PipeOutputVals(ObjIndices(PipeIndex)) > GetSpecialOutputFlags(0, True)) Then
                            ValueRep(ParamID)(PipeIndex) &= " " & FormattedNumber(PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), VisualOutput.Digits) & " " & DefaultPipeUnitText
                        ElseIf (Not UsesDefaultPipeUnits) And (PipeOutputVals(ObjIndices(PipeIndex)) > GetSpecialOutputFlags(0, True)) Then
                            ValueRep(ParamID)(PipeIndex) &= " " & FormattedNumber(PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), PipeOutputVals(PipeIndex), VisualOutput.Digits)
                        Else
                            ' Values at or below the special-flag threshold show the lower-cased
                            ' NA text instead of a number.
                            ValueRep(ParamID)(PipeIndex) &= " " & ToLowerAFT(GetSpecialOutputTextNA())
                        End If
NextPipeIndex:
                    Next PipeIndex
                End If
            Next
        End If

        ' Each ParamID key holds one cell per pipe, consisting of the label followed by the
        ' appended text, or the label alone where nothing was appended.
        Return ValueRep

    End Function

    ''' <summary>
    ''' Returns set number mapped to object index mapped to text such as "Name (&lt; 100 ft)=95.2
    ''' ft". Only sets listed for the current image are included, and only objects that carry the
    ''' set get a cell. DRType selects the constraint manager and which objects are scanned.
    ''' </summary>
    Private Function GetAllSelectedVRDesignRequirementValues(ByVal DRType As Optimization_Mod.DesignRequirementTypeEnum) As Dictionary(Of Integer, Dictionary(Of Integer, String))

        If EXE_Mode Then On Error Resume Next

        Dim ImageNum As Integer = VisualOutput.CurrentVRImage
        Dim DRMgr As DesignRequirementMgr
        Dim RetDict As New Dictionary(Of Integer, Dictionary(Of Integer, String))


        ' A DRType outside these four cases leaves DRMgr as Nothing.
        Select Case DRType
            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsPipes
                DRMgr = PipeConstraints
            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsJcts
                DRMgr = JctConstraints
            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsPmps
                DRMgr = PumpConstraints
            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsValves
                DRMgr = CVConstraints
        End Select


        'Setup
        Dim InFirstRowBoolVal As Boolean
        Dim RowNum As Integer
        InFirstRowBoolVal = True
        RowNum = 0

        'Run through the constraint sets to display the requirements
        For SetNum = 1 To DRMgr.NumConstraintSets
            ' ReqIsRequested is reset for each set and becomes True if the set number appears
            ' anywhere in the image's list for this type. With PipeDesignRequirements(ImageNum, ·)
            ' = {3, 5}, only sets 3 and 5 produce entries.
            Dim ReqIsRequested As Boolean
            ReqIsRequested = False
            Select Case DRType
                Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsPipes
                    For i = 1 To VisualOutput.NumPipeDesignRequirements(ImageNum)
                        If VisualOutput.PipeDesignRequirements(ImageNum, i) = SetNum Then
                            ReqIsRequested = True
                        End If
                    Next
                Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsJcts
                    For i = 1 To VisualOutput.NumJctDesignRequirements(ImageNum)
                        If VisualOutput.JctDesignRequirements(ImageNum, i) = SetNum Then
                            ReqIsRequested = True
                        End If
                    Next
                Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsPmps
                    For i = 1 To VisualOutput.NumPumpDesignRequirements(ImageNum)
                        If VisualOutput.PumpDesignRequirements(ImageNum, i) = SetNum Then
                            ReqIsRequested = True
                        End If
                    Next
                Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsValves
                    For i = 1 To VisualOutput.NumValveDesignRequirements(ImageNum)
                        If VisualOutput.ValveDesignRequirements(ImageNum, i) = SetNum Then
                            ReqIsRequested = True
                        End If
                    Next
            End Select
            If ReqIsRequested Then
                Dim RequestName As String
                Dim SpecPhysQty As Single
                Dim SpecPhysQtyUnitText As String
                Dim ConstraintUnitType As Integer
                Dim ConstraintType As Integer
                Dim ConstraintOperator As Integer
                Dim ConstraintOperatorText As String
                ' Only the first constraint of a set, at index 1, supplies the value, unit, unit
                ' type and constraint type shown.
                RequestName = DRMgr.ConstraintSet(SetNum).SetName
                SpecPhysQty = DRMgr.ConstraintSet(SetNum).ConstraintValue(1)
                SpecPhysQtyUnitText = DRMgr.ConstraintSet(SetNum).ConstraintUnits(1)
                ConstraintUnitType = DRMgr.ConstraintSet(SetNum).ConstraintUnitType(1)
                ConstraintType = DRMgr.ConstraintSet(SetNum).ConstraintType(1)
                ' The loop leaves ConstraintOperator at the last constraint-type number whose type
                ' matches, or at -1 if none matches.
                ConstraintOperator = -1

                For ConstrNum = 1 To DRMgr.NumConstraintTypes
                    If DRMgr.ConstraintType(ConstrNum) = ConstraintType Then
                        ConstraintOperator = ConstrNum
                    End If
                Next

                ' Math.Max turns an unmatched -1 into 1, so entry 1 of ConstraintMinMax is read in
                ' that case. Any value other than -1 shows "<"; -1 shows ">".
                If DRMgr.ConstraintMinMax(Math.Max(ConstraintOperator, 1)) <> -1 Then
                    ConstraintOperatorText = "<"
                Else
                    ConstraintOperatorText = ">"
                End If

                ' Every requested set gets an inner dictionary, even if no object carries the
                ' constraint, so callers can see empty sets.
                RetDict.Add(SetNum, New Dictionary(Of Integer, String))

                If DRType = Optimization_Mod.DesignRequirementTypeEnum.DesReqsPipes Then
                    For PipeIndex As Integer = 1 To MaxPipeIndex
                        With PipeObj(PipeIndex)

                            ' A pipe gets a cell only if FindConstraint finds the set by name; the
                            ' second argument is 0.
                            If .FindConstraint(DRMgr.ConstraintSet(SetNum).SetName, 0) Then
                                'Add constraint required info
                                Dim raValue As Double, rnVarID As Integer

                                ' The actual value comes back in raValue, which is then formatted.
                                ' The same unit text is passed as both the given unit and the
                                ' target unit.
                                CalcConstraintValue_Arrow(ConstraintType, PipeIndex, SpecPhysQty, SpecPhysQtyUnitText, False, ConstraintUnitType, SpecPhysQtyUnitText, raValue, rnVarID, False, True)
                                Dim disp As String = SpecPhysQtyUnitText
                                ' The unit label is converted to the custom display unit only when
                                ' UnitsExist accepts it; otherwise the raw text is shown.
                                If UnitsExist(SpecPhysQtyUnitText) Then
                                    disp = GetCustomDisplayUnit(ConstraintUnitType, SpecPhysQtyUnitText)
                                End If

                                ' The required value goes through CStr unrounded, while the actual
                                ' value is rounded to ComponentData.OutputData.Digits rather than
                                ' the VR digit setting.
                                RetDict(SetNum).Add(PipeIndex, RequestName & " (" & ConstraintOperatorText & " " & CStr(SpecPhysQty) & " " & disp & ")=" & FormattedNumber(raValue, raValue, raValue, ComponentData.OutputData.Digits) & " " & disp)
                            End If
                        End With
                    Next PipeIndex
                Else
                    ' Junction-based types share this loop. Each case filters by its own junction
                    ' condition before looking up the set name.
                    For JctIndex As Integer = 1 To MaxJctIndex
                        Select Case DRType
                            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsJcts
                                ' General junction constraints apply only to junctions flagged
                                ' JctUsesGeneralConstraints. Pumps and control valves are selected
                                ' by JctType instead.
                                If JctObj(JctIndex).JctUsesGeneralConstraints Then
                                    If JctObj(JctIndex).SpecificJunctionType.FindConstraint(DRMgr.ConstraintSet(SetNum).SetName) Then
                                        'Add constraint required info
                                        Dim raValue As Double, rnVarID As Integer

                                        CalcConstraintValue_Arrow(ConstraintType, JctIndex, SpecPhysQty, SpecPhysQtyUnitText, False, ConstraintUnitType, SpecPhysQtyUnitText, raValue, rnVarID, False, True)
                                        Dim disp As String = SpecPhysQtyUnitText
                                        If UnitsExist(SpecPhysQtyUnitText) Then
                                            disp = GetCustomDisplayUnit(ConstraintUnitType, SpecPhysQtyUnitText)
                                        End If
                                        RetDict(SetNum).Add(JctIndex, RequestName & " (" & ConstraintOperatorText & " " & CStr(SpecPhysQty) & " " & disp & ")=" & FormattedNumber(raValue, raValue, raValue, ComponentData.OutputData.Digits) & " " & disp)
                                    End If
                                End If
                            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsPmps
                                If JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP Then
                                    If JctObj(JctIndex).SpecificJunctionType.FindConstraint(DRMgr.ConstraintSet(SetNum).SetName) Then
                                        'Add constraint required info
                                        Dim raValue As Double, rnVarID As Integer

                                        CalcConstraintValue_Arrow(ConstraintType, JctIndex, SpecPhysQty, SpecPhysQtyUnitText, False, ConstraintUnitType, SpecPhysQtyUnitText, raValue, rnVarID, False, True)
                                        Dim disp As String = SpecPhysQtyUnitText
                                        If UnitsExist(SpecPhysQtyUnitText) Then
                                            disp = GetCustomDisplayUnit(ConstraintUnitType, SpecPhysQtyUnitText)
                                        End If
                                        RetDict(SetNum).Add(JctIndex, RequestName & " (" & ConstraintOperatorText & " " & CStr(SpecPhysQty) & " " & disp & ")=" & FormattedNumber(raValue, raValue, raValue, ComponentData.OutputData.Digits) & " " & disp)
                                    End If
                                End If
                            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsValves
                                If JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                                    ' For control valves the value is computed for every valve,
                                    ' but a cell is added only when the valve carries the set,
                                    ' unlike the pipe, junction and pump cases, which check first.
                                    Dim raValue As Double, rnVarID As Integer

                                    CalcConstraintValue_Arrow(ConstraintType, JctIndex, SpecPhysQty, SpecPhysQtyUnitText, False, ConstraintUnitType, SpecPhysQtyUnitText, raValue, rnVarID, False, True)
                                    Dim disp As String = SpecPhysQtyUnitText
                                    If UnitsExist(SpecPhysQtyUnitText) Then
                                        disp = GetCustomDisplayUnit(ConstraintUnitType, SpecPhysQtyUnitText)
                                    End If

                                    If JctObj(JctIndex).SpecificJunctionType.FindConstraint(DRMgr.ConstraintSet(SetNum).SetName) Then
                                        'Add constraint required info
                                        RetDict(SetNum).Add(JctIndex, RequestName & " (" & ConstraintOperatorText & " " & CStr(SpecPhysQty) & " " & disp & ")=" & FormattedNumber(raValue, raValue, raValue, ComponentData.OutputData.Digits) & " " & disp)
                                    End If
                                End If
                        End Select
                    Next JctIndex
                End If
            End If
        Next

        Return RetDict


    End Function

    Private Function GetAllSelectedForceVRParamValues(ByRef TimeStep As Integer) As Dictionary(Of Integer, Dictionary(Of Integer, String))

        Return Nothing

    End Function
    ''' <summary>
    ''' Resets the visual form. ContentExists and ReadyToUpdate are set to False and the diagram
    ''' document is cleared. The VR label controls are unloaded, and annotation images are cleared
    ''' with argument 2 only when AnnotationMgr exists.
    ''' </summary>
    Public Sub ClearVR()

        With GlobalDeclarations.FORMVisual
            .ContentExists = False
            .DiagramVR.Document.Clear()
            .ReadyToUpdate = False
            UnLoadVRLabCtrls()
            If AnnotationMgr IsNot Nothing Then
                AnnotationMgr.ClearImages(2)
            End If
        End With

    End Sub

End Module
