Partial Friend Class Scenario

#Region " Page 1 Data"

#End Region

    ''' <summary>
    ''' Copies the parent's visual report settings (mvarParentVRData) into Graphics.VisualOutput for
    ''' one CopyLevel, or for all levels when CopyLevel is 0. A value outside 0 to 8 copies nothing.
    ''' InOutFlag picks the row of the per-row arrays. The summary, label, junction/pipe and
    ''' animation blocks ignore it except for the color map row. Neither argument is assigned here.
    ''' </summary>
    Friend Sub SetVRDataSameAsParent(ByRef CopyLevel As Integer,
                                     ByRef InOutFlag As Integer)

        ' In EXE_Mode a failing statement is skipped and the copy carries on, so one bad entry can
        ' leave a partial copy. Outside EXE_Mode the error goes to the caller.
        If EXE_Mode Then On Error Resume Next

        'CopyLevel values:
        '   8 = animation (status Box)
        '   7 = labels
        '   6 = shading
        '   5 = all jcts
        '   4 = all Pipes where ScenarioObj > 0
        '   3 = Summary Settings
        '   2 = Jct data
        '   1 = Pipe data
        '   0 = Copy All

        If CopyLevel = 1 Or CopyLevel = 0 Then  'pipe
            With Graphics.VisualOutput
                ' The pipe and junction blocks both write VRParamFilter, so CopyLevel 0 writes it
                ' twice with the same value.
                .VRParamFilter(InOutFlag) = mvarParentVRData.VRParamFilter(InOutFlag)


                .NumPipeParams(InOutFlag) = mvarParentVRData.NumPipeParams(InOutFlag)
                For i = 1 To .NumPipeParams(InOutFlag)
                    .PipeParameters(InOutFlag, i) = mvarParentVRData.PipeParameters(InOutFlag, i)
                    .PipeUnits(InOutFlag, i) = mvarParentVRData.PipeUnits(InOutFlag, i)
                Next i
                ' Slots after the copied count are reset up to the fixed upper bound of each array
                ' (198, 30, 90, 19 here). This stops the scenario's earlier entries from lingering
                ' past the new count. Example: parent count 5 and earlier count 8 means slots 6 to
                ' 198 become 0 / "None". Each bound has to change if its array size changes.
                For i = .NumPipeParams(InOutFlag) + 1 To 198
                    .PipeParameters(InOutFlag, i) = 0
                    .PipeUnits(InOutFlag, i) = "None"
                Next i

                .NumHTParams(InOutFlag) = mvarParentVRData.NumHTParams(InOutFlag)
                For i = 1 To .NumHTParams(InOutFlag)
                    .HTParameters(InOutFlag, i) = mvarParentVRData.HTParameters(InOutFlag, i)
                    .HTUnits(InOutFlag, i) = mvarParentVRData.HTUnits(InOutFlag, i)
                Next i
                For i = .NumHTParams(InOutFlag) + 1 To 30
                    .HTParameters(InOutFlag, i) = 0
                    .HTUnits(InOutFlag, i) = "None"
                Next i

                .NumPipeSlurryParams(InOutFlag) = mvarParentVRData.NumPipeSlurryParams(InOutFlag)
                For i = 1 To .NumPipeSlurryParams(InOutFlag)
                    .PipeSlurryParameters(InOutFlag, i) = mvarParentVRData.PipeSlurryParameters(InOutFlag, i)
                    .PipeSlurryUnits(InOutFlag, i) = mvarParentVRData.PipeSlurryUnits(InOutFlag, i)
                Next i
                For i = .NumPipeSlurryParams(InOutFlag) + 1 To 90
                    .PipeSlurryParameters(InOutFlag, i) = 0
                    .PipeSlurryUnits(InOutFlag, i) = "None"
                Next i

                .NumPipeSizingParams(InOutFlag) = mvarParentVRData.NumPipeSizingParams(InOutFlag)
                For i = 1 To .NumPipeSizingParams(InOutFlag)
                    .PipeSizingParameters(InOutFlag, i) = mvarParentVRData.PipeSizingParameters(InOutFlag, i)
                    .PipeSizingUnits(InOutFlag, i) = mvarParentVRData.PipeSizingUnits(InOutFlag, i)
                Next i
                For i = .NumPipeSizingParams(InOutFlag) + 1 To 19
                    .PipeSizingParameters(InOutFlag, i) = 0
                    .PipeSizingUnits(InOutFlag, i) = "None"
                Next i

                .NumPipeDesignRequirements(InOutFlag) = mvarParentVRData.NumPipeDesignRequirements(InOutFlag)
                For i = 1 To .NumPipeDesignRequirements(InOutFlag)
                    .PipeDesignRequirements(InOutFlag, i) = mvarParentVRData.PipeDesignRequirements(InOutFlag, i)
                Next i
                ' The clearing range ends at the constraint set count in Optimization_Mod, not at
                ' a fixed bound. The same applies to the junction, pump and valve requirements
                ' below.
                For i = .NumPipeDesignRequirements(InOutFlag) + 1 To Optimization_Mod.PipeConstraints.NumConstraintSets
                    .PipeDesignRequirements(InOutFlag, i) = 0
                Next i
            End With
        End If

        If CopyLevel = 2 Or CopyLevel = 0 Then  'jct
            With Graphics.VisualOutput
                .VRParamFilter(InOutFlag) = mvarParentVRData.VRParamFilter(InOutFlag)

                .NumJctParams(InOutFlag) = mvarParentVRData.NumJctParams(InOutFlag)
                For i = 1 To .NumJctParams(InOutFlag)
                    .JctParameters(InOutFlag, i) = mvarParentVRData.JctParameters(InOutFlag, i)
                    .JctUnits(InOutFlag, i) = mvarParentVRData.JctUnits(InOutFlag, i)
                Next i
                For i = .NumJctParams(InOutFlag) + 1 To 70
                    .JctParameters(InOutFlag, i) = 0
                    .JctUnits(InOutFlag, i) = "None"
                Next i

                .NumJctDesignRequirements(InOutFlag) = mvarParentVRData.NumJctDesignRequirements(InOutFlag)
                For i = 1 To .NumJctDesignRequirements(InOutFlag)
                    .JctDesignRequirements(InOutFlag, i) = mvarParentVRData.JctDesignRequirements(InOutFlag, i)
                Next i
                For i = .NumJctDesignRequirements(InOutFlag) + 1 To Optimization_Mod.JctConstraints.NumConstraintSets
                    .JctDesignRequirements(InOutFlag, i) = 0
                Next i


                .NumPumpParams(InOutFlag) = mvarParentVRData.NumPumpParams(InOutFlag)
                For i = 1 To .NumPumpParams(InOutFlag)
                    .PumpParameters(InOutFlag, i) = mvarParentVRData.PumpParameters(InOutFlag, i)
                    .PumpUnits(InOutFlag, i) = mvarParentVRData.PumpUnits(InOutFlag, i)
                Next i
                For i = .NumPumpParams(InOutFlag) + 1 To 55
                    .PumpParameters(InOutFlag, i) = 0
                    .PumpUnits(InOutFlag, i) = "None"
                Next i

                .NumPumpDesignRequirements(InOutFlag) = mvarParentVRData.NumPumpDesignRequirements(InOutFlag)
                For i = 1 To .NumPumpDesignRequirements(InOutFlag)
                    .PumpDesignRequirements(InOutFlag, i) = mvarParentVRData.PumpDesignRequirements(InOutFlag, i)
                Next i
                For i = .NumPumpDesignRequirements(InOutFlag) + 1 To Optimization_Mod.PumpConstraints.NumConstraintSets
                    .PumpDesignRequirements(InOutFlag, i) = 0
                Next i

                .NumValveParams(InOutFlag) = mvarParentVRData.NumValveParams(InOutFlag)
                For i = 1 To .NumValveParams(InOutFlag)
                    .ValveParameters(InOutFlag, i) = mvarParentVRData.ValveParameters(InOutFlag, i)
                    .ValveUnits(InOutFlag, i) = mvarParentVRData.ValveUnits(InOutFlag, i)
                Next i
                For i = .NumValveParams(InOutFlag) + 1 To 31
                    .ValveParameters(InOutFlag, i) = 0
                    .ValveUnits(InOutFlag, i) = "None"
                Next i

                .NumValveDesignRequirements(InOutFlag) = mvarParentVRData.NumValveDesignRequirements(InOutFlag)
                For i = 1 To .NumValveDesignRequirements(InOutFlag)
                    .ValveDesignRequirements(InOutFlag, i) = mvarParentVRData.ValveDesignRequirements(InOutFlag, i)
                Next i
                For i = .NumValveDesignRequirements(InOutFlag) + 1 To Optimization_Mod.CVConstraints.NumConstraintSets
                    .ValveDesignRequirements(InOutFlag, i) = 0
                Next i


                .NumHEXParams(InOutFlag) = mvarParentVRData.NumHEXParams(InOutFlag)
                For i = 1 To .NumHEXParams(InOutFlag)
                    .HEXParameters(InOutFlag, i) = mvarParentVRData.HEXParameters(InOutFlag, i)
                    .HEXUnits(InOutFlag, i) = mvarParentVRData.HEXUnits(InOutFlag, i)
                Next i
                For i = .NumHEXParams(InOutFlag) + 1 To 25
                    .HEXParameters(InOutFlag, i) = 0
                    .HEXUnits(InOutFlag, i) = "None"
                Next i


                .NumReservoirParams(InOutFlag) = mvarParentVRData.NumReservoirParams(InOutFlag)
                For i = 1 To .NumReservoirParams(InOutFlag)
                    .ReservoirParameters(InOutFlag, i) = mvarParentVRData.ReservoirParameters(InOutFlag, i)
                    .ReservoirUnits(InOutFlag, i) = mvarParentVRData.ReservoirUnits(InOutFlag, i)
                Next i
                For i = .NumReservoirParams(InOutFlag) + 1 To 16
                    .ReservoirParameters(InOutFlag, i) = 0
                    .ReservoirUnits(InOutFlag, i) = "None"
                Next i
            End With
        End If

        ' These are single settings shared by both visualizations, so InOutFlag plays no part.
        If CopyLevel = 3 Or CopyLevel = 0 Then  'summary settings
            'settings/options (apply to both visualizations on the open page)
            With Graphics.VisualOutput
                .ShowTitle = mvarParentVRData.ShowTitle                                                 'whether or not to show title
                .ShowFilename = mvarParentVRData.ShowFilename
                .ShowScenarioName = mvarParentVRData.ShowScenarioName
                .ShowComment = mvarParentVRData.ShowComment
                .ShowUnits = mvarParentVRData.ShowUnits
                .ShowOnFirstPipe = mvarParentVRData.ShowOnFirstPipe
                .ShowTime = mvarParentVRData.ShowTime                                                       'wether or not to show time

                .VRTitleX = mvarParentVRData.VRTitleX                                                      'title location information
                .VRTitleY = mvarParentVRData.VRTitleY
                .VRLegendX = mvarParentVRData.VRLegendX
                .VRLegendY = mvarParentVRData.VRLegendY
                .Font = mvarParentVRData.Font                                                           'font
                .TitleFont = mvarParentVRData.TitleFont
                .LegendFont = mvarParentVRData.LegendFont

                .UseClosedSymbols = mvarParentVRData.UseClosedSymbols                                      'whether to draw shapes (junctions) solid or line art
                .UseClosedStyle = mvarParentVRData.UseClosedStyle

                .ShowWkspcSymbols = mvarParentVRData.ShowWkspcSymbols                                      'whether to show junctions or not
                .VRShowLinkedPipes = mvarParentVRData.VRShowLinkedPipes
                .Digits = mvarParentVRData.Digits                                                  'data/label options

                .ShowBackgroundPicture = mvarParentVRData.ShowBackgroundPicture
                .ShowGrid = mvarParentVRData.ShowGrid                                               'background drawing item options
                .AutoRefresh = mvarParentVRData.AutoRefresh                                                  'whether or not to draw continuously while object drawn
            End With
        End If

        If CopyLevel = 4 Or CopyLevel = 0 Then  'all pipes where ScenarioObj > 0
            For i = 1 To MaxPipeIndex
                ' The first argument 2 selects pipes and 1 selects junctions, as in the other
                ' lookups. A result of 0 or less means the pipe has no parent counterpart and
                ' keeps its own setting.
                Dim ScenarioObj As Integer = ComponentData.ScenarioMgr.FindParentArrayIndex(2, PipeObj(i).Number)
                If ScenarioObj > 0 Then
                    Dim OriginalNum As Integer
                    Dim text As String
                    ComponentData.ScenarioMgr.GetParentPipeInfo(ScenarioObj, OriginalNum, text)
                    ' PipeObj(0) is a scratch pipe that is recreated for each match. Parsing the
                    ' parent text into it never touches the working pipes 1 to MaxPipeIndex. Only
                    ' ShowOnVR is taken from it, and every other pipe field keeps its scenario
                    ' value.
                    PipeObj(0) = Nothing
                    PipeObj(0) = New Pipe_Cls
                    PipeObj(0).ParseData(text, appNumbers.appNumberCurrent, 0)
                    PipeObj(i).ShowOnVR = PipeObj(0).ShowOnVR
                End If
            Next
        End If

        If CopyLevel = 5 Or CopyLevel = 0 Then  'all jcts
            For i = 1 To MaxJctIndex
                Dim ScenarioObj As Integer = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(i).Number)
                If ScenarioObj > 0 Then
                    Dim OriginalNum As Integer
                    Dim text As String
                    ComponentData.ScenarioMgr.GetParentJctInfo(ScenarioObj, OriginalNum, text)
                    ' The shared AllJctTypeObj is switched to this junction's type before parsing,
                    ' so the parent text is read with that type's layout. After the loop it holds
                    ' the last parsed parent data.
                    Dim JPos As Integer = AllJctTypeObj.SetInternalToJctType(JctObj(i).JctType, True)
                    AllJctTypeObj.ParseData(text, True, appNumbers.appNumberCurrent, 0, -1)
                    JctObj(i).ShowOnVR = AllJctTypeObj.ShowOnVR
                End If
            Next
        End If

        If CopyLevel = 6 Or CopyLevel = 0 Then  'shading
            'Color Map Scheme Information (shading)
            With Graphics.VisualOutput
                .VRColorMapOptions = mvarParentVRData.VRColorMapOptions                                                 'VR coloring scheme (options)
                .VRColorMaps(InOutFlag) = mvarParentVRData.VRColorMaps(InOutFlag)                                       'How many VR colorings to perform
                .VRColorMapParam(InOutFlag) = mvarParentVRData.VRColorMapParam(InOutFlag)                               'VR Color mapping: parameter to color
                .VRColorMapUnits(InOutFlag) = mvarParentVRData.VRColorMapUnits(InOutFlag)                               'VR Color mapping: units of parameter to color
                .VRColorMapAbs(InOutFlag) = mvarParentVRData.VRColorMapAbs(InOutFlag)

                Dim Max As Integer = Maximum(.VRColorMaps(0), .VRColorMaps(1))                                          'how much to resize the color mapping array
                Max = Maximum(Max, .VRColorMaps(2))
                If Max < 1 Then Max = 1
                ' ReDim Preserve can only change the last dimension, so the column count is the
                ' largest scheme count over all three rows (0 to 2), not just the InOutFlag row.
                ' Example: counts 3, 0 and 5 give Max = 5 and arrays of (2, 5). No row loses
                ' entries it still uses, and Max is at least 1 so the arrays always keep one
                ' usable column.
                ReDim Preserve .VRColorMapValue(2, Max)                                             'more color mappings deeper like parameter value
                ReDim Preserve .VRColorMapOper(2, Max)                                              'more color mappings deeper like greater than or less than
                ReDim Preserve .VRColorMapColor(2, Max)                                             'more color mappings deeper like which color
                For i = 1 To .VRColorMaps(InOutFlag)
                    .VRColorMapValue(InOutFlag, i) = mvarParentVRData.VRColorMapValue(InOutFlag, i)               'the value of each coloring in a scheme
                    .VRColorMapOper(InOutFlag, i) = mvarParentVRData.VRColorMapOper(InOutFlag, i)                   'the operator of each coloring in a scheme
                    .VRColorMapColor(InOutFlag, i) = mvarParentVRData.VRColorMapColor(InOutFlag, i)                 'The color ofeach coloring in a scheme
                Next i
            End With
        End If

        If CopyLevel = 7 Or CopyLevel = 0 Then  'labeling
            For i = 1 To MaxPipeIndex
                Dim ScenarioObj As Integer = ComponentData.ScenarioMgr.FindParentArrayIndex(2, PipeObj(i).Number)
                If ScenarioObj > 0 Then
                    Dim OriginalNum As Integer
                    Dim text As String
                    ComponentData.ScenarioMgr.GetParentPipeInfo(ScenarioObj, OriginalNum, text)
                    PipeObj(0) = Nothing
                    PipeObj(0) = New Pipe_Cls
                    PipeObj(0).ParseData(text, appNumbers.appNumberCurrent, 0)
                    PipeObj(i).VRLabelX = PipeObj(0).VRLabelX
                    PipeObj(i).VRLabelY = PipeObj(0).VRLabelY
                End If
            Next

            For i = 1 To MaxJctIndex
                Dim ScenarioObj As Integer = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(i).Number)
                If ScenarioObj > 0 Then
                    Dim OriginalNum As Integer
                    Dim text As String
                    ComponentData.ScenarioMgr.GetParentJctInfo(ScenarioObj, OriginalNum, text)
                    Dim JPos As Integer = AllJctTypeObj.SetInternalToJctType(JctObj(i).JctType, True)
                    AllJctTypeObj.ParseData(text, True, appNumbers.appNumberCurrent, 0, -1) 'get data from old index's text (text)
                    JctObj(i).VRLabelX = AllJctTypeObj.VRLabelX
                    JctObj(i).VRLabelY = AllJctTypeObj.VRLabelY
                End If
            Next
        End If

        If CopyLevel = 8 Or CopyLevel = 0 Then  'animation
            With Graphics.VisualOutput
                .AnimateOn = mvarParentVRData.AnimateOn
                .AnimateDataType = mvarParentVRData.AnimateDataType
                .AnimateParameter = mvarParentVRData.AnimateParameter
                .AnimateParameterUnits = mvarParentVRData.AnimateParameterUnits
                .AnimateScaleMax = mvarParentVRData.AnimateScaleMax
                .AnimateScaleMin = mvarParentVRData.AnimateScaleMin
                .AnimateShowSmoothColors = mvarParentVRData.AnimateShowSmoothColors
                .AnimateShowBorders = mvarParentVRData.AnimateShowBorders
                .AnimatePipeThickness = mvarParentVRData.AnimatePipeThickness
                ' The list content is replaced in place, so VisualOutput keeps its own list
                ' reference instead of taking the parent's.
                .AnimatePipeTagsDisabled.Clear()
                .AnimatePipeTagsDisabled.AddRange(mvarParentVRData.AnimatePipeTagsDisabled.ToArray)
                .AnimateLabelTimeLocation = mvarParentVRData.AnimateLabelTimeLocation
                .AnimateLabelScaleLocation = mvarParentVRData.AnimateLabelScaleLocation
                .AnimateAutoScale = mvarParentVRData.AnimateAutoScale
                .AnimateJunctionSize = mvarParentVRData.AnimateJunctionSize
                .AnimateJunctionLines = mvarParentVRData.AnimateJunctionLines
                ' The background colour is copied with the animation settings, so CopyLevel 8 also
                ' resets it.
                .VRBackColor = mvarParentVRData.VRBackColor
            End With
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the complete junction and pipe string lists. Each parent object is merged with the
    ''' scenario's partial entry if it has one, dropped if that entry is DELETED, and taken
    ''' unchanged if there is none. Scenario-only objects are added after that. tempNumJcts and
    ''' tempNumPipes return the number of objects kept. A cancel returns early, leaving the lists
    ''' and counts covering only the objects handled so far.
    ''' </summary>
    Friend Sub SetFullDataStrings(ByRef tempNumJcts As Integer,
                                  ByRef tempNumPipes As Integer,
                                  Optional ByRef ConvertingData As Boolean = False,
                                  Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent,
                                  Optional ByRef OrigFileVer As Single = 0,
                                  Optional ByVal PreventStatusUpdates As Boolean = False)

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer                'scenario junction index that is loped through
        Dim j As Integer                'integer that loops through the junctions that are scenario also.
        Dim k As Integer
        Dim ObjText As String           'datastring for the object that will be put in the scenario
        Dim OriginalNumber As Integer   'the number in the parent version
        Dim tempObjText As String       'in case the above is set to blank
        Dim tempIntegerList As List(Of Integer)
        Dim ScenarioNum As Integer

        ' The parent data is rebuilt for this scenario before any parent object is read, except
        ' during conversion, when the parent is left as loaded.
        ScenarioNum = ComponentData.ScenarioMgr.GetScenarioIndex(FullPath)

        If Not ConvertingData Then
            ComponentData.ScenarioMgr.BuildParentData(ScenarioNum, False)
        End If 'Don't mess with parent if data is being converted...

        'for ease of removing handled junctions from the list, make a temporary integer list of 0 and 1 with 0 being (yet) unhandled.
        'This list will thus be modified over time and then used to help extract data from the string list
        tempIntegerList = New List(Of Integer)
        ' tempIntegerList runs parallel to mvarScenarioJctDataList and is indexed from 0 (k here,
        ' i - 1 below). Every entry starts at 0, and an entry is set to -1 once a parent object
        ' has used it.
        ResetDoneFlag(tempIntegerList, NumScenarioJcts)

        tempNumJcts = 0

        If ConvertingData Then
            ' When converting, the total list is padded to the size of mvarScenarioJctTypeTotal so
            ' that each rebuilt string can be written to its slot by tag. Otherwise the list is
            ' emptied and filled in order, parent objects first and scenario-only objects after
            ' them.
            EnsureStringListCount(mvarScenarioJctDataTotal, mvarScenarioJctTypeTotal.Count, False)
        Else
            mvarScenarioJctDataTotal.Clear()
        End If

        For i = 1 To ComponentData.ScenarioMgr.NumParentJcts
            ' DoEvents lets the cancel dialog respond between objects. The same check repeats in
            ' every loop below.
            Application.DoEvents()
            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Sub
            End If
            If PreventStatusUpdates = False Then FORMMDI.displayStatus("Set Full Data Strings - Scenario: " & ScenarioNum & " of " & ComponentData.ScenarioMgr.NumScenarios & " Jct: " & i)

            ComponentData.ScenarioMgr.GetParentJctInfo(i, OriginalNumber, ObjText)

            'try to find this object in the scenario.
            k = FindObjIndexInScenarioList(1, OriginalNumber, 0, False)
            If k > -1 Then
                tempObjText = mvarScenarioJctDataList.Item(k)
                ' A DELETED prefix means the scenario removed this parent object. Blanking it here
                ' keeps it out of the total list and out of tempNumJcts.
                If tempObjText.StartsWith("DELETED") Then
                    tempObjText = ""
                Else
                    'build the new object with with the available scenario data
                    If OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 4 Then
                        tempObjText = ImpulseImport.BuildJctScenarioDataFromImpulse(1, ObjText, tempObjText, OrigFileVer)   'build it all back up
                    Else
                        tempObjText = ComponentData.ScenarioMgr.BuildJctScenarioData(1, ObjText, tempObjText, "")   'build it all back up
                    End If
                End If
                ' The scenario entry is marked handled even when it was DELETED. Without this, the
                ' second loop would treat a deleted object as scenario-only and add it back.
                tempIntegerList.Item(k) = -1
            Else    'this is a parent object which was not in the workspace when the scenario was created
                tempObjText = ObjText
            End If
            ' An empty result is neither counted nor stored.
            If Not String.IsNullOrEmpty(tempObjText) Then
                tempNumJcts += 1
                If ConvertingData Then
                    ' In conversion the slot is found by the object's tag in the total list, so
                    ' the order follows the existing type list rather than the parent order. The
                    ' junction type is kept in step with the data.
                    j = FindObjIndexInScenarioList(1, GetObjTag(1, tempObjText), 1, False)
                    mvarScenarioJctDataTotal(j) = tempObjText
                    mvarScenarioJctTypeTotal(j) = GetObjJctType(tempObjText)
                Else
                    mvarScenarioJctDataTotal.Add(tempObjText)
                End If
            End If

        Next i

        'now go throught the rest of the list and add the objects which are not in the parent, but are in the scenario
        'Search using "tempIntegerlist" which should equal 0 for unhandled junctions:
        For i = 1 To NumScenarioJcts
            Application.DoEvents()
            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Sub
            End If
            If PreventStatusUpdates = False Then FORMMDI.displayStatus("Set Full Data Strings - Scenario: " & ScenarioNum & " of " & ComponentData.ScenarioMgr.NumScenarios & " Jct: " & i)
            ' A 0 here means no parent object matched this scenario entry, so the object exists
            ' only in the scenario.
            If tempIntegerList(i - 1) = 0 Then
                tempNumJcts += 1
                If ConvertingData Then
                    'this is more difficult, as the full string has already been built.
                    'BuildJctScenarioData was built to work with a full parent, so we will adjust here to build it up using the same string
                    '   Just tweak it so that the parent string is an empty string, which should not fill in a blank string

                    tempObjText = mvarScenarioJctDataList.Item(i - 1)
                    ' ObjText still holds the last parent string from the loop above. It is
                    ' cleared so the builder has no parent to fill fields from.
                    ObjText = ""
                    If OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 4 Then
                        tempObjText = ImpulseImport.BuildJctScenarioDataFromImpulse(4, ObjText, tempObjText, OrigFileVer)
                    Else
                        tempObjText = ComponentData.ScenarioMgr.BuildJctScenarioData(4, ObjText, tempObjText, "")
                    End If
                    j = FindObjIndexInScenarioList(1, GetObjTag(1, tempObjText), 1, False)
                    mvarScenarioJctDataTotal(j) = tempObjText
                    mvarScenarioJctTypeTotal(j) = GetObjJctType(tempObjText)
                Else
                    ' Outside conversion the scenario string is added exactly as stored.
                    mvarScenarioJctDataTotal.Add(mvarScenarioJctDataList.Item(i - 1))
                End If
            End If
        Next i

        'now do the same for Pipes
        tempIntegerList = New List(Of Integer)
        ResetDoneFlag(tempIntegerList, NumScenarioPipes)

        tempNumPipes = 0
        If ConvertingData Then
            ' Same padding as for junctions. Pipes keep no type list, so only the data slot is
            ' written.
            EnsureStringListCount(mvarScenarioPipeDataTotal, mvarScenarioPipeTagsTotal.Count, False)
        Else
            mvarScenarioPipeDataTotal.Clear()
        End If

        For i = 1 To ComponentData.ScenarioMgr.NumParentPipes
            Application.DoEvents()
            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Sub
            End If
            If PreventStatusUpdates = False Then FORMMDI.displayStatus("Set Full Data Strings - Scenario: " & ScenarioNum & " of " & ComponentData.ScenarioMgr.NumScenarios & " Pipe: " & i)

            ComponentData.ScenarioMgr.GetParentPipeInfo(i, OriginalNumber, ObjText)

            'try to find this object in the scenario.
            k = FindObjIndexInScenarioList(2, OriginalNumber, 0, False)
            If k > -1 Then
                tempObjText = mvarScenarioPipeDataList.Item(k)
                If tempObjText.StartsWith("DELETED") Then
                    tempObjText = ""
                Else
                    'build the new object with with the available scenario data
                    If OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 4 Then
                        tempObjText = ImpulseImport.BuildPipeScenarioDataFromImpulse(1, ObjText, tempObjText, OrigFileVer)   'build it all back up
                    Else
                        tempObjText = ComponentData.ScenarioMgr.BuildPipeScenarioData(1, ObjText, tempObjText, "", ConvertingData, OrigFileAppNum, OrigFileVer)   'build it all back up
                    End If
                End If
                ' Marked even when DELETED, for the same reason as the junction loop.
                tempIntegerList.Item(k) = -1
            Else    'this pipe was not in the scenario, so the new data needed fills entirely from parent..
                tempObjText = ObjText
            End If
            If Not String.IsNullOrEmpty(tempObjText) Then
                tempNumPipes += 1
                If ConvertingData Then
                    j = FindObjIndexInScenarioList(2, GetObjTag(2, tempObjText), 1, False)
                    mvarScenarioPipeDataTotal(j) = tempObjText
                Else
                    mvarScenarioPipeDataTotal.Add(tempObjText)
                End If
            End If

        Next i

        'now go throught the rest of the list and add the objects which are not in the parent, but are in the scenario
        'Search using "tempIntegerlist" which should equal 0 for unhandled pipes:
        For i = 1 To NumScenarioPipes
            Application.DoEvents()
            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Sub
            End If
            If PreventStatusUpdates = False Then FORMMDI.displayStatus("Set Full Data Strings - Scenario: " & ScenarioNum & " of " & ComponentData.ScenarioMgr.NumScenarios & " Pipe: " & i)
            If tempIntegerList(i - 1) = 0 Then
                tempNumPipes += 1
                If ConvertingData Then
                    'this is more difficult, as the full string has already been built.
                    'BuildPipeScenarioData was built to work with a full parent, so we will adjust here to build it up using the same string
                    '   Just tweak it so that the parent string is an empty string, which should not fill in a blank string

                    tempObjText = mvarScenarioPipeDataList.Item(i - 1)
                    ObjText = ""
                    If OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 4 Then
                        tempObjText = ImpulseImport.BuildPipeScenarioDataFromImpulse(4, ObjText, tempObjText, OrigFileVer)
                    Else
                        ' During a layers import, scenario-only pipes go through the same builder
                        ' mode as merged pipes, even with an empty parent string.
                        If LayersImportInProgress Then
                            tempObjText = ComponentData.ScenarioMgr.BuildPipeScenarioData(1, ObjText, tempObjText, "", ConvertingData, OrigFileAppNum, OrigFileVer)
                        Else
                            tempObjText = ComponentData.ScenarioMgr.BuildPipeScenarioData(4, ObjText, tempObjText, "", ConvertingData, OrigFileAppNum, OrigFileVer)
                        End If
                    End If
                    j = FindObjIndexInScenarioList(2, GetObjTag(2, tempObjText), 1, False)
                    mvarScenarioPipeDataTotal(j) = tempObjText
                Else
                    mvarScenarioPipeDataTotal.Add(mvarScenarioPipeDataList.Item(i - 1))
                End If
            End If
        Next i
    End Sub

End Class
