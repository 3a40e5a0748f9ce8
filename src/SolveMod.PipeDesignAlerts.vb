' Checks each pipe's computed results against the design alert sets attached to it and reports any
' limits that are crossed. DispPipeDesignAlerts walks the pipes in row order. For each alert
' parameter it asks the design alert manager which output quantities to check, reads each value
' for the active analysis type and compares it with the alert's minimum or maximum. A crossing can
' add a message-manager entry, update the alert parameter's per-pipe hit dictionary, and colour
' cells in the pipe, slurry and transient output grids. For water-hammer runs that solved without
' errors, the transient output file is opened before the pipe loop and closed after it.
' DispWHDesignAlerts passes reporting of stored hits to the design alert manager.
Option Strict Off
Option Explicit On

Imports ARROWFortran
Imports Arrow.Tools

Partial Module SolveMod

#Region "AddDesignAlertsToMessageManager"


    ''' <summary>
    ''' SetupOutput decides whether message text is built and, in the time-range transient case,
    ''' whether the minimum or maximum over all time values is searched. Transient grid rows can be
    ''' coloured only when SetupOutput is True, because SetMsg is assigned nowhere else. TimeStep
    ''' picks the step read for the current value in the time-range case. The work is nested as
    ''' pipe, then alert set, then alert parameter, then sub-parameter, and one value is checked per
    ''' sub-parameter.
    ''' </summary>
    Private Sub DispPipeDesignAlerts(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)

        Dim ivar1 As Integer
        Dim row As Integer
        Dim PipeIndex As Integer
        Dim DAvar1 As Double
        Dim DAIndex As Integer
        Dim NumSpots As Integer
        Dim loc As String
        Dim Parameter As Integer
        Dim ParameterID As GlobalDeclarations.transFilePipeEnum
        Dim DA As DesignAlert.DAObjHitStruct

        Dim PipeSimplifiedFromIndex(GlobalDeclarations.MaxPipeIndex) As Integer
        Dim MaxCount As Integer
        Dim AlertHit As Boolean

        ' Get simple list of pipes we need to process
        Dim PipeMinMaxArr() As Double
        Dim PipeMax As Double
        Dim PipeMin As Double
        Dim BeginLocStr As String
        Dim EndLocStr As String
        Dim DefaultLocStr As String
        Dim TransientMinValueStr As String
        Dim TransientMaxValueStr As String
        Dim SetMinMsg As Boolean
        Dim SetMaxMsg As Boolean
        Dim MinMax As MaxMinEnum
        Dim Count1 As Integer
        Dim SetMsg As Boolean
        Dim MessageType As MessageMgr.messageTypeEnum
        Dim UnitsStr As String
        Dim StruSubParamNum As Integer
        Dim StruIsPump As Boolean
        Dim StruReversePump As Boolean
        Dim StructureType As Integer
        Dim NumMinMax As Integer
        ' Two-element placeholder that GetPipeOutputVarsTimeRangeSinglePipe fills with one pipe's
        ' values over the time range. NumTimeValues comes back with it and bounds the later row
        ' loop, which reads indices 0 through NumTimeValues.
        Dim MinMaxValueArr(1) As Double
        ' Receives the count output of the per-sub-parameter call. This keeps NumMinMax, which
        ' came from the index-0 call, from being overwritten while it serves as the loop bound.
        Dim UnusedTimeStep As Integer
        Dim NumTimeValues As Integer
        Dim TimeIndex As Integer
        Dim ProcessAlerts As Boolean
        ' Kept across all pipes and never cleared in this method. Once a diameter or area message
        ' has been added, sub-parameter 3 of any later pump do-nothing alert is kept out of the
        ' message manager.
        Dim PipeSizingDAMsgFound As Boolean

        '==============================================================================
        '  Get strings to use if alerts are exceeded

        BeginLocStr = " " & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Inlet", "", "", "", "", "", "")
        ' The leading space lets these strings be appended directly after a pipe's number and name
        ' in a message. The default location adds nothing.
        EndLocStr = " " & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Outlet", "", "", "", "", "", "")
        DefaultLocStr = ""
        ProcessAlerts = True
        PipeSizingDAMsgFound = False

        '==============================================================================

        MaxCount = GlobalDeclarations.MaxPipeIndex
        Workspace_Mod.FillPipeArray(ObjSelectEnum.ObjSelectAll, PipeSimplifiedFromIndex, MaxCount, False, -1)
        ' The water-hammer transient file is opened only when results are not limited to the
        ' output file and the transient solve finished without errors. If the file fails to open,
        ' the method returns before any alert is checked.
        If Not UseOutputFileOnly AndAlso GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
            TransOutFile.OpenFile(False, -1, False, False)
            If Not TransOutFile.FileIsOpen Then Exit Sub
        End If

        ' Count1 is a row position. PipeIndexFromRow maps it to the pipe index used below for pipe
        ' data, design alert lookups and the PipeMinMaxArr slot.
        For Count1 = 1 To GlobalDeclarations.MaxPipeIndex

            '==============================================================================
            '   Skip STATIC HEAD PLANE located at beginning of pipe list
            PipeIndex = PipeIndexFromRow(Count1)
            '==============================================================================

            If GlobalDeclarations.PipeObj(PipeIndex).NumDesignAlerts > 0 Then ReDim PipeMinMaxArr(PipeIndex)

            ' ===================================== VIEW THROUGH ALL ALERTS APPLIED TO THIS PIPE ==============================================
            Dim AlertSetCount As Integer
            ' The pipe's alert sets are numbered 1 to NumDesignAlerts. A pipe with none skips all
            ' the inner work, and PipeMinMaxArr is not resized for it.
            For NumSpots = 1 To GlobalDeclarations.PipeObj(PipeIndex).NumDesignAlerts
                ' A pipe holds set IDs rather than positions, so each ID is turned into the index
                ' of its set in DesignAlertSet.
                DAIndex = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(GlobalDeclarations.PipeObj(PipeIndex).DesignAlertSetID(NumSpots))
                For AlertSetCount = 1 To ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).NumDesignAlertParams
                    ' Cleared for every alert parameter, because the Parameter <> 0 test below
                    ' decides whether anything is checked at all.
                    Parameter = 0
                    ParameterID = 0

                    ' Both message flags start False for each alert parameter. StruIsPump and
                    ' StruReversePump are reset just below, so a pump exclusion lasts only for the
                    ' sub-parameters of this one alert parameter.
                    SetMinMsg = False
                    SetMaxMsg = False
                    With ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(AlertSetCount)
                        MinMax = CType(.MinMax, MaxMinEnum)
                        StruIsPump = False
                        StruReversePump = False

                        ' This call, with sub-index 0, is used only for its NumMinMax output: the
                        ' number of output quantities this alert parameter expands to. Each
                        ' quantity is then fetched by its index in the loop.
                        ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(objtypesEnum.objtypePipe, .Parameter, 0, MinMax, NumMinMax, Parameter, StructureType, ParameterID)

                        ' For each sub-parameter, the second call returns the output Parameter to
                        ' read, its ParameterID, and the StructureType that picks the location
                        ' text.
                        For StruSubParamNum = 1 To NumMinMax
                            ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(objtypesEnum.objtypePipe, .Parameter, StruSubParamNum, MinMax, UnusedTimeStep, Parameter, StructureType, ParameterID)

                            ' Two alert kinds are filtered per sub-parameter. A pump do-nothing
                            ' alert keeps its third sub-parameter out of the messages once a
                            ' pipe-sizing message has been found. A structure-head alert on a pipe
                            ' that does not end at an inline valve sets StruIsPump. That skips
                            ' this sub-parameter and stays set for the remaining sub-parameters of
                            ' the same alert parameter.
                            Select Case .Parameter
                                Case OutputParamEnum.PropPUMPDONOTHINGFLAG
                                    If PipeSizingDAMsgFound And StruSubParamNum = 3 Then StruReversePump = True
                                Case OutputParamEnum.oparamSTRUHEAD
                                    If Not GlobalDeclarations.JctObj(GlobalDeclarations.PipeObj(PipeIndex).DownstreamJctIndex).JctType = JunctionType.InlineValve Then StruIsPump = True
                            End Select

                            ' StructureType 1 labels the result as the pipe inlet and 2 as the
                            ' outlet. Any other value adds no location. Type 2 also makes the
                            ' message use the negated pipe number further down.
                            Select Case StructureType
                                Case 1
                                    loc = BeginLocStr
                                Case 2
                                    loc = EndLocStr
                                Case Else
                                    loc = DefaultLocStr
                            End Select

                            ' A zero Parameter leaves nothing to check. Pump heads flagged above
                            ' are skipped as well, so they get no message, no hit-dictionary
                            ' update and no colouring.
                            If Parameter <> 0 And Not StruIsPump Then
                                UnitsStr = .Units

                                '==============================================================================
                                ' Check for highest alert violation
                                Select Case GlobalDeclarations.FORMMDI.AnalysisType
                                    ' Steady and water-hammer runs give one value per quantity.
                                    ' GetPipeOutputVars writes it into PipeMinMaxArr at PipeIndex,
                                    ' and that single value serves as the current value, the
                                    ' minimum and the maximum. The array was sized to PipeIndex
                                    ' when the pipe has alerts, so that slot exists.
                                    Case analysisTypeEnum.analysisTypeSteady, analysisTypeEnum.analysisTypeTransientWH
                                        GetPipeOutputVars(PipeMinMaxArr, Parameter, UnitsStr, PipeIndex, False, True, -1, UseOutputFileOnly)   ' PipeMinMaxArr just keeps an array to hold the alert param value for each pipe. We have to loop through all alerts regardless of type/object, so this just serves as a way to store data.
                                        DAvar1 = PipeMinMaxArr(PipeIndex)
                                        PipeMax = DAvar1 ' Max over all time is just the current value
                                        PipeMin = DAvar1 ' min over all time is just the current value

                                    ' The time-range transient case keeps two numbers apart.
                                    ' PipeMin or PipeMax is the extreme over all time values,
                                    ' searched only when SetupOutput is True. DAvar1 is the value
                                    ' at TimeStep. Messages use the extreme, while the hit
                                    ' dictionary and pipe-grid colouring use DAvar1.
                                    Case analysisTypeEnum.analysisTypeTransientXTS
                                        If SetupOutput Then
                                            GetPipeOutputVarsTimeRangeSinglePipe(MinMaxValueArr, NumTimeValues, Parameter, UnitsStr, PipeIndex, False, True)
                                            ' Only the extreme that matches MinMax is searched,
                                            ' with 0 passed for a minimum and 1 for a maximum,
                                            ' along with the time index and time text where it
                                            ' occurs. The other of PipeMin and PipeMax keeps its
                                            ' earlier value and is not read for this alert.
                                            If MinMax = MaxMinEnum.MinFlag Then FindMaxMinLimitInArrayD(MinMaxValueArr, NumTimeValues, 0, 0, PipeMin, TimeIndex, 1, TransientMinValueStr, True, .Value)
                                            If MinMax = MaxMinEnum.MaxFlag Then FindMaxMinLimitInArrayD(MinMaxValueArr, NumTimeValues, 0, 1, PipeMax, TimeIndex, 1, TransientMaxValueStr, True, .Value)
                                        End If
                                        ' The current value is read at TimeStep rather than -1,
                                        ' and True is passed in the last slot where the steady
                                        ' call passes UseOutputFileOnly.
                                        GetPipeOutputVars(PipeMinMaxArr, Parameter, UnitsStr, PipeIndex, False, True, TimeStep, True)
                                        DAvar1 = PipeMinMaxArr(PipeIndex)
                                End Select

                                ' A hit needs a strict crossing and a value above the threshold
                                ' returned by GetSpecialOutputFlags(0, True). Values at or below
                                ' that threshold never count. For a maximum of 10, a value of 12
                                ' is a hit and 10 is not. For a minimum of 5, a value of 3 is a
                                ' hit if it lies above the threshold.
                                AlertHit = False
                                Select Case MinMax
                                    Case MaxMinEnum.MinFlag
                                        If DAvar1 < .Value And DAvar1 > Common_Mod.GetSpecialOutputFlags(0, True) Then AlertHit = True
                                    Case MaxMinEnum.MaxFlag
                                        If DAvar1 > .Value And DAvar1 > Common_Mod.GetSpecialOutputFlags(0, True) Then AlertHit = True
                                End Select
                                '==============================================================================

                                If SetupOutput Then
                                    ' The text list is rebuilt for every sub-parameter. It holds
                                    ' the quantity name, then the alert limit (with display units
                                    ' when the alert has units), then the pipe's number and name
                                    ' plus the location suffix. Time-range runs also add the time
                                    ' of the extreme in parentheses.
                                    SetMsg = False
                                    Dim tmpStringList As New List(Of String)
                                    Dim TransientHit As Boolean = False

                                    Select Case MinMax
                                        Case MaxMinEnum.MinFlag
                                            If PipeMin < .Value And PipeMin > Common_Mod.GetSpecialOutputFlags(0, True) Then
                                                ' Water-hammer runs report through DAPipeMinSteady
                                                ' and DAPipeMaxSteady. Steady and time-range runs
                                                ' use DAPipeMin and DAPipeMax.
                                                If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                                                    ' In slurry mode, a negative alert parameter names a
                                                    ' slurry quantity, and the slurry table is indexed
                                                    ' by its absolute value; for example, -4 reads entry
                                                    ' 4. Non-negative parameters read the pipe output
                                                    ' table.
                                                    If .Parameter >= 0 Or Workspace_Mod.SlurryMode() = SlurryModeEnum.slurrymodeNone Then
                                                        tmpStringList.Add(CommonStrings.StripAvg(ComponentData.PipeOutputParams(.Parameter).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(.Units) Then
                                                            tmpStringList.Add(CommonStrings.StripAvg(CStr(CommonStrings.ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.PipeOutputParams(.Parameter).UnitType, .Units))))
                                                        Else
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                        End If
                                                        tmpStringList.Add(PipeObj(PipeIndex).NumberAndName(False, 1, True) & loc)
                                                    Else
                                                        tmpStringList.Add(CommonStrings.StripAvg(ComponentData.SlurryOutputParams(System.Math.Abs(.Parameter)).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(.Units) Then
                                                            tmpStringList.Add(CommonStrings.StripAvg(CStr(CommonStrings.ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.SlurryOutputParams(System.Math.Abs(.Parameter)).UnitType, .Units))))
                                                        Else
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                        End If
                                                        tmpStringList.Add(GlobalDeclarations.PipeObj(PipeIndex).NumberAndName(False, 1, True) & loc)
                                                    End If
                                                    MessageType = MessageMgr.messageTypeEnum.DAPipeMinSteady
                                                Else
                                                    If .Parameter >= 0 Or Workspace_Mod.SlurryMode() = SlurryModeEnum.slurrymodeNone Then
                                                        tmpStringList.Add(CommonStrings.StripAvg(ComponentData.PipeOutputParams(.Parameter).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(.Units) Then
                                                            tmpStringList.Add(CommonStrings.StripAvg(CStr(CommonStrings.ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.PipeOutputParams(.Parameter).UnitType, .Units))))
                                                        Else
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                        End If
                                                        tmpStringList.Add(PipeObj(PipeIndex).NumberAndName(False, 1, True) & loc)
                                                    Else
                                                        tmpStringList.Add(CommonStrings.StripAvg(ComponentData.SlurryOutputParams(System.Math.Abs(.Parameter)).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(.Units) Then
                                                            tmpStringList.Add(CommonStrings.StripAvg(CStr(CommonStrings.ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.SlurryOutputParams(System.Math.Abs(.Parameter)).UnitType, .Units))))
                                                        Else
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                        End If
                                                        tmpStringList.Add(GlobalDeclarations.PipeObj(PipeIndex).NumberAndName(False, 1, True) & loc)
                                                    End If
                                                    MessageType = MessageMgr.messageTypeEnum.DAPipeMin
                                                End If
                                                ' Only the time-range analysis has a time to report,
                                                ' so only it appends the time text and marks the
                                                ' message as transient.
                                                If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                                    tmpStringList.Add(CommonStrings.AddParen(TransientMinValueStr & " " & GetCustomDisplayUnit(CustomUnitsType.Time, ComponentData.OutputData.TimeFormat), False))
                                                    TransientHit = True
                                                End If
                                                SetMsg = True
                                            End If
                                        Case MaxMinEnum.MaxFlag
                                            ' In steady and water-hammer runs PipeMax equals
                                            ' DAvar1, so this test gives the same answer as the
                                            ' AlertHit test above.
                                            If PipeMax > .Value And PipeMax > Common_Mod.GetSpecialOutputFlags(0, True) Then ' Use PipeMax here instead of DAvar1 because in time range this is Max over all time (not just current timestep)
                                                If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                                                    If .Parameter >= 0 Or Workspace_Mod.SlurryMode() = SlurryModeEnum.slurrymodeNone Then
                                                        tmpStringList.Add(CommonStrings.StripAvg(ComponentData.PipeOutputParams(.Parameter).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(.Units) Then
                                                            tmpStringList.Add(CommonStrings.StripAvg(CStr(CommonStrings.ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.PipeOutputParams(.Parameter).UnitType, .Units))))
                                                        Else
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                        End If
                                                        tmpStringList.Add(PipeObj(PipeIndex).NumberAndName(False, 1, True) & loc)
                                                    Else
                                                        tmpStringList.Add(CommonStrings.StripAvg(ComponentData.SlurryOutputParams(System.Math.Abs(.Parameter)).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(.Units) Then
                                                            tmpStringList.Add(CommonStrings.StripAvg(CStr(CommonStrings.ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.SlurryOutputParams(System.Math.Abs(.Parameter)).UnitType, .Units))))
                                                        Else
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                        End If
                                                        tmpStringList.Add(GlobalDeclarations.PipeObj(PipeIndex).NumberAndName(False, 1, True) & loc)
                                                    End If
                                                    MessageType = MessageMgr.messageTypeEnum.DAPipeMaxSteady
                                                Else
                                                    If .Parameter >= 0 Or Workspace_Mod.SlurryMode() = SlurryModeEnum.slurrymodeNone Then
                                                        tmpStringList.Add(CommonStrings.StripAvg(ComponentData.PipeOutputParams(.Parameter).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(.Units) Then
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.PipeOutputParams(.Parameter).UnitType, .Units)))
                                                        Else
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                        End If
                                                        tmpStringList.Add(PipeObj(PipeIndex).NumberAndName(False, 1, True) & loc)
                                                    Else
                                                        tmpStringList.Add(CommonStrings.StripAvg(ComponentData.SlurryOutputParams(System.Math.Abs(.Parameter)).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(.Units) Then
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.SlurryOutputParams(System.Math.Abs(.Parameter)).UnitType, .Units)))
                                                        Else
                                                            tmpStringList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                        End If
                                                        tmpStringList.Add(PipeObj(PipeIndex).NumberAndName(False, 1, True) & loc)
                                                    End If
                                                    MessageType = MessageMgr.messageTypeEnum.DAPipeMax
                                                End If
                                                If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                                    tmpStringList.Add(CommonStrings.AddParen(TransientMaxValueStr & " " & GetCustomDisplayUnit(CustomUnitsType.Time, ComponentData.OutputData.TimeFormat), False))
                                                    TransientHit = True
                                                End If
                                                SetMsg = True
                                            End If
                                    End Select

                                    ' A message is added only when a limit was crossed and the
                                    ' pump do-nothing exclusion did not apply to this
                                    ' sub-parameter.
                                    If SetMsg And Not StruReversePump Then
                                        ' Outlet results are told apart by a negative pipe number.
                                        ' An outlet crossing on pipe 7 is filed under -7, while an
                                        ' inlet or whole-pipe crossing is filed under 7.
                                        If StructureType = 2 Then
                                            GlobalDeclarations.MessageManager.addMessage(MessageType, tmpStringList, -GlobalDeclarations.PipeObj(PipeIndex).Number, TransientHit) '=========== Get diameter and set alert
                                        Else
                                            GlobalDeclarations.MessageManager.addMessage(MessageType, tmpStringList, GlobalDeclarations.PipeObj(PipeIndex).Number, TransientHit)  '=========== Get diameter and set alert
                                        End If
                                        ' This tests the expanded Parameter, not the alert's own
                                        ' .Parameter. A diameter or area quantity reached through
                                        ' any alert therefore sets the flag for everything checked
                                        ' after it.
                                        If Parameter = OutputParamEnum.PropDIAMETER Or Parameter = OutputParamEnum.PropAREA Then PipeSizingDAMsgFound = True
                                    End If
                                End If

                                ' Batch runs never mark hits or colour cells. Like non-hits, they
                                ' fall to the Else branch, which only resets the steady violating
                                ' value.
                                If AlertHit And Not StruIsPump And Not BatchMode Then
                                    ' The entry keyed by pipe number is read, marked as hit with
                                    ' the current value, and stored back under the same key so the
                                    ' dictionary holds the change.
                                    DA = ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(AlertSetCount).DAHitStatusDict(GlobalDeclarations.PipeObj(PipeIndex).Number)
                                    DA.DAHitStatus = True
                                    DA.SteadyViolatingValue = DAvar1
                                    ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(AlertSetCount).DAHitStatusDict(GlobalDeclarations.PipeObj(PipeIndex).Number) = DA

                                    ' Colouring needs the pipe to be shown and to have a grid row,
                                    ' meaning OutputGridRow is above 0.
                                    If GlobalDeclarations.PipeObj(PipeIndex).ShowInOutput And GlobalDeclarations.PipeObj(PipeIndex).OutputGridRow > 0 Then
                                        ' Non-negative parameters map to pipe-grid columns, found
                                        ' by matching ParamID in the display order. Negative
                                        ' parameters map to slurry-grid columns, matched on their
                                        ' absolute value.
                                        If Parameter >= 0 Then
                                            For ivar1 = 1 To ComponentData.OutputData.NumPipeParamsUsed
                                                If ComponentData.OutputData.DisplayOrderPipe(ivar1).ParamID = Parameter Then
                                                    ' With reverse colours, the alert colour is set as
                                                    ' the background and the cell is then inverted.
                                                    ' Otherwise only the background is set.
                                                    If ComponentData.OutputData.DesignAlertReverseColors Then
                                                        SetGridCellColor(FORMOutput.GRD_PipeOutput, ComponentData.OutputData.DesignAlertBackColor, GlobalDeclarations.PipeObj(PipeIndex).OutputGridRow, ComponentData.OutputData.DisplayOrderPipe(ivar1).GridColumn)
                                                        SetGridCellColorInvert(FORMOutput.GRD_PipeOutput, True, GlobalDeclarations.PipeObj(PipeIndex).OutputGridRow, ComponentData.OutputData.DisplayOrderPipe(ivar1).GridColumn)
                                                    Else
                                                        SetGridCellColor(FORMOutput.GRD_PipeOutput, ComponentData.OutputData.DesignAlertBackColor, GlobalDeclarations.PipeObj(PipeIndex).OutputGridRow, ComponentData.OutputData.DisplayOrderPipe(ivar1).GridColumn)
                                                    End If
                                                End If
                                            Next ivar1
                                        Else
                                            For ivar1 = 1 To ComponentData.OutputData.NumSlurryParamsUsed
                                                If ComponentData.OutputData.DisplayOrderSlurry(ivar1).ParamID = Math.Abs(Parameter) Then
                                                    ' The slurry grid has its own row layout, so the row
                                                    ' is looked up for this pipe and the current
                                                    ' scenario instead of using OutputGridRow.
                                                    Dim OutputRow As Integer = GetOutputRowForObjIndex(objtypesEnum.objtypeSlurryOutput, PipeIndex, ComponentData.ScenarioMgr.CurrentNumber)
                                                    If ComponentData.OutputData.DesignAlertReverseColors Then
                                                        SetGridCellColor(FORMOutput.GRD_PipeSlurry, ComponentData.OutputData.DesignAlertBackColor, OutputRow, ComponentData.OutputData.DisplayOrderSlurry(ivar1).GridColumn)
                                                        SetGridCellColorInvert(FORMOutput.GRD_PipeSlurry, True, OutputRow, ComponentData.OutputData.DisplayOrderSlurry(ivar1).GridColumn)
                                                    Else
                                                        SetGridCellColor(FORMOutput.GRD_PipeSlurry, ComponentData.OutputData.DesignAlertBackColor, OutputRow, ComponentData.OutputData.DisplayOrderSlurry(ivar1).GridColumn)
                                                    End If

                                                End If
                                            Next ivar1
                                        End If
                                    End If
                                Else
                                    ' TryGetValue fetches the entry when it exists. When the pipe
                                    ' has no entry, DA is set to Nothing before the value is
                                    ' stamped on it.
                                    If Not ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(AlertSetCount).DAHitStatusDict.TryGetValue(GlobalDeclarations.PipeObj(PipeIndex).Number, DA) Then
                                        DA = Nothing
                                    Else
                                        DA = ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(AlertSetCount).DAHitStatusDict(GlobalDeclarations.PipeObj(PipeIndex).Number)
                                    End If
                                    ' Only SteadyViolatingValue changes here. DAHitStatus keeps
                                    ' whatever it held, and the entry is written back under the
                                    ' pipe number.
                                    DA.SteadyViolatingValue = Single.MinValue ' So no longer hit on steady-state
                                    ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(AlertSetCount).DAHitStatusDict(GlobalDeclarations.PipeObj(PipeIndex).Number) = DA
                                End If

                                ' =============================================== CHECK FOR TRANSIENT ALERT VIOLATION =============================================================

                                If SetMsg And GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                    ' This block is reached only after a message was built, so
                                    ' only with SetupOutput True. It also requires a shown pipe
                                    ' that has a transient grid block, outside batch mode.
                                    If GlobalDeclarations.PipeObj(PipeIndex).ShowInOutput And GlobalDeclarations.PipeObj(PipeIndex).OutputTransGridStartRow > 0 And Not BatchMode Then


                                        '==================== INNER LOOP TO DETERMINE LOCATION OF OUTPUT VARIABLE ===========================
                                        For TransientLoopCount As Integer = 0 To NumTimeValues
                                            ' Each time value has its own grid row. A row is
                                            ' highlighted when its own value crosses the limit,
                                            ' while the threshold check uses the overall PipeMin
                                            ' or PipeMax.
                                            Dim ShowAlert As Boolean = False

                                            Select Case MinMax
                                                Case MaxMinEnum.MinFlag
                                                    If MinMaxValueArr(TransientLoopCount) < .Value And PipeMin > Common_Mod.GetSpecialOutputFlags(0, True) Then ShowAlert = True
                                                Case MaxMinEnum.MaxFlag
                                                    If MinMaxValueArr(TransientLoopCount) > .Value And PipeMax > Common_Mod.GetSpecialOutputFlags(0, True) Then ShowAlert = True
                                            End Select

                                            If ShowAlert Then
                                                ' Only pipe quantities are coloured in the transient
                                                ' grid; negative slurry parameters leave it
                                                ' untouched.
                                                If Parameter >= 0 Then
                                                    For ivar1 = 1 To ComponentData.OutputData.NumPipeTransParamsUsed
                                                        If ComponentData.OutputData.DisplayOrderPipeTrans(ivar1).ParamID = Parameter Then
                                                            ' A pipe's rows are consecutive from its start row.
                                                            ' With OutputTransGridStartRow 40, time index 3 goes
                                                            ' to row 43.
                                                            row = GlobalDeclarations.PipeObj(PipeIndex).OutputTransGridStartRow + TransientLoopCount
                                                            If ComponentData.OutputData.DesignAlertReverseColors Then
                                                                SetGridCellColor(FORMOutput.GRD_TransientPipeOutput, ComponentData.OutputData.DesignAlertBackColor, row, ComponentData.OutputData.DisplayOrderPipeTrans(ivar1).GridColumn)
                                                                SetGridCellColorInvert(FORMOutput.GRD_TransientPipeOutput, True, row, ComponentData.OutputData.DisplayOrderPipeTrans(ivar1).GridColumn)
                                                            Else
                                                                SetGridCellColor(FORMOutput.GRD_TransientPipeOutput, ComponentData.OutputData.DesignAlertBackColor, row, ComponentData.OutputData.DisplayOrderPipeTrans(ivar1).GridColumn)
                                                            End If
                                                        End If
                                                    Next ivar1
                                                End If
                                            End If
                                        Next TransientLoopCount
                                    End If
                                End If
                            End If
                        Next StruSubParamNum
                    End With
                Next AlertSetCount
            Next NumSpots
        Next Count1
        ' The transient file is closed under the same condition used to open it, so a pass that
        ' got past the open leaves it closed.
        If Not UseOutputFileOnly AndAlso GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then TransOutFile.CloseFile(False)

    End Sub


    ''' <summary>
    ''' Reporting of stored design alert hits after a water-hammer run is handled entirely by the
    ''' design alert manager.
    ''' </summary>
    Friend Sub DispWHDesignAlerts()
        ComponentData.DesignAlertMgr.AddDAHitsToMessageManager()
    End Sub

#End Region

End Module
