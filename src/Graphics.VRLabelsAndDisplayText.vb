Option Compare Text
Option Strict Off
Option Explicit On

Imports Northwoods.Go
Imports RENVEVIA

Partial Module Graphics

    ''' <summary>
    ''' Builds report-diagram label text for every pipe or every junction. ShowOnVR bits are 1 for
    ''' number, 2 for name and 4 for output values. Force-set splitting by ForceOutputListIndex
    ''' applies to pipes only.
    ''' </summary>
    Private Sub MakeAllVRLabels(ByVal isPipe As Boolean, ByRef ScaleRatio As Single, ByRef UseColor As Integer, ObjParamIDsOutputList As List(Of Dictionary(Of Integer, Dictionary(Of Integer, String))), Optional ForceOutputListIndex As Integer = -1)
        ' Errors are swallowed only in EXE mode; otherwise a failure here, such as a missing
        ' force-set key, reaches the caller.
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        Dim index As Integer
        Dim iEnd As Integer
        Dim LabelStrings As List(Of String)
        Dim FlagText As String
        Dim LabelText As String
        Dim SelectorVal As Integer
        Dim temp As Integer
        Dim ParamIDsDict As Dictionary(Of Integer, Dictionary(Of Integer, String))

        If isPipe Then
            iEnd = MaxPipeIndex
            For i = 1 To iEnd
                'First Get all Params into LabelStrings
                LabelStrings = New List(Of String)
                FlagText = ""
                'In the original Master, this code (from Master) was an error, as the label was being cleared when solved. 
                ' VRLabel section did not test for solve condition, so label was never updated until solve. Now display values on VR doesn't use LBL_ObjText.
                index = PipeObj(i).VRIndex
                ' A pipe without a report label is skipped; the pipes after it are still
                ' labelled.
                If index < 0 Then Continue For
                FORMVisual.LBL_ObjText(index).Text = ""

                'Name and/or Number
                SelectorVal = 1 ' way of isolating the bit we need - ShowNumber Bit = 1
                temp = PipeObj(i).ShowOnVR
                If CommonNumbers.GetBit(SelectorVal, temp) = 1 Then LabelStrings.Add("P" & PipeObj(i).Number)
                SelectorVal = 2  ' Show Name Bit = 2
                temp = PipeObj(i).ShowOnVR
                If CommonNumbers.GetBit(SelectorVal, temp) = 1 Then LabelStrings.Add(PipeObj(i).Name)

                ' Flags are built only when number or name is shown, so an object showing neither
                ' gets no symbol even if closed.
                If VisualOutput.UseClosedSymbols = True And LabelStrings.Count > 0 Then If PipeObj(i).SpecialCondition = 1 Then FlagText = WorkspacePref.ClosedJctSymbol.ToString.Trim
                'Update link FlagText
                If (VisualOutput.ShowWkspcSymbols And (LabelStrings.Count > 0)) Then
                    'This is not on the worksheet, but in order for it to show up fluidly in VR view?
                    If PipeObj(i).PipeLossString <> "" Then
                        FlagText = FlagText & WorkspacePref.PipeFittingSymbol.ToString.Trim
                    Else
                        If (PipeObj(i).PipeTotalEquivLengthFeet > 0) Then
                            FlagText = FlagText & WorkspacePref.PipeFittingSymbol.ToString.Trim
                        End If
                    End If
                    If (PipeObj(i).IsGSCVariable) Then FlagText = FlagText & WorkspacePref.GSCVariable.ToString.Trim
                    If (PipeObj(i).IsGSCGoal) Then FlagText = FlagText & WorkspacePref.GSCGoal.ToString.Trim
                End If

                'Master
                SelectorVal = 4  'Force - not made
                temp = PipeObj(i).ShowOnVR

                Dim forceListCount As Integer
                ' Output values and force sets are left off while animating, leaving only number,
                ' name and symbols.
                If (CommonNumbers.GetBit(SelectorVal, temp) = 1) And (Not VisualOutput.AnimateOn) Then
                    forceListCount = 0
                    'Below sets for each solve which can be multiple set by user for labels on VR
                    'but if here not forced, then ForceOutputListIndex = -1
                    For Each ParamIDsDict In ObjParamIDsOutputList

                        ' Only the list entry at ForceOutputListIndex is split into force sets,
                        ' and every other entry is appended as plain lines. With the default of -1
                        ' no entry matches.
                        If forceListCount = ForceOutputListIndex Then
                            Dim forceList As New Dictionary(Of Integer, List(Of String))
                            Dim paramname As String
                            Dim forceindex As Integer

                            Dim isFirstForce As Boolean = True
                            For Each ParamID As Integer In ParamIDsDict.Keys
                                'Each input/output. If more than one is assigned as force, then more than one input/output key will be added
                                'IE. Init - Pipe 8, 7 for example

                                'Is the ObjParamIDsOutputList all the Input/Output ID for all objetcs
                                'Per Scenario or per solve?
                                If ParamIDsDict(ParamID).ContainsKey(i) Then
                                    'If pipe exists in output list
                                    Dim Arr() As String = ParamIDsDict(ParamID).Item(i).Split("|")
                                    ' A forced parameter arrives as "Name=v1|v2|...", one value
                                    ' per force set. "Flow=10|12" gives "Flow=10" in set 0 and
                                    ' "Flow=12" in set 1.
                                    If Arr.Length > 1 Then
                                        'Output with muliple sets that were forced sent ot via GetOutputData as xx|xx
                                        'xx|xx will be Force 1 and xx will be Force 2, etc.
                                        paramname = Arr(0).Split("=")(0) & "="
                                        Arr(0) = Arr(0).Split("=")(1)
                                        ' Later parameters only append to the sets created here,
                                        ' so each must carry the same number of values as the
                                        ' first multi-value parameter.
                                        If forceList.Count = 0 Then
                                            'forceList index (key, which input/output) position in the string list
                                            For forceindex = 0 To Arr.Length - 1
                                                forceList.Add(forceindex, New List(Of String))
                                                'Add forces for this particular object. Now add all the selected input/outputs for forcindex.
                                                forceList(forceindex).Add(paramname & Arr(forceindex))
                                            Next forceindex
                                        Else
                                            'Add forces for this particular object. Now add all the selected input/outputs for forcindex.
                                            For forceindex = 0 To Arr.Length - 1
                                                forceList(forceindex).Add(paramname & Arr(forceindex))
                                            Next forceindex
                                        End If
                                    Else
                                        ' A single value goes into set 0 only, so other force sets
                                        ' never show it.
                                        If forceList.Count = 0 Then
                                            forceList.Add(0, New List(Of String))
                                            forceList(0).Add(ParamIDsDict(ParamID).Item(i))
                                        Else
                                            'Add forces for this particular object. Now add all the selected input/outputs for forcindex.
                                            forceList(0).Add(ParamIDsDict(ParamID).Item(i))
                                        End If
                                    End If
                                End If
                            Next ParamID
                            'process forces for each object
                            For Each Force As KeyValuePair(Of Integer, List(Of String)) In forceList
                                ' A separator goes in only when at least two lines already exist,
                                ' so a label showing just the number gets none before the first
                                ' set.
                                If LabelStrings.Count > 1 Then LabelStrings.Add("----------")
                                ' Set headers count from 1, so key 0 shows as "P12 - Force Set
                                ' #1".
                                LabelStrings.Add("P" & PipeObj(i).Number & " - Force Set #" & (Force.Key + 1))
                                For Each Output As String In Force.Value
                                    LabelStrings.Add(Output)
                                Next Output
                            Next Force
                        Else
                            For Each ParamID As Integer In ParamIDsDict.Keys
                                If ParamIDsDict(ParamID).ContainsKey(i) Then LabelStrings.Add(ParamIDsDict(ParamID).Item(i))
                            Next
                        End If
                        forceListCount = forceListCount + 1
                    Next ParamIDsDict
                End If

                ' Set on every pass, including when empty, so a flag from an earlier pass never
                ' lingers.
                FORMVisual.LBL_ObjText(index).SCLabelText = FlagText
                FORMVisual.LBL_ObjText(index).SCLabelColor = WorkspacePref.ClosedJctColor
                If LabelStrings.Count > 0 Then
                    ' The third argument 1 marks a pipe label; the junction branch passes 2.
                    FormatObjLabel(FORMVisual.LBL_ObjText(index), ScaleRatio, 1)
                    For Each LabelText In LabelStrings
                        ' Every line, the last one included, ends in a newline.
                        FORMVisual.LBL_ObjText(index).Text &= LabelText & vbNewLine
                    Next LabelText
                End If
                ' Placement runs only for labels with content, but the colour below is applied
                ' either way.
                If LabelStrings.Count > 0 Then SetPipeVRLabelLocation(i, ScaleRatio)
                If UseColor <> 0 Then FORMVisual.LBL_ObjText(index).TextColor = GetColorMapColor(i, isPipe)
            Next
        Else
            iEnd = MaxJctIndex
            For i = 1 To iEnd
                'First Get all Params into LabelStrings
                LabelStrings = New List(Of String)
                FlagText = ""
                index = JctObj(i).VRIndex
                ' As for pipes, a junction without a report label is skipped.
                If index < 0 Then Continue For
                FORMVisual.LBL_ObjText(index).Text = ""

                'Name and/or Number
                SelectorVal = 1
                temp = JctObj(i).ShowOnVR
                If CommonNumbers.GetBit(SelectorVal, temp) = 1 Then LabelStrings.Add("J" & JctObj(i).Number)
                SelectorVal = 2
                temp = JctObj(i).ShowOnVR
                If CommonNumbers.GetBit(SelectorVal, temp) = 1 Then
                    LabelStrings.Add(JctObj(i).FirstNameLine)
                    If JctObj(i).SecondNameLine <> "" Then
                        LabelStrings.Add(JctObj(i).SecondNameLine)
                    End If
                End If

                If VisualOutput.UseClosedSymbols = True And LabelStrings.Count > 0 Then
                    ' Junctions count as closed for special conditions 1, 2 and 6; pipes count
                    ' only for 1.
                    If JctObj(i).SpecialCondition = 1 Or JctObj(i).SpecialCondition = 2 Or JctObj(i).SpecialCondition = 6 Then
                        FlagText = WorkspacePref.ClosedJctSymbol.ToString.Trim
                    End If
                End If
                If (VisualOutput.ShowWkspcSymbols And (LabelStrings.Count > 0)) Then
                    If (JctObj(i).IsGSCVariable) Then FlagText = FlagText & WorkspacePref.GSCVariable.ToString.Trim
                    If (JctObj(i).IsGSCGoal) Then FlagText = FlagText & WorkspacePref.GSCGoal.ToString.Trim
                End If

                'Master
                SelectorVal = 4  'Force - not made
                temp = JctObj(i).ShowOnVR

                ' Junctions have no force-set splitting: every list entry is appended flat,
                ' whatever ForceOutputListIndex is.
                If (CommonNumbers.GetBit(SelectorVal, temp) = 1) And (Not VisualOutput.AnimateOn) Then
                    For Each ParamIDsDict In ObjParamIDsOutputList
                        For Each ParamID As Integer In ParamIDsDict.Keys
                            If ParamIDsDict(ParamID).ContainsKey(i) Then LabelStrings.Add(ParamIDsDict(ParamID).Item(i))
                        Next
                    Next ParamIDsDict
                End If
                FORMVisual.LBL_ObjText(index).SCLabelText = FlagText
                FORMVisual.LBL_ObjText(index).SCLabelColor = WorkspacePref.ClosedJctColor
                If LabelStrings.Count > 0 Then
                    FormatObjLabel(FORMVisual.LBL_ObjText(index), ScaleRatio, 2)
                    For Each LabelText In LabelStrings
                        FORMVisual.LBL_ObjText(index).Text &= LabelText & vbNewLine
                    Next LabelText
                End If
                ' Unlike pipes, placement runs even when the label is empty.
                SetJctVRLabelLocation(i)
            Next
        End If
    End Sub

    Private Sub SetJctVRLabelLocation(ByVal JctIndex As Integer)
        With JctObj(JctIndex)
            ' A coordinate below -999990 marks a location never set, and once set it is not
            ' recomputed here. With a workspace default location nothing is stored, so the check
            ' passes again on the next call.
            If .VRLabelX < -999990 Then
                'Not yet set, so order
                If .WSLabelDefaultLocation Then
                    'Use previous default location
                    'if workspace labels not visible, use workspace location + offsets
                Else
                    ' Without a workspace default location, the report label starts at the
                    ' workspace label's offsets.
                    .VRLabelY = .LabelY
                    .VRLabelX = .LabelX
                End If
                Dim LabelX As Single
                Dim LabelY As Single
                LabelX = .AbsoluteLabelX_VR
                LabelY = .AbsoluteLabelY_VR
                If LabelX < 0 Then LabelX = 0
                If LabelY < 0 Then LabelY = 0
            End If
        End With
    End Sub

    Private Sub SetPipeVRLabelLocation(ByVal PipeIndex As Integer, ByVal ScaleRatio As Single)
        Dim AngleRad As Single
        Dim LabelX As Single
        Dim LabelY As Single
        Dim LineLabelOffset As Single
        Dim SinTheta As Single
        Dim LabelXOffset As Single, PipeEndX As Single
        Dim LabelYOffset As Single, PipeEndY As Single
        Dim OffsetDiff As Single

        With PipeObj(PipeIndex)
            ' The same sentinel applies: a pipe label is placed only once.
            If .VRLabelX < -999990 Then
                'Not yet set, so order
                'set default location
                LineLabelOffset *= ScaleRatio
                ' Horizontal and vertical are tested first so the slope division never has a zero
                ' denominator. Identical end points count as horizontal.
                If .Ywksp(1) = .PointEnd.Y Then
                    'horixzontal
                    AngleRad = 0
                    SinTheta = 0
                ElseIf .Xwksp(1) = .PointEnd.X Then
                    'vertical
                    AngleRad = PI / 2
                    SinTheta = PI / 4
                Else
                    ' Taking the absolute slope keeps the angle between 0 and PI/2 whatever the
                    ' pipe direction.
                    AngleRad = Math.Atan(Math.Abs((.Ywksp(1) - .PointEnd.Y) / (.Xwksp(1) - .PointEnd.X)))
                End If
                OffsetDiff = LabelYOffset - LabelXOffset

                ' Pipes with more than two vertices are placed from their centre, not from the end
                ' segment.
                If .NumVerticies > 2 Then
                    PipeEndX = .XCenter
                    LabelYOffset = .YCenter
                    LabelX = .AbsoluteLabelX
                    LabelY = .AbsoluteLabelY
                Else
                    If (.Xwksp(1) < .PointEnd.X) And (.Ywksp(1) < .PointEnd.Y) Then
                        'Upstream of JCT in Workspace is on left, label placement - to left of the JCT
                        'offset by one half label height and length
                        PipeEndX = .AbsoluteLabelX * ScaleRatio
                        ' PI/12 is 15 degrees; steeper pipes drop the angle correction.
                        If AngleRad > PI / 12 Then
                            'vertical or near vertical, so increase Margin for OffsetDiff over vertical
                            LabelX = PipeEndX
                        Else
                            ' At 15 degrees, 1.41 * sin gives 0.365, so the shift is 0.635 of half
                            ' the offset. At 0 degrees it is the full half.
                            LabelX = PipeEndX - (1 - 1.41 * Math.Sin(AngleRad)) * LineLabelOffset / 2
                            LabelY = LabelY - 1.41 * Math.Sin(AngleRad) * OffsetDiff
                        End If
                    ElseIf (.Xwksp(1) > .PointEnd.X) And (.Ywksp(1) > .PointEnd.Y) Then
                        'Upstream of JCT is on right, label placement - to right of JCT
                        'offset by one half label height and length
                        PipeEndX = .AbsoluteLabelX * ScaleRatio
                        LabelX = PipeEndX
                        If AngleRad > PI / 12 Then
                            'vertical or near vertical, so increase Margin for OffsetDiff over vertical
                            LabelX = PipeEndX
                        Else
                            LabelX = PipeEndX - (1 - 1.41 * Math.Sin(AngleRad)) * LineLabelOffset / 2
                            LabelY = LabelY - 1.41 * Math.Sin(AngleRad) * OffsetDiff
                        End If
                    ElseIf (.Xwksp(1) < .PointEnd.X) And (.Ywksp(1) > .PointEnd.Y) Then

                        If AngleRad > PI / 12 Then
                            'vertical or near vertical, so increase Margin for OffsetDiff over vertical
                            LabelX = PipeEndX - LineLabelOffset
                        Else
                            LabelX = PipeEndX - (1 - 1.41 * Math.Sin(AngleRad)) * LineLabelOffset / 2
                            LabelY = LabelY - 1.41 * Math.Sin(AngleRad) * OffsetDiff
                        End If
                    ElseIf (.Xwksp(1) > .PointEnd.X) And (.Ywksp(1) < .PointEnd.Y) Then
                        'JCT is above upstream of JCT, label placement - to left of JCT
                        'offset by one half label height and length
                        If AngleRad > PI / 12 Then
                            'vertical or near vertical, so increase Margin for OffsetDiff over vertical
                            LabelX = PipeEndX - LineLabelOffset
                        Else
                            LabelX = PipeEndX - (1 - 1.41 * Math.Sin(AngleRad)) * LineLabelOffset / 2
                            LabelY = LabelY - 1.41 * Math.Sin(AngleRad) * OffsetDiff
                        End If
                    ElseIf (.Ywksp(1) = .PointEnd.Y) Then
                        'horizontal JCT line
                        PipeEndX = .AbsoluteLabelX * ScaleRatio
                        LabelX = PipeEndX - LineLabelOffset / 2
                    Else
                        'otherwise ASSume data entered in workspace error, calculation error
                        'show on site
                        PipeEndX = .AbsoluteLabelX * ScaleRatio
                        LabelX = PipeEndX
                    End If
                End If
                ' Clamped so the absolute position is never negative before it becomes an offset.
                If LabelX < 0 Then LabelX = 0
                If LabelY < 0 Then LabelY = 0
                ' Stored as offsets, X relative to PipeEndX and Y relative to LabelYOffset, not as
                ' absolute coordinates.
                .VRLabelX = LabelX - PipeEndX
                .VRLabelY = LabelY - LabelYOffset
            End If
        End With
    End Sub

    ''' <summary>
    ''' For all layer on the Chart Parameters Layer by Layer Tree, generate their time series data if required
    ''' </summary>
    ''' <param name="TimeStep">Specific index for a time step in a transient solve</param>
    ''' <remarks></remarks>
    Friend Sub GenerateAllSelectedDisplayTextValues(Optional ByVal TimeStep As Integer = -1, Optional ByVal ObjType As objtypesEnum = objtypesEnum.objtypeBoth)

        ' If we are calling from a link in transient init mode where data has not been populated, set time step to -1
        If TimeStep <> -1 And Not XTSEnabled Then
            ' Without XTS there are no per-step values, so any time step falls back to -1.
            TimeStep = -1
        End If

        'Make sure we have data for the current scenario, otherwise we don't need to do the process
        'This code will only execute for Xts and maybe some other stuff
        If ScenarioMgr Is Nothing OrElse ScenarioMgr.CurrentNumber = 0 Then
            ' Dont clear anything for this extended if
            Exit Sub
        End If

        ' The transient file is opened only when output exists, and Master/Scenario files are
        ' closed first so both are not held open at once.
        If OutputData.IsThereOutput <> 0 AndAlso Not TransOutFile.FileIsOpen Then
            'If there is output, and the file is closed, close any Master/Scenario output files. Let's not keep them open if we are going to look at the time series data
            CloseMSOutputFiles()

            'Open the transient output file
            TransOutFile.OpenFile(False, -1, False, False)
        End If

        ' With Option Strict Off this And is bitwise. True (-1) And 2 gives 2, which reads as
        ' True, so any nonzero output flag counts.
        Dim DisplaySpecificData As Boolean = IsCurrentScenarioOutputDisplayed() And OutputData.IsThereOutput

        ' The empty filter returns every layer, and layers are processed in layersort order.
        Dim LayerRows() As DataRow = WorkspaceLayersDS.Layer.Select("", "layersort asc")
        Dim iLayer As Integer = 0

        While iLayer < LayerRows.Length
            Dim LayerRow As Workspace_Layers_DS.LayerRow = CType(LayerRows(iLayer), Workspace_Layers_DS.LayerRow)
            Dim LayerId As Integer = LayerRow.LayerID

            ' Only Generate for layers on, and have at least one param dispplayed checked? - we will check this in
            ' GenerateAllSelectedDisplayTextForSinglePipe and GenerateAllSelectedDisplayTextForSingleJct
            If ObjType = objtypesEnum.objtypeBoth OrElse ObjType = objtypesEnum.objtypePipe Then
                ' ReDim without Preserve clears these for every layer, hidden ones too. Sizing by
                ' MaxPipeIndex gives MaxPipeIndex + 1 slots, so 1-based indices fit.
                ReDim LayerPipeStrArray(MaxPipeIndex)
                ReDim LayerPipeIndexArray(MaxPipeIndex)
                ReDim LayerPipeDataArray(MaxPipeIndex)
            End If
            If ObjType = objtypesEnum.objtypeBoth OrElse ObjType = objtypesEnum.objtypeJct Then
                ReDim LayerJctStrArray(MaxJctIndex)
                ReDim LayerJctIndexArray(MaxJctIndex)
                ReDim LayerJctDataArray(MaxJctIndex)
            End If
            ' Only visible layers of category 0 get text.
            If LayerRow.LayerCategory = 0 And LayerRow.LayerVisible Then

                If DisplayTextSpecByLayer.ContainsKey(LayerId) Then
                    ' Either we are working with pipes or with junctions
                    If ObjType = objtypesEnum.objtypeBoth OrElse ObjType = objtypesEnum.objtypePipe Then
                        For Each PipeKVP As KeyValuePair(Of Integer, ObjectDisplayText) In DisplayTextSpecByLayer(LayerId).AppliedPipeTags
                            ' Tags absent from the current scenario are skipped and keep whatever
                            ' texts they held before.
                            If Not PipeTagRegister.IsTagInCurrentScenario(PipeKVP.Value.ObjTag) Then
                                ' If the pipe does not exist in the new scenario, do not generate the time series data
                                Continue For
                            End If
                            PipeKVP.Value.DisplayTexts.Clear()

                            GenerateAllSelectedDisplayTextForSinglePipe(DisplayTextSpecByLayer(LayerId).PipeParameterCombinations, PipeKVP.Value, TimeStep, True,
                                                                        True,
                                                                        DisplaySpecificData)

                        Next PipeKVP
                    End If

                    If ObjType = objtypesEnum.objtypeBoth OrElse ObjType = objtypesEnum.objtypeJct Then
                        For Each JctKVP As KeyValuePair(Of Integer, ObjectDisplayText) In DisplayTextSpecByLayer(LayerId).AppliedJctTags
                            If Not JctTagRegister.IsTagInCurrentScenario(JctKVP.Value.ObjTag) Then
                                ' If the JCT does not exist in the new scenario, do not generate the time series data
                                Continue For
                            End If
                            JctKVP.Value.DisplayTexts.Clear()

                            GenerateAllSelectedDisplayTextForSingleJct(DisplayTextSpecByLayer(LayerId).JunctionParameterCombinations, JctKVP.Value, TimeStep,
                                                                       True, True,
                                                                       DisplaySpecificData)

                        Next JctKVP
                    End If
                End If
            End If
            iLayer += 1
        End While

        ' The transient file is closed whenever it is open at the end, even if it was already open
        ' on entry.
        If TransOutFile.FileIsOpen Then
            'If we opened the file in here, close it.
            CloseMSOutputFiles()
            TransOutFile.CloseFile(False)
        End If

        DetermineWorkspaceXTSSliderVisibility()

    End Sub

    ''' <summary>
    ''' Returns True only for the seven transient parameter groups and False for any other group.
    ''' </summary>
    Friend Function IsParamGroupTransient(ByVal ParamGroup As OutputParamGroupEnum) As Boolean
        Select Case ParamGroup
            Case OutputParamGroupEnum.paramGroupJctTransient, _
                 OutputParamGroupEnum.paramGroupPipeTransient, _
                 OutputParamGroupEnum.paramGroupPmpTransient, _
                 OutputParamGroupEnum.paramGroupHexTransient, _
                 OutputParamGroupEnum.paramGroupValveTransient, _
                 OutputParamGroupEnum.paramGroupSlurryTransient, _
                 OutputParamGroupEnum.paramGroupTankTransient
                Return True
            Case Else
                Return False
        End Select
    End Function

End Module
