' Builds, for one scenario, a set of text key/value entries in mvarVRData that hold Visual Report
' display, color-map, parameter-group, design-requirement and animation settings.
' UpdateCurrentScenarioVRControl is the entry point: it clears the set, decides whether full data
' must be written, then compares each setting in ScenarioVRData with mvarParentVRData and adds an
' entry only when the two differ or full data is wanted. Parameter lists per output group and per
' design requirement type go through two private helpers that read VisualOutput and the parent
' data. HasVRColorMapChanged supplies the change test for each color map. Numbers are turned into
' text with ToSTR, mostly followed by CDecimalWrite, and lists are joined with commas.
#Region "Imports"

Imports CodeBase.Math
Imports System.Collections.Generic
Imports System.Text
Imports CodeBase.Graphics
Imports CodeBase.ComponentData

Imports FileIONameSpace

#End Region 'Imports

Partial Friend Class Scenario

#Region "Variable Declarations"

#End Region 'Variable Declarations

#Region "Procedures"

    ''' <summary>
    ''' Fills mvarVRData for this scenario. A caller sets ForceFullBuild to write every setting
    ''' whatever the parent holds. ForceFullBuild is declared ByRef but is only read here.
    ''' </summary>
    Friend Sub UpdateCurrentScenarioVRControl(Optional ByRef ForceFullBuild As Boolean = False)
        If EXE_Mode Then
            ' In EXE_Mode any runtime error in the rest of this method is skipped, and execution
            ' moves on to the next statement. A setting that fails then leaves its entry out
            ' instead of stopping the build. Outside EXE_Mode, errors reach the caller.
            On Error Resume Next
        End If

        ' Emptied first so the set holds only what this call adds below.
        mvarVRData.Clear()

        'Copy VRData if disconnected.
        Dim IsCurrentScenario As Boolean = False

        ' Full data is wanted when ScenarioMgr puts this scenario at index 1, when the caller
        ' forces it, or when DisconnectedFlag is set. Otherwise only settings that differ from the
        ' parent are kept. IsCurrentScenario is later passed to the helpers as their WriteAllData
        ' argument.
        If ScenarioMgr.GetScenarioIndex(FullPath) = 1 Then 'Current Scenario
            IsCurrentScenario = True
        Else
            If ForceFullBuild Then 'Force full data writing.
                IsCurrentScenario = True
            Else
                If DisconnectedFlag Then  'Only Write full data for disconnected Scenario in Reports because loading the file will make current as default
                    IsCurrentScenario = True
                End If
            End If
        End If

        Dim tempstr As String, templst As String, tempnew As String, tempold As String, tempstrold As String, mapkey As String
        Dim idx1 As Integer, idx2 As Integer, temp1 As Integer, lenstr As Integer, lenold As Integer, i As Integer
        Dim lstr As Integer, j As Integer
        Dim newarray As datasourceEnum, oldarray As datasourceEnum
        Dim WriteAllData As Boolean

        With ScenarioVRData
            '************************ VR Properties ************************
            'VRShowOptions
            idx1 = 1
            ' idx1, and idx2 below, start at 1 and are handed to GetStringData as the read
            ' positions in the new and parent strings.
            tempnew = BuildFullVRShowString(ScenarioVRData)
            If IsCurrentScenario Then 'write entire VR string
                templst = tempnew
            Else
                idx2 = 1
                ' The parent string is built by the same function from mvarParentVRData, so both
                ' strings are read field by field in step below.
                tempold = BuildFullVRShowString(mvarParentVRData)

                ' The show-options string is walked as 16 fields. The field taken from the new
                ' string and the one taken from the parent string are passed together to
                ' CompareDataString, which appends to templst. temp1 is 0, cast to sepTypeEnum as
                ' the separator argument.
                lstr = 16
                templst = ""
                temp1 = 0
                For j = 1 To lstr
                    GetStringData(tempnew, idx1, CType(temp1, sepTypeEnum), tempstr, lenstr, True)
                    GetStringData(tempold, idx2, CType(temp1, sepTypeEnum), tempstrold, lenold, True)
                    CompareDataString(2, templst, tempstr, tempstrold, newarray, oldarray, lenstr, lenold, 0)
                    ' RightX(templst, 1) is applied only after the first field, never on later
                    ' passes.
                    If j = 1 Then templst = RightX(templst, 1)
                Next j

                ' Clearing templst here makes the IsNullOrEmpty test below drop the VRShowOptions
                ' entry entirely.
                If AreAllFieldsNull(templst, 0) Then templst = "" 'empty out value that is marked for all turned off.
            End If
            ' This entry depends on the string content and not on IsCurrentScenario, so even a
            ' full write leaves it out when the string is empty.
            If Not String.IsNullOrEmpty(templst) Then mvarVRData.Add("VRShowOptions", templst)

            'AutoRefresh
            If .AutoRefresh <> mvarParentVRData.AutoRefresh Or IsCurrentScenario Then
                ' The scalar settings below all follow one pattern: the value is written when it
                ' differs from the parent or when IsCurrentScenario asks for full data, and a
                ' value equal to the parent is left out.
                mvarVRData.Add("AutoRefresh", CDecimalWrite(ToSTR(.AutoRefresh)))
            End If

            'VRNumDigits
            If .Digits <> mvarParentVRData.Digits Or IsCurrentScenario Then
                mvarVRData.Add("VRNumDigits", ToSTR(.Digits))
            End If

            'VRFont
            If .Font.Name <> mvarParentVRData.Font.Name Or IsCurrentScenario Then
                mvarVRData.Add("VRFont", .Font.Name)
            End If

            'VRFontStyle
            If .Font.Size <> mvarParentVRData.Font.Size Or .Font.Bold <> mvarParentVRData.Font.Bold Or .Font.Italic <> mvarParentVRData.Font.Italic Or IsCurrentScenario Then
                ' Size, bold and italic share one entry written as "size,bold,italic", so a change
                ' to any one of them rewrites all three. The font name has its own entry.
                mvarVRData.Add("VRFontStyle", CDecimalWrite(ToSTR(.Font.Size)) + "," + ToSTR(.Font.Bold) + "," + ToSTR(.Font.Italic))
            End If

            'VRTitleFont
            If .TitleFont.Name <> mvarParentVRData.TitleFont.Name Or IsCurrentScenario Then
                mvarVRData.Add("VRTitleFont", .TitleFont.Name)
            End If

            'VRTitleFontTyle
            If .TitleFont.Size <> mvarParentVRData.TitleFont.Size Or .TitleFont.Bold <> mvarParentVRData.TitleFont.Bold Or .TitleFont.Italic <> mvarParentVRData.TitleFont.Italic Or IsCurrentScenario Then
                mvarVRData.Add("VRTitleFontStyle", CDecimalWrite(ToSTR(.TitleFont.Size)) + "," + ToSTR(.TitleFont.Bold) + "," + ToSTR(.TitleFont.Italic))
            End If

            'VRLegendFont
            If .LegendFont.Name <> mvarParentVRData.LegendFont.Name Or IsCurrentScenario Then
                mvarVRData.Add("VRLegendFont", .LegendFont.Name)
            End If

            'VRLegendFontStyle
            If .LegendFont.Size <> mvarParentVRData.LegendFont.Size _
                Or .LegendFont.Bold <> mvarParentVRData.LegendFont.Bold _
                Or .LegendFont.Italic <> mvarParentVRData.LegendFont.Italic _
                Or IsCurrentScenario Then
                mvarVRData.Add("VRLegendFontStyle", CDecimalWrite(ToSTR(.LegendFont.Size)) + "," _
                               + ToSTR(.LegendFont.Bold) + "," _
                               + ToSTR(.LegendFont.Italic))
            End If

            'VRColorMapOptions
            If .VRColorMapOptions <> mvarParentVRData.VRColorMapOptions Or IsCurrentScenario Then
                mvarVRData.Add("VRColorMapOptions", ToSTR(.VRColorMapOptions))
            End If

            'VRNumColorMaps1-3, VRColorMapParam1-3, VRColorMapValue1-3, VRColorMapOperation1-3, VRColorMapColor1-3
            'Check if ColorMap Changed
            For i = 0 To 2
                ' Color maps are handled per index 0 to 2, and each key ends in that index, from
                ' VRNumColorMaps0 to VRNumColorMaps2. Unlike the settings around them, they are
                ' written only when HasVRColorMapChanged finds a difference from the parent;
                ' IsCurrentScenario is not consulted.
                If HasVRColorMapChanged(i) Then
                    mvarVRData.Add("VRNumColorMaps" & ToSTR(i), ToSTR(.VRColorMaps(i)))
                    ' Parameter and units share one entry, separated by a comma and a space.
                    mvarVRData.Add("VRColorMapParam" & ToSTR(i), CStr(.VRColorMapParam(i)) + ", " + .VRColorMapUnits(i))
                    mvarVRData.Add("VRColorMapAbsolute" & ToSTR(i), ToSTR(.VRColorMapAbs(i)))
                    mapkey = "VRColorMapValue" & ToSTR(i)
                    tempstr = ""
                    ' Entries 1 to count-1 are each followed by a comma, and the entry at index
                    ' count is appended last. A count of 3 therefore gives "v1,v2,v3" with no
                    ' trailing comma. Operations and colors below are joined the same way.
                    For j = 1 To .VRColorMaps(i) - 1
                        tempstr = tempstr + CDecimalWrite(ToSTR(.VRColorMapValue(i, j))) + ","
                    Next
                    tempstr = tempstr + CDecimalWrite(ToSTR(.VRColorMapValue(i, .VRColorMaps(i))))
                    mvarVRData.Add(mapkey, tempstr)

                    mapkey = "VRColorMapOperation" & ToSTR(i)
                    tempstr = ""
                    For j = 1 To .VRColorMaps(i) - 1
                        tempstr = tempstr + ToSTR(.VRColorMapOper(i, j)) + ","
                    Next
                    tempstr = tempstr + ToSTR(.VRColorMapOper(i, .VRColorMaps(i)))
                    mvarVRData.Add(mapkey, tempstr)

                    mapkey = "VRColorMapColor" & ToSTR(i)
                    tempstr = ""
                    For j = 1 To .VRColorMaps(i) - 1
                        tempstr = tempstr + ToSTR(.VRColorMapColor(i, j)) + ","
                    Next
                    tempstr = tempstr + ToSTR(.VRColorMapColor(i, .VRColorMaps(i)))
                    mvarVRData.Add(mapkey, tempstr)
                End If
            Next

            'InOutType
            If .CurrentVRImage <> mvarParentVRData.CurrentVRImage Or IsCurrentScenario Then
                ' CurrentVRImage is stored under the key InOutType.
                mvarVRData.Add("InOutType", ToSTR(.CurrentVRImage))
            End If

            'VROutputFilter
            'Active in Input, Output and Transient as far as scenario file saving goes.
            If .VRParamFilter(1) <> mvarParentVRData.VRParamFilter(1) Or IsCurrentScenario Then
                ' Index 1 of VRParamFilter is written as the output filter here, and index 0
                ' further down as the input filter.
                mvarVRData.Add("VROutputFilter", ToSTR(.VRParamFilter(1)))
            End If

            ' Steady output lists for each group are written under keys built from the group name,
            ' such as VRPipeOutput and VRPipeOutputUnits. Design requirements are written only for
            ' pipes, junctions, pumps and valves.
            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupPipe, "Pipe", VRModeEnum.ModeSteadyOutput, IsCurrentScenario)
            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupPipeHT, "PipeHeatTransfer", VRModeEnum.ModeSteadyOutput, IsCurrentScenario)
            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupSlurry, "PipeSlurry", VRModeEnum.ModeSteadyOutput, IsCurrentScenario)
            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupPipeSizing, "PipeSizing", VRModeEnum.ModeSteadyOutput, IsCurrentScenario)
            UpdateVRDesignRequirementsForScenario(DesignRequirementTypeEnum.DesReqsPipes, VRModeEnum.ModeSteadyOutput, IsCurrentScenario)

            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupJct, "Jct", VRModeEnum.ModeSteadyOutput, IsCurrentScenario)
            UpdateVRDesignRequirementsForScenario(DesignRequirementTypeEnum.DesReqsJcts, VRModeEnum.ModeSteadyOutput, IsCurrentScenario)

            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupPmpSmry, "Pump", VRModeEnum.ModeSteadyOutput, IsCurrentScenario)
            UpdateVRDesignRequirementsForScenario(DesignRequirementTypeEnum.DesReqsPmps, VRModeEnum.ModeSteadyOutput, IsCurrentScenario)

            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupValveSmry, "Valve", VRModeEnum.ModeSteadyOutput, IsCurrentScenario)
            UpdateVRDesignRequirementsForScenario(DesignRequirementTypeEnum.DesReqsValves, VRModeEnum.ModeSteadyOutput, IsCurrentScenario)

            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupHexSmry, "HEX", VRModeEnum.ModeSteadyOutput, IsCurrentScenario)

            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupTankSmry, "Tank", VRModeEnum.ModeSteadyOutput, IsCurrentScenario)


            'Only Write xts output variables if dynamic analysis is enabled.
            If XTSEnabled Then
                ' Transient lists are built only when XTSEnabled is set and the main form's
                ' analysis type is transient XTS. Their keys carry "Transient", as in
                ' VRTransientPipeOutput, so they differ from the steady keys written above. No
                ' design requirements are written for this mode.
                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then

                    UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupPipe, "Pipe", VRModeEnum.ModeTransientOutput, IsCurrentScenario)
                    UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupPipeHT, "PipeHeatTransfer", VRModeEnum.ModeTransientOutput, IsCurrentScenario)
                    UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupSlurry, "PipeSlurry", VRModeEnum.ModeTransientOutput, IsCurrentScenario)
                    UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupPipeSizing, "PipeSizing", VRModeEnum.ModeTransientOutput, IsCurrentScenario)
                    UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupJct, "Jct", VRModeEnum.ModeTransientOutput, IsCurrentScenario)
                    UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupPmpSmry, "Pump", VRModeEnum.ModeTransientOutput, IsCurrentScenario)
                    UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupValveSmry, "Valve", VRModeEnum.ModeTransientOutput, IsCurrentScenario)
                    UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupHexSmry, "HEX", VRModeEnum.ModeTransientOutput, IsCurrentScenario)
                    UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupTankSmry, "Tank", VRModeEnum.ModeTransientOutput, IsCurrentScenario)

                End If
            End If

            'VRInputFilter
            'Active in Input, Output and Transient as far as scenario file saving goes.
            If .VRParamFilter(0) <> mvarParentVRData.VRParamFilter(0) Or IsCurrentScenario Then  'Saving in scenario file
                mvarVRData.Add("VRInputFilter", ToSTR(.VRParamFilter(0)))
            End If

            ' Input-mode lists are written only for the Pipe and Jct groups, giving VRPipeInput
            ' and VRJctInput.
            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupPipe, "Pipe", VRModeEnum.ModeInput, IsCurrentScenario)
            UpdateVRGroupParamsForScenario(OutputParamGroupEnum.paramGroupJct, "Jct", VRModeEnum.ModeInput, IsCurrentScenario)


            'VRTitleLocation
            If .VRTitleX <> mvarParentVRData.VRTitleX Or .VRTitleY <> mvarParentVRData.VRTitleY Or IsCurrentScenario Then
                ' X and Y share one entry as "x,y", so a change in either one rewrites both.
                mvarVRData.Add("VRTitleLocation", CDecimalWrite(ToSTR(.VRTitleX)) + "," + CDecimalWrite(ToSTR(.VRTitleY)))
            End If

            'VRLegendLocation
            If .VRLegendX <> mvarParentVRData.VRLegendX Or .VRLegendY <> mvarParentVRData.VRLegendY Or IsCurrentScenario Then
                mvarVRData.Add("VRLegendLocation", CDecimalWrite(ToSTR(.VRLegendX)) + "," + CDecimalWrite(ToSTR(.VRLegendY)))
            End If


            '************************ Animation Settings ************************
            'Write Animation Props

            If .AnimateOn <> mvarParentVRData.AnimateOn Or IsCurrentScenario Then
                mvarVRData.Add("AnimateOn", CDecimalWrite(ToSTR(.AnimateOn)))
            End If

            If .AnimateDataType <> mvarParentVRData.AnimateDataType Or IsCurrentScenario Then
                ' The enum values go through CInt, so the stored text is the numeric enum value.
                mvarVRData.Add("AnimateDataType", CDecimalWrite(ToSTR(CInt(.AnimateDataType))))
            End If

            If .AnimateParameter <> mvarParentVRData.AnimateParameter Or IsCurrentScenario Then
                mvarVRData.Add("AnimateParameter", CDecimalWrite(ToSTR(CInt(.AnimateParameter))))
            End If

            If .AnimateParameterUnits <> mvarParentVRData.AnimateParameterUnits Or IsCurrentScenario Then
                mvarVRData.Add("AnimateParameterUnits", .AnimateParameterUnits)
            End If

            If .AnimateScaleMax <> mvarParentVRData.AnimateScaleMax Or IsCurrentScenario Then
                mvarVRData.Add("AnimateScaleMax", CDecimalWrite(ToSTR(.AnimateScaleMax)))
            End If

            If .AnimateScaleMin <> mvarParentVRData.AnimateScaleMin Or IsCurrentScenario Then
                mvarVRData.Add("AnimateScaleMin", CDecimalWrite(ToSTR(.AnimateScaleMin)))
            End If

            If .AnimateShowSmoothColors <> mvarParentVRData.AnimateShowSmoothColors Or IsCurrentScenario Then
                mvarVRData.Add("AnimateShowSmoothColors", CDecimalWrite(ToSTR(.AnimateShowSmoothColors)))
            End If

            If .AnimateShowBorders <> mvarParentVRData.AnimateShowBorders Or IsCurrentScenario Then
                mvarVRData.Add("AnimateShowBorders", CDecimalWrite(ToSTR(.AnimateShowBorders)))
            End If

            If .AnimatePipeThickness <> mvarParentVRData.AnimatePipeThickness Or IsCurrentScenario Then
                mvarVRData.Add("AnimatePipeThickness", CDecimalWrite(ToSTR(.AnimatePipeThickness)))
            End If

            'Pipe Tags Excluded in Pipe Animation
            WriteAllData = False

            ' Two passes compare the disabled pipe tag sets in both directions, so WriteAllData
            ' becomes True if either list holds an id missing from the other. The order of ids and
            ' repeated ids do not change the result. This entry depends only on that difference,
            ' not on IsCurrentScenario. This local WriteAllData is separate from the helpers'
            ' parameter of the same name.
            For Each id As Integer In .AnimatePipeTagsDisabled
                If (Not mvarParentVRData.AnimatePipeTagsDisabled.Contains(id)) Then
                    WriteAllData = True
                End If
            Next
            For Each id As Integer In mvarParentVRData.AnimatePipeTagsDisabled
                If (Not .AnimatePipeTagsDisabled.Contains(id)) Then
                    WriteAllData = True
                End If
            Next

            If WriteAllData Then
                tempstr = ""
                For Each id As Integer In .AnimatePipeTagsDisabled
                    ' Each id is preceded by a comma, so the value starts with one: tags 4 and 9
                    ' give ",4,9". A list emptied relative to the parent is written as "".
                    tempstr = tempstr & "," & ToSTR(id)
                Next
                mvarVRData.Add("AnimatePipeTagsDisabled", tempstr)
            End If

            If .AnimateLabelTimeLocation <> mvarParentVRData.AnimateLabelTimeLocation Or IsCurrentScenario Then
                mvarVRData.Add("AnimateLabelTimeLocation", CDecimalWrite(ToSTR(.AnimateLabelTimeLocation.X)) + "," + CDecimalWrite(ToSTR(.AnimateLabelTimeLocation.Y)))
            End If

            If .AnimateLabelScaleLocation <> mvarParentVRData.AnimateLabelScaleLocation Or IsCurrentScenario Then
                mvarVRData.Add("AnimateLabelScaleLocation", CDecimalWrite(ToSTR(.AnimateLabelScaleLocation.X)) + "," + CDecimalWrite(ToSTR(.AnimateLabelScaleLocation.Y)))
            End If

            If .AnimateAutoScale <> mvarParentVRData.AnimateAutoScale Or IsCurrentScenario Then
                mvarVRData.Add("AnimateAutoScale", CDecimalWrite(ToSTR(.AnimateAutoScale)))
            End If

            If .AnimateJunctionSize <> mvarParentVRData.AnimateJunctionSize Or IsCurrentScenario Then
                mvarVRData.Add("AnimateJunctionSize", CDecimalWrite(ToSTR(.AnimateJunctionSize)))
            End If

            If .AnimateJunctionLines <> mvarParentVRData.AnimateJunctionLines Or IsCurrentScenario Then
                mvarVRData.Add("AnimateJunctionLines", CDecimalWrite(ToSTR(.AnimateJunctionLines)))
            End If

            'Animation Background Color
            If Not .VRBackColor.Equals(mvarParentVRData.VRBackColor) Or IsCurrentScenario Then
                ' An empty color is stored as -1. Otherwise ColorTranslator.ToOle gives the OLE
                ' BGR integer, so pure red (255,0,0) becomes 255 and pure blue becomes 16711680.
                If .VRBackColor.IsEmpty Then
                    mvarVRData.Add("VRBackColor", CStr(-1))
                Else
                    mvarVRData.Add("VRBackColor", CDecimalWrite(CStr(System.Drawing.ColorTranslator.ToOle(.VRBackColor))))
                End If
            End If

            If .AnimateUseInvertedScale <> mvarParentVRData.AnimateUseInvertedScale Or IsCurrentScenario Then
                mvarVRData.Add("AnimateUseInvertedScale", CDecimalWrite(ToSTR(.AnimateUseInvertedScale)))
            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes the parameter ID list and the matching units list for one output group in one mode.
    ''' Current lists come from VisualOutput and the comparison lists from mvarParentVRData. The
    ''' two-dimensional arrays are indexed by mode row and then position starting at 1, and the
    ''' one-dimensional array holds the count for each mode row.
    ''' </summary>
    Private Sub UpdateVRGroupParamsForScenario(GroupEnum As OutputParamGroupEnum, GroupName As String, VRMode As VRModeEnum, WriteAllData As Boolean)

        'Goals:
        'write out for first time load - assume defaulting everything in second+ load of the scenario file
        '        Recognize when changes have been made

        'VRNumGroupArray
        'VRParamIDGroupArray
        'VRUnitsGroupArray

        Dim NumParams() As Integer = VisualOutput.GetVRNumGroupArray(GroupEnum)
        Dim ParamID(,) As Integer = VisualOutput.GetVRParamIDGroupArray(GroupEnum)
        Dim ParamUnits(,) As String = VisualOutput.GetVRUnitsGroupArray(GroupEnum)

        Dim NumParamsParent() As Integer = mvarParentVRData.GetVRNumGroupArray(GroupEnum)
        Dim ParamIDParent(,) As Integer = mvarParentVRData.GetVRParamIDGroupArray(GroupEnum)
        Dim ParamUnitsParent(,) As String = mvarParentVRData.GetVRUnitsGroupArray(GroupEnum)

        Dim sbuf As StringBuilder

        Dim grptype As String
        Dim sub1 As String = ""
        Dim iVRIndex As Integer

        ' The mode picks the array row and the key parts. Input uses row 0 and "Input", steady
        ' output uses row 1 and "Output", and transient output uses row 2 with "Output" plus the
        ' "Transient" prefix.
        Select Case VRMode
            Case VRModeEnum.ModeInput
                grptype = "Input"
                iVRIndex = 0
            Case VRModeEnum.ModeSteadyOutput
                grptype = "Output"
                iVRIndex = 1
            Case VRModeEnum.ModeTransientOutput
                grptype = "Output"
                sub1 = "Transient"
                iVRIndex = 2
        End Select

        ' The lists count as changed when WriteAllData is set, when the counts differ, or when any
        ' position from 1 to the count has a different ID or units string. The scan stops at the
        ' first difference. With both counts 0 the loop does not run, and nothing is written
        ' unless WriteAllData is set.
        Dim updatestateval As Boolean = False

        'First Check if any values actually changed
        If NumParams(iVRIndex) <> NumParamsParent(iVRIndex) Or WriteAllData Then
            updatestateval = True
        Else
            For i As Integer = 1 To NumParams(iVRIndex)

                If ParamID(iVRIndex, i) <> ParamIDParent(iVRIndex, i) Then
                    updatestateval = True
                    Exit For
                End If
                If ParamUnits(iVRIndex, i) <> ParamUnitsParent(iVRIndex, i) Then
                    updatestateval = True
                    Exit For
                End If
            Next

        End If

        If updatestateval Then          'Write new vr param vals

            ' Both entries start with the count, followed by each item after a comma: a count of 2
            ' with IDs 12 and 40 gives "2,12,40".
            sbuf = New StringBuilder
            sbuf.Append(ToSTR(NumParams(iVRIndex)))
            For i As Integer = 1 To NumParams(iVRIndex)
                sbuf.Append("," & ToSTR(ParamID(iVRIndex, i)))
            Next

            mvarVRData.Add("VR" & sub1 & GroupName & grptype, sbuf.ToString)
            ' The builder is cleared before reuse so the units entry does not start with the ID
            ' text.
            sbuf.Clear()

            sbuf.Append(ToSTR(NumParams(iVRIndex)))
            For i As Integer = 1 To NumParams(iVRIndex)
                sbuf.Append("," & ParamUnits(iVRIndex, i))
            Next

            ' The units entry uses the same count-first layout under a key ending in Units, such
            ' as VRTransientJctOutputUnits.
            mvarVRData.Add("VR" & sub1 & GroupName & grptype & "Units", sbuf.ToString)

        End If

    End Sub

    ''' <summary>
    ''' Uses the same mode rows, change test and count-first layout as the group helper, but writes
    ''' design requirement IDs only, with no units entry.
    ''' </summary>
    Private Sub UpdateVRDesignRequirementsForScenario(DRType As DesignRequirementTypeEnum, VRMode As VRModeEnum, WriteAllData As Boolean)

        'VRPipeDR Input
        Dim grptype As String
        Dim sub1 As String = ""
        Dim NumParams() As Integer                  'VRPipeDR Input
        Dim ParamID(,) As Integer                   'VRPipeDR Input , p1,p2...pn
        Dim NumParamsParent() As Integer
        Dim ParamIDParent(,) As Integer
        Dim iVRIndex As Integer
        Dim DR_NAME As String

        Select Case VRMode
            Case VRModeEnum.ModeInput
                grptype = "Input"
                iVRIndex = 0
            Case VRModeEnum.ModeSteadyOutput
                grptype = "Output"
                iVRIndex = 1
            Case VRModeEnum.ModeTransientOutput
                grptype = "Output"
                sub1 = "Transient"
                iVRIndex = 2
        End Select

        ' DRType picks the current and parent arrays to compare and the name part of the key,
        ' giving keys such as VRPipeDROutput or VRTransientValveDROutput.
        Select Case DRType
            Case DesignRequirementTypeEnum.DesReqsPipes
                DR_NAME = "PipeDR"
                NumParams = VisualOutput.NumPipeDesignRequirements
                ParamID = VisualOutput.PipeDesignRequirements
                NumParamsParent = mvarParentVRData.NumPipeDesignRequirements
                ParamIDParent = mvarParentVRData.PipeDesignRequirements
            Case DesignRequirementTypeEnum.DesReqsJcts
                DR_NAME = "JctDR"
                NumParams = VisualOutput.NumJctDesignRequirements
                ParamID = VisualOutput.JctDesignRequirements
                NumParamsParent = mvarParentVRData.NumJctDesignRequirements
                ParamIDParent = mvarParentVRData.JctDesignRequirements
            Case DesignRequirementTypeEnum.DesReqsPmps
                DR_NAME = "PumpDR"
                NumParams = VisualOutput.NumPumpDesignRequirements
                ParamID = VisualOutput.PumpDesignRequirements
                NumParamsParent = mvarParentVRData.NumPumpDesignRequirements
                ParamIDParent = mvarParentVRData.PumpDesignRequirements
            Case DesignRequirementTypeEnum.DesReqsValves
                DR_NAME = "ValveDR"
                NumParams = VisualOutput.NumValveDesignRequirements
                ParamID = VisualOutput.ValveDesignRequirements
                NumParamsParent = mvarParentVRData.NumValveDesignRequirements
                ParamIDParent = mvarParentVRData.ValveDesignRequirements
        End Select

        Dim updatestateval As Boolean = False

        'First Check if any values actually changed
        If NumParams(iVRIndex) <> NumParamsParent(iVRIndex) Or WriteAllData Then
            updatestateval = True
        Else
            ' Compares the IDs at positions 1 to the count of the chosen mode row, and the first
            ' mismatch ends the scan.
            For i As Integer = 1 To NumParams(iVRIndex)
                If ParamID(iVRIndex, i) <> ParamIDParent(iVRIndex, i) Then
                    updatestateval = True
                    Exit For
                End If
            Next
        End If

        If updatestateval Then          'Write new vr param vals
            Dim sbuf As New StringBuilder
            sbuf.Append(ToSTR(NumParams(iVRIndex)))
            For i As Integer = 1 To NumParams(iVRIndex)
                sbuf.Append("," & ToSTR(ParamID(iVRIndex, i)))
            Next
            ' For pipes in steady mode with IDs 7 and 3, the entry is VRPipeDROutput = "2,7,3".
            mvarVRData.Add("VR" + sub1 + DR_NAME + grptype, sbuf.ToString)
        End If

    End Sub
    ''' <summary>
    ''' Reports whether color map imap differs from the parent. imap is declared ByRef but is only
    ''' read. The header settings (count, parameter, units and absolute flag) are checked first.
    ''' Only when all four match are entries 1 to count compared for value, color and operation,
    ''' returning True at the first difference. Slots beyond the shared count are never compared.
    ''' </summary>
    Private Function HasVRColorMapChanged(ByRef imap As Integer) As Boolean
        'Purpose: Check if the VR Colormapping settings are different from the defaults.  
        '         This function is used to only save non-default values in the Scenario file

        Dim i As Integer

        ' Stays False unless one of the checks below finds a difference.
        HasVRColorMapChanged = False

        With ScenarioVRData
            If .VRColorMaps(imap) <> mvarParentVRData.VRColorMaps(imap) Then
                HasVRColorMapChanged = True
            ElseIf .VRColorMapParam(imap) <> mvarParentVRData.VRColorMapParam(imap) Then
                HasVRColorMapChanged = True
            ElseIf .VRColorMapUnits(imap) <> mvarParentVRData.VRColorMapUnits(imap) Then
                HasVRColorMapChanged = True
            ElseIf .VRColorMapAbs(imap) <> mvarParentVRData.VRColorMapAbs(imap) Then
                HasVRColorMapChanged = True
            Else
                For i = 1 To .VRColorMaps(imap)
                    If .VRColorMapValue(imap, i) <> mvarParentVRData.VRColorMapValue(imap, i) Then
                        HasVRColorMapChanged = True
                        Exit For
                    End If
                    If .VRColorMapColor(imap, i) <> mvarParentVRData.VRColorMapColor(imap, i) Then
                        HasVRColorMapChanged = True
                        Exit For
                    End If
                    If .VRColorMapOper(imap, i) <> mvarParentVRData.VRColorMapOper(imap, i) Then
                        HasVRColorMapChanged = True
                        Exit For
                    End If
                Next
            End If
        End With
    End Function
#End Region 'Procedures

End Class
