' Checks each valve-type junction's valve-summary design alerts against the solved results and
' reports any limit it crosses. The junctions come from component types 8, 9, 10, 21 and 27, with
' type 27 listed twice so its upstream and downstream sides are each checked. For each alert
' parameter and qualifier, the result value is fetched in a way that depends on the analysis type.
' Crossed limits lead to a user message, a hit record in the alert set's status dictionary, and a
' background colour on the matching cells of the summary grids. For water-hammer transients, the
' transient output file is opened before the loop and closed after it, under the same conditions.
#Region "Imports"
Imports Microsoft.VisualBasic.FileIO
Imports System.Math
Imports DevExpress.Utils.Svg.CommonSvgImages
Imports System.Diagnostics.Eventing.Reader
Imports DevExpress.XtraSpreadsheet.Commands
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab
Imports DevExpress.XtraSpreadsheet.Layout.Engine
Imports System.Security.Cryptography
Imports DevExpress.XtraCharts.Designer.Native
Imports Northwoods.Go
Imports System.Drawing
Imports DevExpress.Drawing

#End Region ' Imports

Partial Module SolveMod
#Region "Friend Declarations - Solve Block"
#End Region ' Friend Declarations - Solve Block

#Region "Module Variables"
#End Region ' Module Variables

#Region "Design Alerts"
    ''' <summary>
    ''' SetupOutput controls whether messages are built and whether, for XTS transients, the full
    ''' time range is scanned. TimeStep is passed to the output getters and selects which time
    ''' step's value is read. Hit status and grid colours are updated on every call.
    ''' </summary>
    Private Sub DispValveDesignAlerts(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)

        Dim j, k, AlertSetIndex, Index, ParamIndex As Integer
        Dim AlertStatus, FoundAlertObj As Boolean
        Dim BadValueUpstream, BadValueDownstream, BadValueGeneral, BadValue, OutputCtrlQualifierStr As String
        ' Holds signed junction indexes starting at 1. A negative entry marks the second,
        ' downstream-side pass of a type 27 junction, so the array can hold twice as many entries
        ' as there are junctions of that type.
        Dim ValveJctArray(GlobalDeclarations.MaxJctIndex) As Integer
        Dim JctArray(GlobalDeclarations.MaxJctIndex) As Integer
        Dim NumJcts, NumFound, m, NumOutputsSetup, NumQuals, NumQualsOut, QualIndex, Qual1ID, Qual2ID, ColNum, GridRow, ParamID, NumParams As Integer
        Dim ParamValue() As Double
        Dim MaxValue, MinValue, TransMinValue As Double
        Dim MaxStr, TransMinStr As String
        Dim ParamInRange, TransHitAlert, ValvePosOut, NoValvePos, MessageSuppressed As Boolean
        Dim ObjectHitParam As DesignAlert.DAObjHitStruct
        Dim JctError As Boolean
        Dim MMEnum As MaxMinEnum
        Dim NumParamInRange, TimeIndex, Row As Integer
        Dim NotifyMessage As MessageMgr.messageTypeEnum
        ' Starts with two slots. For XTS transients the time-range call fills it, and TimeIndex is
        ' its last used index, since later loops read it from 0 to TimeIndex.
        Dim MaxParamValueList(1) As Double

        ' A leading space is added because these labels are appended straight onto the junction's
        ' number and name in alert messages.
        BadValueUpstream = " " & GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Upstream")
        BadValueDownstream = " " & GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Downstream")
        BadValueGeneral = ""
        FoundAlertObj = True

        ' NumJcts is the running count of entries. Each block appends the entries that
        ' FillJctArray returned at positions 1 to NumFound of JctArray, placing them after the
        ' entries already collected.
        NumJcts = 0
        If ComponentData.NumberOfComponentTypes(8) > 0 Then
            Call FillJctArray(ObjSelectEnum.ObjSelectAll, JctArray, NumFound, True, , 8)
            For j = 1 To NumFound
                ValveJctArray(j + NumJcts) = JctArray(j)
            Next j
            NumJcts = NumJcts + NumFound
        End If
        If ComponentData.NumberOfComponentTypes(9) > 0 Then
            Call FillJctArray(ObjSelectEnum.ObjSelectAll, JctArray, NumFound, True, , 9)
            For j = 1 To NumFound
                ValveJctArray(j + NumJcts) = JctArray(j)
            Next j
            NumJcts = NumJcts + NumFound
        End If
        If ComponentData.NumberOfComponentTypes(10) > 0 Then
            Call FillJctArray(ObjSelectEnum.ObjSelectAll, JctArray, NumFound, True, , 10)
            For j = 1 To NumFound
                ValveJctArray(j + NumJcts) = JctArray(j)
            Next j
            NumJcts = NumJcts + NumFound
        End If
        If ComponentData.NumberOfComponentTypes(21) > 0 Then
            Call FillJctArray(ObjSelectEnum.ObjSelectAll, JctArray, NumFound, True, , 21)
            For j = 1 To NumFound
                ValveJctArray(j + NumJcts) = JctArray(j)
            Next j
            NumJcts = NumJcts + NumFound
        End If
        'At the same junction these have both an upstream and a downstream analysis.
        If ComponentData.NumberOfComponentTypes(27) > 0 Then
            Call FillJctArray(ObjSelectEnum.ObjSelectAll, JctArray, NumFound, True, , 27)
            Index = NumJcts + 1
            For j = 1 To NumFound
                ValveJctArray(Index) = JctArray(j)
                ValveJctArray(Index + 1) = -JctArray(j)
                Index = Index + 2
            Next j
            NumJcts = NumJcts + NumFound * 2
        End If

        ' With no valve-type junctions there is nothing to check, so the method returns before
        ' opening the transient output file.
        If (NumJcts = 0) Then
            Exit Sub
        End If

        NumOutputsSetup = 0
        ' Water-hammer results are read from TransOutFile, so the file is opened once here for the
        ' whole loop. If it fails to open, the method returns and no alerts are evaluated.
        If Not UseOutputFileOnly Then
            If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                If (TransientSolverError = SolveMod.SolverErrorEnum.NO_ERRORS) Then
                    With TransOutFile
                        .OpenFile()
                        If Not TransOutFile.FileIsOpen Then
                            Exit Sub
                        End If
                    End With
                End If
            End If
        End If

        For m = 1 To NumJcts
            ' The absolute value recovers the real junction index for both passes of a type 27
            ' junction. The signed value in ValveJctArray(m) is still used for the output lookups
            ' and to choose grid rows.
            k = System.Math.Abs(ValveJctArray(m))
            If (JctObj(k).NumDesignAlerts > 0) Then
                ' The array is only resized when the junction has alerts. Later code only reads
                ' and writes ParamValue(1).
                ReDim ParamValue(k)
            End If
            For j = 1 To JctObj(k).NumDesignAlerts
                ' The junction stores alert set IDs, which are turned into indexes into
                ' DesignAlertSet. Sets of any other object type are skipped.
                AlertSetIndex = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(JctObj(k)(j))
                If (ComponentData.DesignAlertMgr.DesignAlertSet(AlertSetIndex).DASetObjType = objtypesEnum.objtypeValveSummary) Then
                    NumParams = ComponentData.DesignAlertMgr.DesignAlertSet(AlertSetIndex).NumDesignAlertParams
                    For ParamIndex = 1 To NumParams
                        ' These values are reset for each parameter so that one qualifier cannot
                        ' reuse a result from an earlier parameter.
                        ParamID = 0
                        Qual2ID = 0
                        TransHitAlert = False
                        NoValvePos = False
                        With ComponentData.DesignAlertMgr.DesignAlertSet(AlertSetIndex).DesignAlertParam(ParamIndex)
                            MMEnum = CType(.MinMax, MaxMinEnum)
                            ValvePosOut = False
                            MessageSuppressed = False
                            ' Calling with qualifier 0 only returns how many qualifiers (NumQuals)
                            ' the alert parameter expands into. The loop below then calls again
                            ' with each qualifier index to get that qualifier's output ParamID and
                            ' qualifier IDs.
                            ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(objtypesEnum.objtypeValveSummary, .Parameter, 0, MMEnum, NumQuals, ParamID, Qual1ID, Qual2ID)
                            For QualIndex = 1 To NumQuals
                                ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(objtypesEnum.objtypeValveSummary, .Parameter, QualIndex, MMEnum, NumQualsOut, ParamID, Qual1ID, Qual2ID)
                                'Create output ctrl name qualifier string
                                Select Case Qual1ID
                                    ' Qualifier ID 1 labels the message as the upstream side and 2
                                    ' as the downstream side. Any other ID adds no label.
                                    Case 1  'Upstream
                                        OutputCtrlQualifierStr = BadValueUpstream   '  " Upstream"
                                    Case 2  'Downstream
                                        OutputCtrlQualifierStr = BadValueDownstream '  " Downstream"
                                    Case Else
                                        OutputCtrlQualifierStr = BadValueGeneral    '  ""
                                End Select

                                ' A ParamID of 0 means this qualifier has no matching output
                                ' parameter, so nothing is checked. A negative ParamID is still
                                ' processed, but it takes its value from the special output flag
                                ' instead of the results.
                                If ParamID <> 0 And Not ValvePosOut Then
                                    ' BadValue starts as the alert's units and is passed to the
                                    ' output getters along with the parameter.
                                    BadValue = .Units
                                    Select Case GlobalDeclarations.FORMMDI.AnalysisType
                                        Case analysisTypeEnum.analysisTypeSteady, analysisTypeEnum.analysisTypeTransientWH
                                            ' Passes a one-element index array (position 1)
                                            ' holding the signed junction entry, so a type 27
                                            ' downstream pass asks for its own side's result. The
                                            ' value comes back in ParamValue(1).
                                            If ParamID >= 0 Then
                                                Dim JunctionObjIndex(1) As Integer
                                                JunctionObjIndex(1) = ValveJctArray(m)
                                                GetValveSumOutputVars(1, JunctionObjIndex, ParamValue, ParamID, BadValue, 1, True, TimeStep, UseOutputFileOnly)
                                            Else
                                                ParamValue(1) = Common_Mod.GetSpecialOutputFlags()
                                            End If
                                            ' A steady or water-hammer run has a single value, so
                                            ' the current, minimum and maximum slots all get the
                                            ' same number. The later message tests and JctError
                                            ' therefore agree for these analysis types.
                                            MaxValue = ParamValue(1)
                                            MinValue = MaxValue
                                            TransMinValue = MaxValue
                                        Case GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS
                                            If SetupOutput Then
                                                ' Gathers this valve's values over the whole time
                                                ' range into MaxParamValueList.
                                                ' FindMaxMinLimitInArrayD then scans entries 0 to
                                                ' TimeIndex against the limit. For a minimum alert
                                                ' the result lands in TransMinValue and TransMinStr;
                                                ' for a maximum alert it lands in MinValue and
                                                ' MaxStr. These strings give the time shown in the
                                                ' message.
                                                GetValveOutputVarsTimeRangeSingleValve(MaxParamValueList, TimeIndex, ParamID, BadValue, ValveJctArray(m), True)
                                                Select Case MMEnum
                                                    Case MaxMinEnum.MinFlag
                                                        CommonNumbers.FindMaxMinLimitInArrayD(MaxParamValueList, TimeIndex, 0, 0, TransMinValue, Index, 1, TransMinStr, True, .Value)
                                                    Case MaxMinEnum.MaxFlag
                                                        CommonNumbers.FindMaxMinLimitInArrayD(MaxParamValueList, TimeIndex, 0, 1, MinValue, Index, 1, MaxStr, True, .Value)
                                                End Select
                                            End If
                                            Dim TimeArray(1) As Integer
                                            TimeArray(1) = ValveJctArray(m)
                                            ' Separately reads the value at TimeStep. This is the
                                            ' value used for JctError and stored as the violating
                                            ' value.
                                            GetValveSumOutputVars(1, TimeArray, ParamValue, ParamID, BadValue, 1, True, TimeStep, True)
                                            MaxValue = ParamValue(1)
                                    End Select
                                    ' Values that are not above the special output flag are
                                    ' treated as having no result, so they never raise an error.
                                    ' For example, with a minimum limit of 50, a value of 42 sets
                                    ' JctError, while a value equal to the flag does not.
                                    JctError = False
                                    Select Case MMEnum
                                        Case MaxMinEnum.MinFlag
                                            If (MaxValue < .Value And MaxValue > Common_Mod.GetSpecialOutputFlags()) Then
                                                JctError = True
                                            End If
                                        Case MaxMinEnum.MaxFlag
                                            If (MaxValue > .Value And MaxValue > Common_Mod.GetSpecialOutputFlags()) Then
                                                JctError = True
                                            End If
                                    End Select
                                    ' Messages are built only when SetupOutput is set. For XTS
                                    ' they are based on the time-range extreme, not the single
                                    ' time step read above.
                                    If SetupOutput Then
                                        AlertStatus = False
                                        Dim ArrayList As New List(Of String)
                                        Dim AddLengthUnit As Boolean = False
                                        Select Case MMEnum
                                            Case MaxMinEnum.MinFlag
                                                ' This is the minimum case. TransMinValue is below
                                                ' the limit and is a real value, not the special
                                                ' flag.
                                                If (TransMinValue < .Value And TransMinValue > Common_Mod.GetSpecialOutputFlags()) Then
                                                    ' Water-hammer runs use the Steady message variant,
                                                    ' and every other analysis type uses the plain one.
                                                    ' The three strings are the parameter name with any
                                                    ' average marker stripped, the limit with its
                                                    ' display unit, and the junction number and name
                                                    ' with the side label.
                                                    If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                                                        If .Parameter >= 0 Then
                                                            ArrayList.Add(CommonStrings.StripAvg(ComponentData.ValveSumOutputParams(.Parameter).OutputCtrlName))
                                                            ArrayList.Add(CommonStrings.ToSTR(.Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.ValveSumOutputParams(.Parameter).UnitType, .Units))
                                                            ArrayList.Add(JctObj(k).NumberAndName + OutputCtrlQualifierStr)
                                                            NotifyMessage = MessageMgr.messageTypeEnum.DAValveMinSteady
                                                        End If
                                                    Else
                                                        If .Parameter >= 0 Then
                                                            ArrayList.Add(CommonStrings.StripAvg(ComponentData.ValveSumOutputParams(.Parameter).OutputCtrlName))
                                                            ArrayList.Add(CommonStrings.ToSTR(.Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.ValveSumOutputParams(.Parameter).UnitType, .Units))
                                                            ArrayList.Add(JctObj(k).NumberAndName + OutputCtrlQualifierStr)
                                                            NotifyMessage = MessageMgr.messageTypeEnum.DAValveMin
                                                        End If
                                                    End If
                                                    ' XTS messages get a fourth, parenthesised string
                                                    ' with the time at which the extreme occurred. They
                                                    ' are flagged with AddLengthUnit for addMessage.
                                                    If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                                        ArrayList.Add(CommonStrings.AddParen(TransMinStr & " " & Units_Mod.GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat), False))
                                                        AddLengthUnit = True
                                                    End If
                                                    AlertStatus = True
                                                End If
                                            Case MaxMinEnum.MaxFlag
                                                ' In the maximum case, MinValue holds the value to
                                                ' compare. For XTS it is the maximum found over the
                                                ' time range.
                                                If (MinValue > .Value And MinValue > Common_Mod.GetSpecialOutputFlags()) Then
                                                    If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                                                        If .Parameter >= 0 Then
                                                            ArrayList.Add(CommonStrings.StripAvg(ComponentData.ValveSumOutputParams(.Parameter).OutputCtrlName))
                                                            ' The unit is appended only when the alert's units
                                                            ' string holds a unit, so unitless parameters show
                                                            ' just the number.
                                                            If CommonStrings.UnitsExist(.Units) Then
                                                                ArrayList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.ValveSumOutputParams(.Parameter).UnitType, .Units)))
                                                            Else
                                                                ArrayList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                            End If
                                                            ArrayList.Add(JctObj(k).NumberAndName + OutputCtrlQualifierStr)
                                                            NotifyMessage = MessageMgr.messageTypeEnum.DAValveMaxSteady
                                                        End If
                                                    Else
                                                        If .Parameter >= 0 Then
                                                            ArrayList.Add(CommonStrings.StripAvg(ComponentData.ValveSumOutputParams(.Parameter).OutputCtrlName))
                                                            If CommonStrings.UnitsExist(.Units) Then
                                                                ArrayList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.ValveSumOutputParams(.Parameter).UnitType, .Units)))
                                                            Else
                                                                ArrayList.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(.Value)))
                                                            End If
                                                            ArrayList.Add(JctObj(k).NumberAndName + OutputCtrlQualifierStr)
                                                            NotifyMessage = MessageMgr.messageTypeEnum.DAValveMax
                                                        End If
                                                    End If
                                                    If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                                        ArrayList.Add(CommonStrings.AddParen(MaxStr & " " & Units_Mod.GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat), False))
                                                        AddLengthUnit = True
                                                    End If
                                                    AlertStatus = True
                                                End If
                                        End Select
                                        ' NotifyMessage and ArrayList are only filled when
                                        ' .Parameter is not negative. The message is keyed to the
                                        ' junction's number.
                                        If AlertStatus And Not MessageSuppressed Then
                                            MessageManager.addMessage(NotifyMessage, ArrayList, JctObj(k).Number, AddLengthUnit)
                                        End If
                                    End If

                                    ' Hit status is kept in a dictionary keyed by junction number.
                                    ' The entry is read, changed and written back so the change is
                                    ' stored in the dictionary. Batch runs skip this and the grid
                                    ' colouring.
                                    If JctError And Not ValvePosOut And Not BatchMode Then
                                        ObjectHitParam = ComponentData.DesignAlertMgr.DesignAlertSet(AlertSetIndex).DesignAlertParam(ParamIndex).DAHitStatusDict(JctObj(k).Number)
                                        ObjectHitParam.DAHitStatus = True
                                        ObjectHitParam.SteadyViolatingValue = MaxValue
                                        ComponentData.DesignAlertMgr.DesignAlertSet(AlertSetIndex).DesignAlertParam(ParamIndex).DAHitStatusDict(JctObj(k).Number) = ObjectHitParam
                                        'Update the summary grid cell background color for out of bounds values.
                                        If JctObj(k).ShowInOutput <> 0 Then
                                            If ParamID >= 0 Then
                                                ' Looks up the junction's row in the valve summary
                                                ' grid for the current scenario. A row of 0 or less
                                                ' means it is not shown, and nothing is coloured.
                                                Row = GetOutputRowForObjIndex(objtypesEnum.objtypeValveSummary, k, ScenarioMgr.CurrentNumber)
                                                ' Type 27 junctions take two consecutive rows. The
                                                ' downstream pass, marked by a negative entry,
                                                ' colours the row after the upstream row.
                                                If ValveJctArray(m) < 0 Then
                                                    Row = Row + 1 'For the second pass through the list of valves, the second row colors only.
                                                End If
                                                If Row > 0 Then
                                                    ' Only the columns whose display-order entry matches
                                                    ' this ParamID are coloured. Their grid column is
                                                    ' offset by NumOutputsSetup.
                                                    For GridRow = 1 To ComponentData.OutputData.NumValveSumParamsUsed
                                                        If ComponentData.OutputData.DisplayOrderValveSum(GridRow).ParamID = ParamID Then
                                                            ColNum = ComponentData.OutputData.DisplayOrderValveSum(GridRow).GridColumn + NumOutputsSetup
                                                            ' With reverse colours set, the cell gets the alert
                                                            ' background and is then also inverted. Otherwise it
                                                            ' only gets the background colour.
                                                            If ComponentData.OutputData.DesignAlertReverseColors Then
                                                                CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(3), ComponentData.OutputData.DesignAlertBackColor, Row, ColNum)
                                                                CommonControls.SetGridCellColorInvert(FORMOutput.GRDLST_Summary(3), True, Row, ColNum)
                                                            Else
                                                                CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(3), ComponentData.OutputData.DesignAlertBackColor, Row, ColNum)
                                                            End If
                                                        End If
                                                    Next GridRow
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' When there is no error, or in batch mode, the stored
                                        ' violating value is set to Single.MinValue. DAHitStatus
                                        ' is left as it was, so an earlier hit stays set.
                                        ObjectHitParam = ComponentData.DesignAlertMgr.DesignAlertSet(AlertSetIndex).DesignAlertParam(ParamIndex).DAHitStatusDict(JctObj(k).Number)
                                        ObjectHitParam.SteadyViolatingValue = Single.MinValue
                                        ComponentData.DesignAlertMgr.DesignAlertSet(AlertSetIndex).DesignAlertParam(ParamIndex).DAHitStatusDict(JctObj(k).Number) = ObjectHitParam
                                    End If

                                    ' For XTS runs with a raised alert, each time entry that
                                    ' crosses the limit is coloured in the transient summary grid.
                                    ' The junction must be shown and have a start row greater than
                                    ' 0.
                                    If AlertStatus And GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                        If (JctObj(k).ShowInOutput And (JctObj(k).OutputSumTransGridStartRow > 0) And Not BatchMode) Then
                                            ' The comparison uses each time entry, but the check
                                            ' against the special flag uses the overall extreme
                                            ' found for the valve.
                                            For NumParamInRange = 0 To TimeIndex
                                                ParamInRange = False
                                                Select Case MMEnum
                                                    Case MaxMinEnum.MinFlag
                                                        If (MaxParamValueList(NumParamInRange) < .Value And TransMinValue > Common_Mod.GetSpecialOutputFlags()) Then
                                                            ParamInRange = True
                                                        End If
                                                    Case MaxMinEnum.MaxFlag
                                                        If (MaxParamValueList(NumParamInRange) > .Value And MinValue > Common_Mod.GetSpecialOutputFlags()) Then
                                                            ParamInRange = True
                                                        End If
                                                End Select
                                                If ParamInRange Then
                                                    If ParamID >= 0 Then
                                                        For GridRow = 1 To ComponentData.OutputData.NumValveTransSumParamsUsed
                                                            If ComponentData.OutputData.DisplayOrderValveTrans(GridRow).ParamID = ParamID Then
                                                                ' Each time entry has its own row after the
                                                                ' junction's start row. For the downstream pass the
                                                                ' rows are shifted past the first block. For
                                                                ' example, with a start row of 5 and TimeIndex 3,
                                                                ' the upstream rows are 5 to 8 and the downstream
                                                                ' rows are 9 to 12.
                                                                Row = JctObj(k).OutputSumTransGridStartRow + NumParamInRange
                                                                If ValveJctArray(m) < 0 Then 'For the second pass through the list of valves, the second set of rows colors only.
                                                                    Row = Row + TimeIndex + 1
                                                                End If
                                                                If ComponentData.OutputData.DesignAlertReverseColors Then
                                                                    CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(4), ComponentData.OutputData.DesignAlertBackColor, Row, ComponentData.OutputData.DisplayOrderValveTrans(GridRow).GridColumn)
                                                                    CommonControls.SetGridCellColorInvert(FORMOutput.GRDLST_Summary(4), True, Row, ComponentData.OutputData.DisplayOrderValveTrans(GridRow).GridColumn)
                                                                Else
                                                                    CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(4), ComponentData.OutputData.DesignAlertBackColor, Row, ComponentData.OutputData.DisplayOrderValveTrans(GridRow).GridColumn)
                                                                End If
                                                            End If
                                                        Next GridRow

                                                    End If
                                                End If
                                            Next NumParamInRange
                                        End If
                                    End If


                                End If
                            Next QualIndex
                        End With
                    Next ParamIndex

                End If
            Next j

        Next m


        ' These are the same conditions under which the transient output file was opened, so a
        ' file opened above is closed here. The early return when the file fails to open means a
        ' file that never opened is never reached here.
        If Not UseOutputFileOnly Then
            If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                If (TransientSolverError = SolveMod.SolverErrorEnum.NO_ERRORS) Then
                    With TransOutFile
                        .CloseFile()
                    End With
                End If
            End If
        End If
    End Sub
#End Region ' Design Alerts

End Module
