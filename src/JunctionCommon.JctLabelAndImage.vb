' Builds a junction's diagram label text and the separate special-condition symbol text, then
' styles, places and redraws the label. The label text comes from one of three sources, checked in
' order: the active scenario comparison layer, the active design alert layer, or the visible
' object layers' display texts (or just the number in simplified view). For transient alert
' values, the label converts the raw value from solver units into the alert's own units before
' formatting it. Smaller routines resize the junction image around its center, split the name into
' two lines, build a short number label with flow symbols, and map a pipe to its connection slot.
Option Strict Off
Option Explicit On

Imports Northwoods.Go
Partial Friend Class JunctionCommon
    ''' <summary>
    ''' Set by SplitJctName: the trimmed name alone, or its two halves split at the space nearest
    ''' the middle when the name has 11 or more characters.
    ''' </summary>
    Public FirstNameLine As String
    Public SecondNameLine As String
    ''' <summary>
    ''' When this is 1 during a transient analysis with transient data, the symbol label gets the
    ''' transient special-condition symbol instead of the transient-exists symbol.
    ''' </summary>
    Public TransientSpecialCondition As Integer

    ''' <summary>
    ''' Passing False skips only the final realignment to the preferred default spot; text, symbols,
    ''' color and font are still refreshed.
    ''' </summary>
    Public Sub UpdateJctLabel(Optional ByRef [UpdateLocation] As Boolean = True)
        '******************************************************************************************************
        '   Routine: UpdateJctLabel
        '   Description: Updates the junction label according to workspace preference.
        '*******************************************************************************************************
        Dim FormattedText As String
        ' Suffix appended to every label that reaches the common formatting step, for example "
        ' (57)" when developer index printing is checked outside EXE mode.
        Dim strJctLabelText As String = ""
        If Not EXE_Mode Then
            If FORMMenus.TB_DEVELOPER_PRINTINDEXES.Checked Then
                strJctLabelText = " (" & JctIndex.ToString & ")"
            End If
        End If

        ' Remembers each parameter combination already placed, so a parameter shown by several
        ' layers appears once, with the text from the first layer in layersort order.
        Dim ParamCombsUsed As New List(Of ParameterCombination)
        Dim SymbolApplied As Boolean = False
        Dim LabelText As String = ""
        Dim ScenarioComparisonLayerID As Integer = FORMMDI.WorkspaceLayers.CurrentScenarioComparisonLayerID()
        Dim DesignAlertLayerID As Integer = FORMMDI.WorkspaceLayers.CurrentDesignAlertLayerID()
        ' A scenario comparison layer takes priority over a design alert layer, and both are
        ' ignored in simplified view.
        If (ScenarioComparisonLayerID > -1 AndAlso
            ScenarioComparisonSpecByLayer.ContainsKey(ScenarioComparisonLayerID)) And
            Not LayersUseSimplifiedView Then
            Dim cscl = ScenarioComparisonSpecByLayer(ScenarioComparisonLayerID)

            ' Differences are (re)computed when the spec asks for a reload or has no entry for
            ' this junction yet; the lookup on the following lines needs that entry.
            If cscl.ReloadDifferences OrElse Not cscl.JctDifferencesPerObject.ContainsKey(Me.Number) Then
                cscl.ApplyColors()
            End If
            ' If a reload is still pending, the label is left as it was and none of the symbol,
            ' color, font or position updates below run.
            If cscl.ReloadDifferences Then
                Return
            End If

            Dim jctName As String = "J" & CStr(Me.Number)
            ' A junction added relative to the compared scenario is labelled like "J12 (+)" and
            ' returns early.
            If cscl.AddedJctTags.Contains(Me.Number) Then
                Me.LabelText = jctName & " (+)"
                Return
            End If

            ' With no differences the label is just the name, such as "J12", again returning
            ' early.
            If cscl.JctDifferencesPerObject(Me.Number).Count = 0 Then
                Me.LabelText = jctName
                Return
            Else
                ' The count is pluralised, so 1 gives "Difference" and 3 gives "Differences"; this
                ' text goes straight onto Me.LabelText.
                Me.LabelText = jctName & " " & AddParen(cscl.JctDifferencesPerObject(Me.Number).Count & " " &
                    If(cscl.JctDifferencesPerObject(Me.Number).Count = 1, "Difference", "Differences"), False)
                ' When differences are not shown in labels, the count-only label set above is
                ' final and the method returns; otherwise the local LabelText is built and later
                ' replaces Me.LabelText at the common step.
                If cscl.ShowDifferencesInLabels Then
                    Dim curScenarioName, relScenarioName As String
                    curScenarioName = If(cscl.ShowFullScenarioName,
                                 ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath,
                                 ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).Name)
                    ' The compared side is ComparedScenarioIndex for closest-ancestor comparisons
                    ' and RelativeScenarioIndex otherwise, shown as full path or plain name per
                    ' the spec.
                    relScenarioName = If(cscl.ShowFullScenarioName,
                                 ScenarioMgr.Scenario(If(cscl.ComparisonType = ScenarioComparisonType.CompareToClosestAncestor, cscl.ComparedScenarioIndex, cscl.RelativeScenarioIndex)).FullPath,
                                 ScenarioMgr.Scenario(If(cscl.ComparisonType = ScenarioComparisonType.CompareToClosestAncestor, cscl.ComparedScenarioIndex, cscl.RelativeScenarioIndex)).Name)
                    LabelText = Me.LabelText & vbNewLine & curScenarioName & " || " & relScenarioName
                    LabelText = LabelText & vbNewLine & "---------"
                    ' One line per differing attribute, "name - Item1 || Item2", in the same order
                    ' as the scenario header line.
                    For Each attrName In cscl.JctDifferencesPerObject(Me.Number).Keys
                        LabelText = LabelText & vbNewLine
                        LabelText = LabelText & attrName & " - "
                        LabelText = LabelText & (cscl.JctDifferencesPerObject(Me.Number)(attrName).Item1 _
                            & " || " & cscl.JctDifferencesPerObject(Me.Number)(attrName).Item2)
                    Next
                Else
                    Return
                End If
            End If
            cscl = Nothing
        ElseIf (DesignAlertLayerID > -1 AndAlso
            DesignAlertSpecByLayer.ContainsKey(DesignAlertLayerID)) And
            Not LayersUseSimplifiedView Then
            ' With object numbers turned off, the label holds only the violation text, or is empty
            ' if nothing violates.
            If DesignAlertSpecByLayer(DesignAlertLayerID).ShowObjNumbers Then
                LabelText = LabelText & "J" & CStr(Me.Number)
            End If
            Dim NumViolations As Integer = 0
            Dim ValueLabelText As String = ""
            Dim HasSteadyCheck As Boolean = False
            ' Alert results are skipped when waterhammer transient output exists but the alerts
            ' were changed after that run, so the label shows no violations.
            If Not ((OutputData.IsThereOutput AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) And
                DesignAlertMgr.WasModifiedSinceLastRun) Then
                For Each ID In DesignAlertSpecByLayer(DesignAlertLayerID).DesignAlertSelectedIDs
                    ' An index of 0 from the set lookup is treated as "no such set" and skipped.
                    Dim i As Integer = DesignAlertMgr.GetDAIndexFromSetID(ID)
                    If i = 0 Then
                        Continue For
                    End If
                    ' Pipe alert sets are skipped here; only the first parameter of each remaining
                    ' set is examined.
                    If DesignAlertMgr.DesignAlertSet(i).DASetObjType = objtypesEnum.objtypePipe Then
                        Continue For
                    End If
                    If DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).DAHitStatusDict.ContainsKey(Me.Number) Then
                        HasSteadyCheck = True
                        ' A set counts once whether it violates in steady state, in the transient,
                        ' or in both.
                        If DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).DAHitStatusDict(Me.Number).DAHitStatus OrElse
                            DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).DAHitStatusDict(Me.Number).DAHitTimeStep > -1 Then
                            NumViolations += 1
                            ' Single.MinValue marks "no steady violating value", so only a real
                            ' steady value gets a line; in transient analyses that line is tagged
                            ' "steady".
                            If DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).DAHitStatusDict(Me.Number).SteadyViolatingValue <> Single.MinValue Then
                                ValueLabelText = ValueLabelText & vbNewLine & DesignAlertMgr.DesignAlertSet(i).DASetName &
                                    If(DesignAlertSpecByLayer(DesignAlertLayerID).ShowConditionsInLabels,
                                        " " & AddParen(DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).GetDisplayString, False), "") & ": "
                                Dim TmpDblValue As Single = DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).DAHitStatusDict(Me.Number).SteadyViolatingValue
                                ValueLabelText = ValueLabelText & CommonNumbers.FormattedNumber(TmpDblValue, TmpDblValue, TmpDblValue, GlobalLayerSettings.NumDigits)
                                ValueLabelText = ValueLabelText & " " & DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).Units
                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                    ValueLabelText = ValueLabelText & " " & AddParen("steady", False)
                                End If
                            End If
                        End If
                        ' A transient line reports the value converted to the alert's units and
                        ' its time, computed as step × TimeStepSeconds; for example step 40 at
                        ' 0.05 s gives "at time 2 seconds".
                        If DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).DAHitStatusDict(Me.Number).DAHitTimeStep > -1 Then
                            ValueLabelText = ValueLabelText & vbNewLine & DesignAlertMgr.DesignAlertSet(i).DASetName &
                                If(DesignAlertSpecByLayer(DesignAlertLayerID).ShowConditionsInLabels,
                                    " " & AddParen(DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).GetDisplayString, False), "") & ": "
                            Dim value = GetTransientDAViolatingValueInDAUnits(i, DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).DAHitStatusDict(Me.Number).TransientViolatingValue)
                            ValueLabelText = ValueLabelText & CommonNumbers.FormattedNumber(value, value, value, GlobalLayerSettings.NumDigits)
                            ValueLabelText = ValueLabelText & " " & DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).Units
                            ValueLabelText = ValueLabelText & " " & AddParen("at time " & TransientControl.TimeStepSeconds * DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).DAHitStatusDict(Me.Number).DAHitTimeStep & " seconds", False)
                        End If
                    End If


                Next
            End If
            ' Every entry begins with a line break, so length above 1 means at least one entry;
            ' the first character is dropped before appending after the count, singular for 1 and
            ' plural otherwise.
            If ValueLabelText.Length > 1 Then
                ValueLabelText = ValueLabelText.Substring(1)
                LabelText = LabelText & If(DesignAlertSpecByLayer(DesignAlertLayerID).ShowObjNumbers, " ", "") &
                AddParen(NumViolations & " violation" & If(NumViolations > 1, "s", ""), False) & ValueLabelText
            End If
            Me.LabelText = LabelText
        Else
            'Set the label text according to the current workspace layers.
            If Not LayersUseSimplifiedView Then
                ' Layers are walked in ascending layersort; only visible Objects layers whose
                ' display-text spec has an entry for this junction contribute.
                For Each row In WorkspaceLayersDS.Layer.Select("", "layersort asc")
                    Dim lyrRow As Workspace_Layers_DS.LayerRow = row
                    Dim lyrID As Integer = lyrRow.LayerID
                    If (lyrRow.LayerCategory = WorkspaceLayerCategory.Objects) And lyrRow.LayerVisible Then
                        If Not DisplayTextSpecByLayer.ContainsKey(lyrID) Then
                            Continue For
                        ElseIf Not DisplayTextSpecByLayer(lyrID).AppliedJctTags.ContainsKey(Me.Number) Then
                            Continue For
                        End If
                        Dim objText = DisplayTextSpecByLayer(lyrID).AppliedJctTags(Me.Number)
                        ' Any contributing layer that shows junction symbols turns on the symbol
                        ' label below.
                        If DisplayTextSpecByLayer(lyrID).ShowJctSymbols Then
                            SymbolApplied = True
                        End If
                        For Each txt In objText.DisplayTexts
                            ' Each display text is "combination┴formatted text", and the
                            ' combination part holds three fields separated by "║" used to build
                            ' the ParameterCombination.
                            Dim OutputParamComb() As String = txt.Split("┴")(0).Split("║")
                            Dim FormattedTextForThisLayer As String = txt.Split("┴")(1)
                            Dim NewOPC As New ParameterCombination(OutputParamComb(0), OutputParamComb(1), OutputParamComb(2))
                            If ParamCombsUsed.Contains(NewOPC) Then
                                Continue For
                            Else
                                ParamCombsUsed.Add(NewOPC)
                                ' Special junction parameter 2 is moved to the top of the label;
                                ' all other texts are appended in order, each followed by CrLf,
                                ' and the trailing break is trimmed after the loop.
                                If NewOPC.Group = OutputParamGroupEnum.paramGroupJctSpecial AndAlso NewOPC.ID = 2 Then
                                    LabelText = FormattedTextForThisLayer & ControlChars.CrLf & LabelText
                                Else
                                    LabelText = LabelText & FormattedTextForThisLayer & ControlChars.CrLf
                                End If
                            End If
                        Next
                    End If
                Next
            Else
                ' Simplified view shows only the number, such as "J12", and always enables the
                ' symbol label.
                LabelText = "J" & ToSTR(Me.Number)
                SymbolApplied = True
            End If

            'Remove any newline characters remaining at either end of the string.
            LabelText = LabelText.Trim(vbNewLine.ToCharArray)
        End If


        ' All branches that did not return meet here; the developer index suffix goes last.
        FormattedText = LabelText & strJctLabelText

        Me.LabelText = FormattedText

        ' Symbols are built up in a fixed order: closed symbol (or a space), then transient, then
        ' the two GSC symbols, then the boundary flow symbol; without symbols the text is a single
        ' space.
        If SymbolApplied Then
            Me.GoJunction.AFTLabel.SCLabelColor = WorkspacePref.ClosedJctColor
            ' The closed symbol appears only when the preference is -1 and the junction has a
            ' positive special condition.
            If WorkspacePref.UseClosedSymbols = -1 Then
                If mvarSpecialCondition > 0 Then
                    Me.GoJunction.AFTLabel.SCLabelText = WorkspacePref.ClosedJctSymbol.ToString.Trim
                Else
                    Me.GoJunction.AFTLabel.SCLabelText = " "
                End If
            Else : Me.GoJunction.AFTLabel.SCLabelText = " "
            End If
            ' Transient symbols are added only for the two transient analysis types and only when
            ' this junction has transient data.
            If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or
                    FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) And
                    TransientDataExists() Then
                If TransientSpecialCondition = 1 Then
                    Me.GoJunction.AFTLabel.SCLabelText =
                    Me.GoJunction.AFTLabel.SCLabelText & WorkspacePref.TransientSpecialConditionSymbol.ToString.Trim
                Else
                    Me.GoJunction.AFTLabel.SCLabelText =
                    Me.GoJunction.AFTLabel.SCLabelText & WorkspacePref.TransientExistsSymbol.ToString.Trim
                End If
            End If
            ' The GSC symbols are added only when the preference symbol is not a single space, the
            ' junction is flagged, and GSC access is set to use.
            If WorkspacePref.GSCVariable <> " " And IsGSCVariable And
                    FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then Me.GoJunction.AFTLabel.SCLabelText = Me.GoJunction.AFTLabel.SCLabelText & WorkspacePref.GSCVariable.ToString.Trim
            If WorkspacePref.GSCGoal <> " " And IsGSCGoal And
                    FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then Me.GoJunction.AFTLabel.SCLabelText = Me.GoJunction.AFTLabel.SCLabelText & WorkspacePref.GSCGoal.ToString.Trim
            ' For junction type 1, a positive boundary flow adds the inflow symbol, a negative one
            ' the outflow symbol, and zero adds nothing.
            If JctType = 1 Then
                If mvarInternalType.BoundaryFlow > 0 Then
                    Me.GoJunction.AFTLabel.SCLabelText = Me.GoJunction.AFTLabel.SCLabelText & WorkspacePref.InflowSymbol
                ElseIf mvarInternalType.BoundaryFlow < 0 Then
                    Me.GoJunction.AFTLabel.SCLabelText = Me.GoJunction.AFTLabel.SCLabelText & WorkspacePref.OutflowSymbol
                End If
            End If
        Else
            Me.GoJunction.AFTLabel.SCLabelText = " "
        End If


        ' LabelX and LabelY are offsets from the image's top-left corner, so the label moves with
        ' the junction.
        Me.GoJunction.AFTLabel.Left = Me.LabelX + Me.GoJunction.Image.Left
        Me.GoJunction.AFTLabel.Top = Me.LabelY + Me.GoJunction.Image.Top

        ' The undefined color is used only while object status display is on; otherwise the normal
        ' label color applies.
        If FORMMenus.tb_View_ShowObjectStatus.Pressed And Not Me.Defined Then
            Me.GoJunction.AFTLabel.TextColor = WorkspacePref.UndefinedColor
        Else : Me.GoJunction.AFTLabel.TextColor = WorkspacePref.JctLabelColor
        End If

        ' A junction-specific font overrides the workspace font when one is set.
        If WSLabelFont Is Nothing Then
            Me.GoJunction.AFTLabel.Font = WorkspacePref.WkspFont
        Else : Me.GoJunction.AFTLabel.Font = WSLabelFont
        End If

        If Me.WSLabelDefaultLocation And [UpdateLocation] Then
            ' Locations 0 to 7 go clockwise from top center to top left; any other value keeps the
            ' offset position set above.
            Select Case WorkspacePref.JctLabelLoc
                Case 0
                    Me.GoJunction.AFTAlignLabel(AFTDiagramAlign.TopCenter)
                Case 1
                    Me.GoJunction.AFTAlignLabel(AFTDiagramAlign.TopRight)
                Case 2
                    Me.GoJunction.AFTAlignLabel(AFTDiagramAlign.Right)
                Case 3
                    Me.GoJunction.AFTAlignLabel(AFTDiagramAlign.BottomRight)
                Case 4
                    Me.GoJunction.AFTAlignLabel(AFTDiagramAlign.BottomCenter)
                Case 5
                    Me.GoJunction.AFTAlignLabel(AFTDiagramAlign.BottomLeft)
                Case 6
                    Me.GoJunction.AFTAlignLabel(AFTDiagramAlign.Left)
                Case 7
                    Me.GoJunction.AFTAlignLabel(AFTDiagramAlign.TopLeft)
            End Select
        End If

        ' Forces the views to redraw the label with its new text, symbols and position.
        Me.GoJunction.AFTLabel.InvalidateViews()



    End Sub

    ''' <summary>
    ''' The unit type comes from the output-parameter table for the alert set's object type; cost
    ''' report and unlisted types leave it at 0.
    ''' </summary>
    Private Function GetTransientDAViolatingValueInDAUnits(DAIndex As Integer, ValueInSolverUnits As Single) As Single
        'This routine is used to show a numeric pressure value near 
        'a violating junction as part of a design alert layer.
        'The ValueInSolverUnits should be the violating value of a violating junction pressure.
        'If that pressure is used in a design alert arithmetic or a graphical check for junctions,
        'the unit conversion is unambiguous.
        'But if it is used as a boolean condition for pumps or valves,
        'then the parameter might be converted to decimal on the output forms and other numeric display items.
        'This function will take the parameter from the OutputParams for pumps and valves,
        'check the unit type, and do a generic conversion betwen Arrow solver units and the code specified
        'in the output params methods.

        Dim SolverUnitValue, DAValue As Single

        Dim DAObjType As ComponentData.objtypesEnum = DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType
        Dim DAParameter As Integer = DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Parameter
        Dim UnitType As Integer
        Select Case DAObjType
            Case objtypesEnum.objtypeJct : UnitType = ComponentData.JctOutputParams(DAParameter).UnitType
            Case objtypesEnum.objtypePumpSummary : UnitType = PumpSumOutputParams(DAParameter).UnitType
            Case objtypesEnum.objtypeTankSummary : UnitType = TankSumOutputParams(DAParameter).UnitType
            Case objtypesEnum.objtypeValveSummary : UnitType = ValveSumOutputParams(DAParameter).UnitType
            Case objtypesEnum.objtypeHexSummary : UnitType = HexSumOutputParams(DAParameter).UnitType
            Case objtypesEnum.objtypeCostReport
            Case Else
        End Select

        ' Without a known unit type the value is returned unconverted.
        If UnitType <= 0 Then
            Return ValueInSolverUnits
        End If
        ' Temperature and pressure unit types need dedicated converters; every other type is
        ' scaled by a single conversion factor.
        If UnitType = 26 Or UnitType = 7 Then
            SolverUnitValue = ConvertTemperature(ValueInSolverUnits, SolverUnits(UnitType),
                DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Units)
        ElseIf UnitType = 12 Or UnitType = 11 Or UnitType = 13 Or UnitType = 6 Then
            SolverUnitValue = ConvertPressure(ValueInSolverUnits, SolverUnits(UnitType),
                DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Units, -1)
        Else
            ' For pump summary parameter 1 and valve summary parameter 2, the value is first
            ' divided by the density of the pipe at this junction's second connection; for example
            ' 2000 with rho 1000 becomes 2 before scaling.
            If (DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = objtypesEnum.objtypePumpSummary And DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Parameter = 1) OrElse
                 (DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = objtypesEnum.objtypeValveSummary And DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Parameter = 2) Then
                Dim value As Integer = JctObj(JctIndex).PipeIndex(2)
                Dim pipeRho As Single = PipeObj(value).rho
                ValueInSolverUnits = ValueInSolverUnits / pipeRho
            End If
            ' Converts from the solver unit for this unit type into the unit chosen in the design
            ' alert.
            SolverUnitValue = ValueInSolverUnits * GetConversionFactor(UnitType, SolverUnits(UnitType), DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1).Units)
        End If

        Return SolverUnitValue
    End Function

    ''' <summary>
    ''' Icon side is percent × 32 pixels; an mvarImageSize of -1 means use the workspace preference,
    ''' so 150 gives 48 pixels.
    ''' </summary>
    Public Sub UpdateJctImageSize()
        '******************************************************************************************
        '** Called whenever the junction image size preference is changing to
        '** a new size.  New size comes from Pref JunctionIconSize and
        '** ComponentData.WorkspacePref.JunctionIconSize / 100 * 32.
        '******************************************************************************************
        Dim ctr As System.Drawing.PointF
        Dim offset, newSize, left, top As Single
        ' The center is captured before resizing and restored afterwards, so the icon grows or
        ' shrinks around its center; any error is shown in a message and not rethrown.
        Try
            'If the preference is changing or it was a workspace layer on/off toggle,
            'then we resize the icon to the new preference values
            ctr = GoJunction.Image.Center
            If mvarImageSize = -1 Then
                offset = (ComponentData.WorkspacePref.JunctionIconSize / 100 * 32 - GoJunction.Image.Width) / 2
                newSize = ComponentData.WorkspacePref.JunctionIconSize / 100 * 32
            Else
                offset = (mvarImageSize / 100 * 32 - GoJunction.Image.Width) / 2
                newSize = mvarImageSize / 100 * 32
            End If
            left = Me.GoJunction.Left - offset
            top = Me.GoJunction.Top - offset
            GoJunction.Image.Width = newSize
            GoJunction.Image.Height = newSize
            GoJunction.Image.Center = ctr
        Catch ex As Exception
            ShowMessage(ex, Nothing, "")
        End Try
    End Sub
    ''' <summary>
    ''' Splits at the space nearest the middle (half the length, integer-divided); ties go to the
    ''' space after the middle, and names with no space stay on one line.
    ''' </summary>
    Private Sub SplitJctName()
        Dim TotalLen As Integer
        Dim SplitDist, FirstSpaceIndex, LastSpaceIndex, FirstSpaceDist, LastSpaceDist As Integer
        Dim UseVal As String
        Const LONGJCTNAME = 11

        UseVal = mvarName.Trim
        TotalLen = UseVal.Length
        If TotalLen < LONGJCTNAME Then
            FirstNameLine = UseVal
            SecondNameLine = ""
        Else
            FirstNameLine = UseVal
            SecondNameLine = ""
            ' Example: "North Pump Station" has 18 characters, so the middle is 9; the spaces are
            ' at 10 and 5, which are 1 and 4 away, giving "North Pump" and "Station".
            SplitDist = TotalLen \ 2
            FirstSpaceIndex = UseVal.IndexOf(" ", SplitDist)
            LastSpaceIndex = UseVal.LastIndexOf(" ", SplitDist)
            ' When only one of the two searches finds a space, the comparison below picks the one
            ' that exists.
            If FirstSpaceIndex = -1 AndAlso LastSpaceIndex = -1 Then
                'no spaces, do nothing
            ElseIf SplitDist - LastSpaceIndex >= Math.Abs(FirstSpaceIndex - SplitDist) Then
                FirstNameLine = UseVal.Substring(0, FirstSpaceIndex)
                SecondNameLine = UseVal.Substring(FirstSpaceIndex + 1)
            Else
                FirstNameLine = UseVal.Substring(0, LastSpaceIndex)
                SecondNameLine = UseVal.Substring(LastSpaceIndex + 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With the symbol preference active, the label is just "J" plus the number; otherwise a type 1
    ''' junction gets its inflow or outflow symbol after a space, such as "J5" followed by the
    ''' inflow symbol.
    ''' </summary>
    Public Function JctLabelText() As String
        Dim LabelText As String
        If ComponentData.WorkspacePref.UseFlowSymbols = DXApplication.UseMethod.USESYMBOLS Then
            LabelText = "J" & ToSTR(mvarNumber)
        ElseIf JctType = 1 Then
            If mvarInternalType.BoundaryFlow = 0 Then
                LabelText = "J" & ToSTR(mvarNumber)
            ElseIf mvarInternalType.BoundaryFlow > 0 Then
                LabelText = "J" & ToSTR(mvarNumber) & " " & ComponentData.WorkspacePref.InflowSymbol
            ElseIf mvarInternalType.BoundaryFlow < 0 Then
                LabelText = "J" & ToSTR(mvarNumber) & " " & ComponentData.WorkspacePref.OutflowSymbol
            End If
        ElseIf JctType = 3 Then
            If mvarInternalType.Flow = 0 Then
                LabelText = "J" & ToSTR(mvarNumber)
            ElseIf mvarInternalType.Position = 0 Then
                LabelText = "J" & ToSTR(mvarNumber)
            Else
                LabelText = "J" & ToSTR(mvarNumber)
            End If
        Else
            LabelText = "J" & ToSTR(mvarNumber)
        End If
        Return LabelText
    End Function

    ''' <summary>
    ''' Returns the 1-based connection slot whose pipe number matches the tag, ignoring sign on both
    ''' sides, or 0 if none matches.
    ''' </summary>
    Public Function PipeConnectedAt(ByRef PipeTag As Integer) As Integer
        Dim I As Integer

        PipeConnectedAt = 0
        ' Types 7 and 27 scan all three slots whatever mvarNumberOfPipes says; other types scan
        ' only the connected count.
        If JctType = 7 Or JctType = 27 Then ' ** Three Potential connections
            For I = 1 To 3
                If Math.Abs(mvarPipeNumber(I)) = Math.Abs(PipeTag) Then
                    PipeConnectedAt = I
                    Exit Function
                End If
            Next I
        Else
            For I = 1 To mvarNumberOfPipes
                If Math.Abs(mvarPipeNumber(I)) = Math.Abs(PipeTag) Then
                    PipeConnectedAt = I
                    Exit Function
                End If
            Next I
        End If
    End Function

    ''' <summary>
    ''' Returns the connection slot whose stored pipe index, taken as absolute value, equals
    ''' PipeIndex, or 0 when none matches; a negative argument never matches.
    ''' </summary>
    Public Function GetPipeConnectIndexFromPipeIndex(ByVal PipeIndex As Integer) As Integer

        GetPipeConnectIndexFromPipeIndex = 0
        For Count = 1 To mvarNumberOfPipes
            If Math.Abs(mvarPipeIndex(Count)) = PipeIndex Then
                Return Count
            End If
        Next Count
    End Function


End Class
