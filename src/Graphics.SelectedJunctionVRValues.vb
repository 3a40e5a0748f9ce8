' Builds the display text for each junction on the current visual report (VR) image, keyed by
' output parameter ID and then by junction index. The function first picks the junctions that
' belong to the parameter group and seeds each entry with the parameter's VR label. It then
' appends a formatted value or a status word. When there is no output, the values come from
' junction input data. Otherwise they come from the SolveMod getter for the group, requested in a
' chosen unit string. Option Compare Text makes string comparisons here case-insensitive,
' including the "None" test on unit strings.
Option Compare Text

Imports Arrow.Translation.CustomUnits
Imports DevExpress.Utils.MVVM
Imports EGIS.ShapeFileLib

Partial Module Graphics

#Region "Code for dictionary object that handles V&R Output for all SelectedJunctions"
    ''' <summary>
    ''' The parameter list and units come from the VisualOutput arrays for the current VR image. The
    ''' result is an outer dictionary keyed by parameter ID, whose inner dictionaries are keyed by
    ''' junction index and hold the label followed by the value text. ObjType is used only to look
    ''' up output units. CallFromRun is passed only to the junction-group getter. TimeStep is passed
    ''' through to the getters and is not assigned here.
    ''' </summary>
    Private Function GetAllSelectedJunctionVRParamValues(ByVal ObjType As ComponentData.OBJTYPESENUM, ByVal GroupEnum As ComponentData.OutputParamGroupEnum, ByRef TimeStep As Integer, Optional ByVal CallFromRun As Boolean = True) As Dictionary(Of Integer, Dictionary(Of Integer, String))
        ' In EXE_Mode a failing statement is skipped rather than raised, so a bad index or
        ' duplicate key can leave entries missing or partial instead of stopping the build.
        If EXE_Mode Then On Error Resume Next
        'Outer dictionary will be by PID, inner dictionary will be by j 
        Dim VRUnitsString As String
        Dim ctr As Integer
        Dim j As Integer
        Dim CurrentParamID As Integer
        Dim UsesUnits As Boolean
        ' Every group array below is indexed first by this image number, so all lookups refer to
        ' the same image.
        Dim CurrentVRImage As Integer = Graphics.VisualOutput.CurrentVRImage
        Dim NumParams() As Integer
        Dim OutputParamIDs(,) As Integer
        Dim OutputParamUnits(,) As String
        Dim OutputParams() As OutputParameter

        ' NumParams(image) gives how many parameters are listed, and OutputParamIDs and
        ' OutputParamUnits give the ID and units at each 1-based position for that image.
        NumParams = VisualOutput.GetVRNumGroupArray(GroupEnum)
        OutputParamIDs = VisualOutput.GetVRParamIDGroupArray(GroupEnum)
        OutputParamUnits = VisualOutput.GetVRUnitsGroupArray(GroupEnum)
        OutputParams = ComponentData.GetOutputParamGroupFromGroupNumber(GroupEnum)

        Dim VRParamValuesByParam As New Dictionary(Of Integer, Dictionary(Of Integer, String))
        Dim VRUnits As New Dictionary(Of Integer, String)

        ' The flag is true only during the first parameter's pass, so junctions are counted once.
        ' This works because the filter depends only on GroupEnum and junction type, so every
        ' parameter's inner dictionary gets the same junction keys.
        Dim isFirstJunction As Boolean = True
        Dim numAllSelectedJuncs As Integer = 0
        ' If the image has zero parameters, nothing is added and the count stays 0, so both later
        ' branches do nothing and an empty dictionary is returned.
        For ctr = 1 To NumParams(CurrentVRImage)
            CurrentParamID = OutputParamIDs(CurrentVRImage, ctr)
            ' Dictionary.Add throws if the same parameter ID appears twice in the image's list.
            VRParamValuesByParam.Add(CurrentParamID, New Dictionary(Of Integer, String))
            ' Junctions are scanned from 1 to MaxJctIndex, so the keys added for a parameter
            ' follow ascending junction index.
            For j = 1 To MaxJctIndex
                Select Case GroupEnum
                    ' The junction groups take every junction without a type test. Each other
                    ' group keeps only its own junction types.
                    Case ComponentData.OutputParamGroupEnum.paramGroupJct, ComponentData.OutputParamGroupEnum.paramGroupJctTransient
                        If isFirstJunction Then
                            numAllSelectedJuncs += 1
                        End If
                        ' A missing VRText becomes "", so later String.Concat calls always start
                        ' from a non-null label.
                        VRParamValuesByParam(CurrentParamID).Add(j, If(String.IsNullOrEmpty(OutputParams(CurrentParamID).VRText), "", OutputParams(CurrentParamID).VRText))
                    Case ComponentData.OutputParamGroupEnum.paramGroupPmpSmry, ComponentData.OutputParamGroupEnum.paramGroupPmpTransient
                        If JctObj(j).JctType = JunctionEnum.jctPump Then
                            If isFirstJunction Then
                                numAllSelectedJuncs += 1
                            End If
                            VRParamValuesByParam(CurrentParamID).Add(j, If(String.IsNullOrEmpty(OutputParams(CurrentParamID).VRText), "", OutputParams(CurrentParamID).VRText))

                        End If
                    Case ComponentData.OutputParamGroupEnum.paramGroupValveSmry, ComponentData.OutputParamGroupEnum.paramGroupValveTransient
                        ' The valve groups cover several valve-like junction types, not only plain
                        ' valves.
                        If JctObj(j).JctType = JunctionEnum.jctValve Or JctObj(j).JctType = JunctionEnum.jctPipeAccess Or JctObj(j).JctType = JunctionEnum.jctPilotCntlValve Or JctObj(j).JctType = JunctionEnum.jctCheckValve Or JctObj(j).JctType = JunctionEnum.jctVSDValve Or JctObj(j).JctType = JunctionEnum.jctPSV Then
                            If isFirstJunction Then
                                numAllSelectedJuncs += 1
                            End If
                            VRParamValuesByParam(CurrentParamID).Add(j, If(String.IsNullOrEmpty(OutputParams(CurrentParamID).VRText), "", OutputParams(CurrentParamID).VRText))
                        End If
                    Case ComponentData.OutputParamGroupEnum.paramGroupHexSmry, ComponentData.OutputParamGroupEnum.paramGroupHexTransient
                        If JctObj(j).JctType = JunctionEnum.jctHeatExchanger Then
                            If isFirstJunction Then
                                numAllSelectedJuncs += 1
                            End If
                            VRParamValuesByParam(CurrentParamID).Add(j, If(String.IsNullOrEmpty(OutputParams(CurrentParamID).VRText), "", OutputParams(CurrentParamID).VRText))

                        End If
                    Case ComponentData.OutputParamGroupEnum.paramGroupTankSmry, ComponentData.OutputParamGroupEnum.paramGroupTankTransient
                        If JctObj(j).JctType = JunctionEnum.jctTank Then
                            If isFirstJunction Then
                                numAllSelectedJuncs += 1
                            End If
                            VRParamValuesByParam(CurrentParamID).Add(j, If(String.IsNullOrEmpty(OutputParams(CurrentParamID).VRText), "", OutputParams(CurrentParamID).VRText))
                        End If
                End Select

            Next j
            ' These units are read back later only when the image is the junction-parameter source
            ' showing all junctions.
            VRUnits.Add(CurrentParamID, OutputParamUnits(CurrentVRImage, ctr))

            'CodeChange 11.0.23
            'Initialize from the set flag above to prevent this value from changing
            isFirstJunction = False

        Next ctr

        ' Without solver output, the values are taken from input-side getters, and the text is
        ' appended directly after the label with no separating space.
        If Not ComponentData.OutputData.IsThereOutput Then
            For Each paramId As Integer In VRParamValuesByParam.Keys
                ' The array is sized numAllSelectedJuncs, and index 0 is left unused. It maps
                ' position ctr to a junction index. For example, with pumps at junctions 2 and 4,
                ' the count is 2 and the array holds 2 at position 1 and 4 at position 2.
                Dim arrIntegerPID(numAllSelectedJuncs) As Integer
                Dim ctrThroughAllSelectedjunctions As Integer = 1
                For Each allSelectedJunctionID As Integer In VRParamValuesByParam(paramId).Keys
                    arrIntegerPID(ctrThroughAllSelectedjunctions) = allSelectedJunctionID
                    ctrThroughAllSelectedjunctions = ctrThroughAllSelectedjunctions + 1
                Next

                ' Text-only parameters take one text line per junction, which is read by junction
                ' index, not by position.
                If OutputParams(paramId).TextOnlyOutput Then
                    Dim OutputTextLine(MaxJctIndex) As String
                    SolveMod.GetJctInputVars(OutputTextLine, paramId, 0)
                    For ctr = 1 To numAllSelectedJuncs
                        VRParamValuesByParam(paramId)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(paramId)(arrIntegerPID(ctr)), OutputTextLine(arrIntegerPID(ctr)))
                    Next ctr
                Else
                    For ctr = 1 To numAllSelectedJuncs
                        ' This array is sized by MaxJctIndex because the getter fills it at the
                        ' junction's own index.
                        Dim OLDVals(MaxJctIndex) As Double
                        Dim VRUnitsString_inputs As String = GetJctInUnits(paramId)
                        ' Junctions whose input units check returns "None" are skipped, so their
                        ' entry keeps only the label.
                        If ChkInUnits(arrIntegerPID(ctr), paramId) <> "None" Then
                            SolveMod.GetJctOutputVars(OLDVals, paramId, VRUnitsString_inputs, arrIntegerPID(ctr), True, TimeStep)
                            ' The value is moved from the junction's slot to position ctr so the
                            ' formatting below can read it by position.
                            OLDVals(ctr) = OLDVals(arrIntegerPID(ctr))
                            ' The display unit name is looked up after the value is fetched, so
                            ' the getter receives the input unit string and the custom display
                            ' form is used only for text.
                            If OutputParams(paramId).UsesUnits Then
                                VRUnitsString_inputs = GetCustomDisplayUnit(OutputParams(paramId).UnitType, VRUnitsString_inputs)
                            End If
                            ' Values above GetSpecialOutputFlags() are treated as real numbers.
                            ' When ShowUnits is set, this branch appends the number alone. The
                            ' next branch appends the number followed by a space and the unit.
                            If ComponentData.JctOutputParams(paramId).UsesUnits And OLDVals(ctr) > GetSpecialOutputFlags() And VisualOutput.ShowUnits Then
                                VRParamValuesByParam(paramId)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(paramId)(arrIntegerPID(ctr)), FormattedNumber(OLDVals(ctr), OLDVals(ctr), OLDVals(ctr), VisualOutput.Digits))
                            ElseIf ComponentData.JctOutputParams(paramId).UsesUnits And OLDVals(ctr) > GetSpecialOutputFlags() Then
                                VRParamValuesByParam(paramId)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(paramId)(arrIntegerPID(ctr)), FormattedNumber(OLDVals(ctr), OLDVals(ctr), OLDVals(ctr), VisualOutput.Digits), " ", VRUnitsString_inputs)
                            ElseIf Not ComponentData.JctOutputParams(paramId).UsesUnits And OLDVals(ctr) > GetSpecialOutputFlags() Then
                                VRParamValuesByParam(paramId)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(paramId)(arrIntegerPID(ctr)), FormattedNumber(OLDVals(ctr), OLDVals(ctr), OLDVals(ctr), VisualOutput.Digits))
                            Else
                                ' Values at or below the special flag threshold are shown as the
                                ' lower-cased NA text.
                                VRParamValuesByParam(paramId)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(paramId)(arrIntegerPID(ctr)), ToLowerAFT(GetSpecialOutputTextNA()))
                            End If
                        End If
                    Next ctr
                End If
            Next paramId
        Else
            ' The loop variable reuses CurrentParamID, so after this loop it no longer
            ' holds the last parameter from the first loop.
            For Each CurrentParamID In VRParamValuesByParam.Keys
                ' This is the same position-to-junction map as in the no-output branch, built from
                ' the inner dictionary's keys, with index 0 unused.
                Dim arrIntegerPID(numAllSelectedJuncs) As Integer
                Dim ctrThroughAllSelectedjunctions As Integer = 1
                For Each allSelectedJunctionID As Integer In VRParamValuesByParam(CurrentParamID).Keys
                    arrIntegerPID(ctrThroughAllSelectedjunctions) = allSelectedJunctionID
                    ctrThroughAllSelectedjunctions = ctrThroughAllSelectedjunctions + 1
                Next

                ' For text-only parameters, each group uses its own text getter. The summary
                ' getters receive the count and the position map.
                If OutputParams(CurrentParamID).TextOnlyOutput Then
                    Dim OutputTextLine(MaxJctIndex) As String
                    Select Case GroupEnum
                        Case ComponentData.OutputParamGroupEnum.paramGroupJct, ComponentData.OutputParamGroupEnum.paramGroupJctTransient
                            SolveMod.GetJctInputVars(OutputTextLine, CurrentParamID, 0)
                        Case ComponentData.OutputParamGroupEnum.paramGroupPmpSmry, ComponentData.OutputParamGroupEnum.paramGroupPmpTransient
                            SolveMod.GetPumpSumTextOnlyVars(numAllSelectedJuncs, arrIntegerPID, OutputTextLine, CurrentParamID, 0)
                        Case ComponentData.OutputParamGroupEnum.paramGroupValveSmry, ComponentData.OutputParamGroupEnum.paramGroupValveTransient
                            SolveMod.GetValveSumTextOnlyVars(numAllSelectedJuncs, arrIntegerPID, OutputTextLine, CurrentParamID, Nothing, TimeStep)
                        Case ComponentData.OutputParamGroupEnum.paramGroupHexSmry, ComponentData.OutputParamGroupEnum.paramGroupHexTransient
                            SolveMod.GetHexSumTextOnlyVars(numAllSelectedJuncs, arrIntegerPID, OutputTextLine, CurrentParamID, 0)
                        Case ComponentData.OutputParamGroupEnum.paramGroupTankSmry, ComponentData.OutputParamGroupEnum.paramGroupTankTransient
                            SolveMod.GetTankSumTextOnlyVars(numAllSelectedJuncs, arrIntegerPID, OutputTextLine, CurrentParamID, 0)
                    End Select
                    ' Here the text line is read by position ctr, unlike the no-output branch,
                    ' which reads by junction index.
                    For ctr = 1 To numAllSelectedJuncs
                        VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)), OutputTextLine(ctr))
                    Next ctr
                Else
                    'OK, now we know that the current parameter IS a number of some sort
                    Dim OLDVals(numAllSelectedJuncs) As Double
                    'OK, now see whether it uses units;
                    '  if so, then use either the preferred units (if paramGroupjct) or use
                    '    the junction's units (if paramGroupjct, this will be the preferred units
                    '    anyway, but for the summaries this will be the units of whatever is listed
                    '    as the factor column unit).
                    With OutputParams(CurrentParamID)
                        ' The choice of units reuses the image's recorded units only for the
                        ' junction-parameter image filtered to all junctions. Otherwise it asks
                        ' Output_Mod for the object type's units.
                        If .UsesUnits Then
                            UsesUnits = True
                            If CurrentVRImage = VRSourceEnum.paramSourceJctParams And VisualOutput.VRParamFilter(VRSourceEnum.paramSourceJctParams) = VRFilterSummaryEnum.vSortAllJuncs Then
                                'In this case, we know that the paramGroupjct VRUnits will be equal to the preferred units (or "").
                                VRUnitsString = VRUnits(CurrentParamID)

                            Else
                                'OK, in this case, only the first junction (if there is one)
                                '   will have the right units, all the others may be different.
                                VRUnitsString = Output_Mod.GetOutputUnitsForType(ObjType, CurrentParamID)

                            End If
                            ' If the chosen unit string is not recognised, the preferred units for
                            ' the parameter's unit type are used instead.
                            If CommonStrings.UnitsExist(VRUnitsString) = False Then
                                'IN this case, we do not have valid units for whatever reason.
                                VRUnitsString = ComponentData.ParameterData.PreferredUnits(.UnitType)
                            End If
                        Else
                            ' "None" is sent to the getters as the unit string for unitless
                            ' parameters.
                            UsesUnits = False
                            VRUnitsString = "None"
                        End If
                    End With
                    ' Each group has its own output getter, and each receives the unit string and
                    ' TimeStep. The pump getter also receives the flag for viscous pump
                    ' corrections.
                    Select Case GroupEnum
                        Case ComponentData.OutputParamGroupEnum.paramGroupJct, ComponentData.OutputParamGroupEnum.paramGroupJctTransient
                            SolveMod.GetJctOutputVars(OLDVals, CurrentParamID, VRUnitsString, 0, True, TimeStep,,, CallFromRun)
                        Case ComponentData.OutputParamGroupEnum.paramGroupPmpSmry, ComponentData.OutputParamGroupEnum.paramGroupPmpTransient
                            SolveMod.GetPumpSumOutputVars(numAllSelectedJuncs, arrIntegerPID, OLDVals, CurrentParamID, VRUnitsString, 0, SolveMod.ViscousPumpCorrectionsExist, , TimeStep)
                        Case ComponentData.OutputParamGroupEnum.paramGroupValveSmry, ComponentData.OutputParamGroupEnum.paramGroupValveTransient
                            SolveMod.GetValveSumOutputVars(numAllSelectedJuncs, arrIntegerPID, OLDVals, CurrentParamID, VRUnitsString, 0, , TimeStep)
                        Case ComponentData.OutputParamGroupEnum.paramGroupHexSmry, ComponentData.OutputParamGroupEnum.paramGroupHexTransient
                            SolveMod.GetHexSumOutputVars(numAllSelectedJuncs, arrIntegerPID, OLDVals, CurrentParamID, VRUnitsString, 0, , TimeStep)
                        Case ComponentData.OutputParamGroupEnum.paramGroupTankSmry, ComponentData.OutputParamGroupEnum.paramGroupTankTransient
                            SolveMod.GetTankSumOutputVars(numAllSelectedJuncs, arrIntegerPID, OLDVals, CurrentParamID, VRUnitsString, 0, , TimeStep)
                    End Select
                    ' VRUnitsString is swapped for its custom display name only after the values
                    ' have been fetched in the original unit string.
                    If OutputParams(CurrentParamID).UsesUnits Then
                        VRUnitsString = GetCustomDisplayUnit(OutputParams(CurrentParamID).UnitType, VRUnitsString)
                    End If

                    For ctr = 1 To numAllSelectedJuncs
                        ' In this branch each value is joined to the label by a single space. As
                        ' in the no-output branch, the unit is appended only when ShowUnits is
                        ' off.
                        If UsesUnits And OLDVals(ctr) > GetSpecialOutputFlags() And VisualOutput.ShowUnits Then
                            VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)), " ", FormattedNumber(OLDVals(ctr), OLDVals(ctr), OLDVals(ctr), VisualOutput.Digits))
                        ElseIf UsesUnits And OLDVals(ctr) > GetSpecialOutputFlags() Then
                            VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)), " ", FormattedNumber(OLDVals(ctr), OLDVals(ctr), OLDVals(ctr), VisualOutput.Digits), " ", VRUnitsString)
                        ElseIf Not UsesUnits And OLDVals(ctr) > GetSpecialOutputFlags() Then
                            VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)), " ", FormattedNumber(OLDVals(ctr), OLDVals(ctr), OLDVals(ctr), VisualOutput.Digits))
                        Else
                            ' When a flagged value belongs to a junction whose SolutionStatus is
                            ' non-zero, it shows the localized "No Solution" text. Otherwise it
                            ' shows NA, in both cases lower-cased.
                            If JctObj(arrIntegerPID(ctr)).SolutionStatus <> 0 Then
                                VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)), " ", ToLowerAFT(LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "No Solution")))
                            Else
                                VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)) = String.Concat(VRParamValuesByParam(CurrentParamID)(arrIntegerPID(ctr)), " ", ToLowerAFT(GetSpecialOutputTextNA()))
                            End If
                        End If
                    Next ctr
                End If

            Next CurrentParamID
        End If
        ' The returned inner dictionaries contain only the junctions selected for the group, and
        ' each value begins with the parameter's VR label.
        Return VRParamValuesByParam

    End Function

#End Region


End Module
