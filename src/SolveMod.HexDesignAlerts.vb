' Checks every heat exchanger design alert attached to a junction against the latest solver
' results and reports each limit that is crossed. For each junction, each alert set of the heat
' exchanger summary type is walked parameter by parameter, and each output variant of a parameter
' is resolved to an output column ID. The value is read from the solver's summary output, or for
' XTS transients scanned over the whole time range for its extremum, then compared with the alert
' limit. A crossed limit can queue a message, record a hit on the alert, and tint the matching
' cells in the summary and transient output grids.
Imports CodeBase.ComponentDataTypes
Imports CodeBase.GlobalDeclarations
Imports CodeBase.ComponentData

Imports DevExpress.XtraCharts
Imports System.Math
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Module SolveMod

#Region " Solve Module Variables "

#Region "Common Variables"

#End Region

#End Region

#Region " CheckForDesignConditions "

    ''' <summary>
    ''' SetupOutput controls whether messages are built and whether the XTS time range is scanned;
    ''' TimeStep is passed through to the output reader so a single step's value can be tested. The
    ''' transient output file opened below, when it is opened, is closed at the end under the same
    ''' condition, so every path through the loop must reach the end of the routine rather than exit
    ''' early.
    ''' </summary>
    Private Sub DispHexDesignAlerts(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)

        'Displays and produces notification messages and error status flags for
        ' Heat Ex design alerts that are exceeded.

        Dim JunctionsIndex(MaxJctIndex) As Integer, MaxMinParamExists As Boolean, ParamViolated As Boolean, AlertViolatingValue() As Double
        Dim IOVarIdent As Integer, ParamID As Integer, DefaultParamID As Integer, VType As Integer
        Dim MaxHeatExTempDiff As Double
        Dim MaxHexTempDiff As Double, MinHexTempDiff As Double
        Dim NetToSecondary As Boolean
        Dim y As Integer, ctr As Integer, j As Integer, AlertTested As Boolean, AlArrayIndex As Integer, n As Integer
        Dim OutputExists As Boolean
        Dim MM As MaxMinEnum
        Dim UnitsMetric As Boolean
        Dim NumMultiOutputMsgParams As Integer, MultiMsgJct As Integer, i As Integer
        Dim SecondaryDesc As String, PrimaryDesc As String, OtherDesc As String, TestDesc As String, Units As String
        Dim MaxVal(1) As Double
        Dim MinValTime As String, MaxValTime As String
        Dim NumJcts As Integer, IOVarNum As Integer, OutputRow As Integer, OutputCol As Integer, ColOffset As Integer, MaxMinIndex As Integer
        Dim WarnErrMsg As Boolean, MsgType As MessageMgr.messageTypeEnum
        Dim Col As Integer, LineRow As Integer, ColViolated As Boolean

        ' Suffixes appended to the junction name in a message, picked by the variant type returned
        ' for each output variant: type 1 gets this first string, type 2 the second, and any other
        ' type gets none.
        SecondaryDesc = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Upstream", "", "", "", "", "", "")
        PrimaryDesc = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Downstream", "", "", "", "", "", "")
        OtherDesc = ""
        UnitsMetric = True

        ' Fills JunctionsIndex from position 1 with the indexes of the selected junctions and sets
        ' NumJcts to their count; the loop below reads only positions 1 to NumJcts.
        Call FillJctArray(ObjSelectEnum.ObjSelectAll, JunctionsIndex, NumJcts, True, -1, 15)
        ' With no junctions there is nothing to test, and the routine leaves before the transient
        ' file is opened, so no close is needed.
        If NumJcts = 0 Then Exit Sub

        ColOffset = 0
        Dim NumMsgParams As Integer

        ' For waterhammer transients, results are read from the transient output file unless
        ' output comes only from file reading, so the file is opened once here for all junctions
        ' rather than per alert. The same three-part test guards the close at the end.
        If Not UseOutputFileOnly AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
            TransOutFile.OpenFile(False, -1, False, False)
        End If

        For i = 1 To NumJcts
            j = JunctionsIndex(i)

            ' The value array is re-sized for each junction that has alerts, which also clears any
            ' value left from the previous junction; only element 1 is read after each output
            ' call.
            If JctObj(j).NumDesignAlerts > 0 Then ReDim AlertViolatingValue(JunctionsIndex(i))
            For ctr = 1 To JctObj(j).NumDesignAlerts
                ' The junction stores alert set IDs, not positions, so each ID is mapped to the
                ' set's index n in the manager before the set is inspected.
                n = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(JctObj(j).DesignAlertSetID(ctr))
                ' Only sets whose object type is the heat exchanger summary are handled; alert
                ' sets of any other type attached to the junction are passed over.
                Select Case ComponentData.DesignAlertMgr.DesignAlertSet(n).DASetObjType
                        Case ComponentData.objtypesEnum.objtypeHexSummary   'Heat Exchanger Design Alerts For Junctions
                            For AlArrayIndex = 1 To ComponentData.DesignAlertMgr.DesignAlertSet(n).NumDesignAlertParams
                                ParamID = 0
                                DefaultParamID = 0
                                OutputExists = False
                                NetToSecondary = False
                                With ComponentData.DesignAlertMgr.DesignAlertSet(n).DesignAlertParam(AlArrayIndex)
                                    MM = .MinMax
                                    AlertTested = False
                                    MaxMinParamExists = False
                                    ' Called first with variant number 0 to learn how many output
                                    ' variants the alert parameter has (returned in IOVarIdent);
                                    ' the loop then asks for each variant in turn.
                                    ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(ComponentData.objtypesEnum.objtypeHexSummary, .Parameter, 0, MM, IOVarIdent, ParamID, VType, DefaultParamID)
                                    For IOVarNum = 1 To IOVarIdent
                                        ' For each variant this returns the output column ID in
                                        ' ParamID and the variant type in VType; a ParamID of 0
                                        ' means the variant has no output to test and it is
                                        ' skipped.
                                        ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(ComponentData.objtypesEnum.objtypeHexSummary, .Parameter, IOVarNum, MM, NumMultiOutputMsgParams, ParamID, VType, DefaultParamID)
                                        Select Case VType
                                             Case 1
                                                TestDesc = SecondaryDesc
                                            Case 2
                                                TestDesc = PrimaryDesc
                                            Case Else
                                                TestDesc = OtherDesc
                                        End Select
                                        ' Units is taken from the alert so the value is fetched in
                                        ' the same units as the limit it is compared with.
                                        If ParamID <> 0 And Not AlertTested Then
                                            Units = .Units

                                            Select Case FORMMDI.AnalysisType
                                                Case analysisTypeEnum.analysisTypeSteady, analysisTypeEnum.analysisTypeTransientWH
                                                    ' Steady and waterhammer runs yield one value per
                                                    ' heat exchanger, fetched into element 1; a negative
                                                    ' ParamID skips the fetch.
                                                    If ParamID >= 0 Then
                                                        Call GetHexSumOutputVars(1, {Nothing, j}, AlertViolatingValue, ParamID, Units, 1, True, TimeStep, UseOutputFileOnly)

                                                    End If
                                                ' With only one value available, that value stands
                                                ' as both the minimum and the maximum used by the
                                                ' message tests below.
                                                MaxHeatExTempDiff = AlertViolatingValue(1)
                                                MaxHexTempDiff = MaxHeatExTempDiff
                                                MinHexTempDiff = MaxHeatExTempDiff
                                        ' XTS transients test two things: the extremum over all
                                        ' time points, which drives the message and the transient
                                        ' grid, and the single value at TimeStep, which drives the
                                        ' hit status and the summary grid.
                                        Case analysisTypeEnum.analysisTypeTransientXTS
                                                If SetupOutput Then
                                                    ' Fills MaxVal with this heat exchanger's value at
                                                    ' each time point and NumMsgParams with the count
                                                    ' used by the scan and by the transient grid loop
                                                    ' further down.
                                                    Call GetHexOutputVarsTimeRangeSingleHex(MaxVal, NumMsgParams, ParamID, Units, j, True)
                                                    ' Only the extremum the alert cares about is found,
                                                    ' along with its time as text; the other extreme
                                                    ' variable keeps whatever it last held.
                                                    Select Case MM
                                                        Case MaxMinEnum.MinFlag
                                                                Call FindMaxMinLimitInArrayD(MaxVal, NumMsgParams, 0, MaxMinEnum.MinFlag, MinHexTempDiff, MaxMinIndex, 1, MinValTime, True, .Value)

                                                        Case MaxMinEnum.MaxFlag
                                                                Call FindMaxMinLimitInArrayD(MaxVal, NumMsgParams, 0, MaxMinEnum.MaxFlag, MaxHexTempDiff, MaxMinIndex, 1, MaxValTime, True, .Value)
                                                        End Select
                                                End If
                                                ' Reads the single value for TimeStep from file
                                                ' output, whatever UseOutputFileOnly is set to.
                                                Call GetHexSumOutputVars(1, {Nothing, j}, AlertViolatingValue, ParamID, Units, 1, True, TimeStep, True)
                                                MaxHeatExTempDiff = AlertViolatingValue(1)

                                            End Select

                                            ' A value counts as crossing the limit only if it is
                                            ' also greater than the value returned by
                                            ' GetSpecialOutputFlags(0, True), so values at or
                                            ' below that level never raise an alert. For example,
                                            ' a minimum limit of 5 with a value of 3 is a
                                            ' violation when 3 is above that level.
                                            ParamViolated = False
                                            Select Case MM
                                                Case MaxMinEnum.MinFlag

                                                If MaxHeatExTempDiff < .Value And MaxHeatExTempDiff > GetSpecialOutputFlags(0, True) Then
                                                    ParamViolated = True
                                                End If
                                                Case MaxMinEnum.MaxFlag
                                                If MaxHeatExTempDiff > .Value And MaxHeatExTempDiff > GetSpecialOutputFlags(0, True) Then
                                                    ParamViolated = True
                                                End If
                                            End Select

                                        ' Messages are tested with the extremum (MinHexTempDiff or
                                        ' MaxHexTempDiff) rather than the single value, so for XTS
                                        ' a message appears when any time point crosses the limit,
                                        ' even if the current step does not.
                                        If SetupOutput = True Then
                                            WarnErrMsg = False
                                            Dim ErrorMsg As New List(Of String)
                                            Dim MMColParen As Boolean = False

                                            Select Case MM
                                                Case MaxMinEnum.MinFlag

                                                    ' The message parts, in order, are the parameter
                                                    ' name with StripAvg applied, the limit with its
                                                    ' display unit, and the junction number and name
                                                    ' with the upstream or downstream suffix.
                                                    If MinHexTempDiff < .Value And MinHexTempDiff > GetSpecialOutputFlags(0, True) Then

                                                        ' Waterhammer runs use the message types ending in
                                                        ' Steady; steady and XTS runs use the plain types.
                                                        ' If .Parameter is negative no parts are added and
                                                        ' MsgType keeps its previous value.
                                                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                                                            If .Parameter >= 0 Then
                                                                ErrorMsg.Add(StripAvg(HexSumOutputParams(.Parameter).OutputCtrlName))
                                                                ErrorMsg.Add(ToSTR(.Value) & " " & GetCustomDisplayUnit(HexSumOutputParams(.Parameter).UnitType, .Units))
                                                                ErrorMsg.Add(JctObj(j).NumberAndName(False, 1, True) & TestDesc)
                                                                MsgType = MessageMgr.messageTypeEnum.DAHeatExMinSteady
                                                            End If
                                                        Else
                                                            If .Parameter >= 0 Then
                                                                ErrorMsg.Add(StripAvg(HexSumOutputParams(.Parameter).OutputCtrlName))
                                                                ErrorMsg.Add(ToSTR(.Value) & " " & GetCustomDisplayUnit(HexSumOutputParams(.Parameter).UnitType, .Units))
                                                                ErrorMsg.Add(JctObj(j).NumberAndName(False, 1, True) & TestDesc)
                                                                MsgType = MessageMgr.messageTypeEnum.DAHeatExMin
                                                            End If
                                                        End If
                                                        ' XTS messages gain a fourth part, the time of the
                                                        ' extremum in parentheses, and MMColParen tells the
                                                        ' message manager that this part is present.
                                                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                                            ErrorMsg.Add(AddParen(MinValTime & " " & GetCustomDisplayUnit(_DisplayUnitTypeEnum.Time, ComponentData.OutputData.TimeFormat), False))
                                                            MMColParen = True
                                                        End If
                                                        WarnErrMsg = True
                                                    End If
                                                Case MaxMinEnum.MaxFlag

                                                    ' Same layout as the minimum case, except that the
                                                    ' unit is left off the limit when UnitsExist reports
                                                    ' none for the alert's units.
                                                    If MaxHexTempDiff > .Value And MaxHexTempDiff > GetSpecialOutputFlags(0, True) Then

                                                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                                                            If .Parameter >= 0 Then
                                                                ErrorMsg.Add(StripAvg(HexSumOutputParams(.Parameter).OutputCtrlName))
                                                                If Not UnitsExist(.Units) Then
                                                                    ErrorMsg.Add(StripAvg(ToSTR(.Value)))
                                                                Else
                                                                    ErrorMsg.Add(StripAvg(ToSTR(.Value) & " " & GetCustomDisplayUnit(HexSumOutputParams(.Parameter).UnitType, .Units)))
                                                                End If
                                                                ErrorMsg.Add(JctObj(j).NumberAndName(False, 1, True) & TestDesc)
                                                                MsgType = MessageMgr.messageTypeEnum.DAHeatExMaxSteady
                                                            End If
                                                        Else
                                                            If .Parameter >= 0 Then
                                                                ErrorMsg.Add(StripAvg(HexSumOutputParams(.Parameter).OutputCtrlName))
                                                                If Not UnitsExist(.Units) Then
                                                                    ErrorMsg.Add(StripAvg(ToSTR(.Value)))
                                                                Else
                                                                    ErrorMsg.Add(StripAvg(ToSTR(.Value) & " " & GetCustomDisplayUnit(HexSumOutputParams(.Parameter).UnitType, .Units)))
                                                                End If
                                                                ErrorMsg.Add(JctObj(j).NumberAndName(False, 1, True) & TestDesc)
                                                                MsgType = MessageMgr.messageTypeEnum.DAHeatExMax
                                                            End If
                                                        End If
                                                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                                            ErrorMsg.Add(AddParen(MaxValTime & " " & GetCustomDisplayUnit(_DisplayUnitTypeEnum.Time, ComponentData.OutputData.TimeFormat), False))
                                                            MMColParen = True
                                                        End If

                                                        WarnErrMsg = True
                                                    End If
                                            End Select

                                            ' A message is queued against the junction's number
                                            ' only when a limit was crossed and MaxMinParamExists
                                            ' is still False.
                                            If WarnErrMsg And Not MaxMinParamExists Then
                                                MessageManager.addMessage(MsgType, ErrorMsg, JctObj(j).Number, MMColParen)
                                            End If
                                        End If

                                        ' Hit status and summary grid tinting are skipped in batch
                                        ' mode and whenever the single value did not cross the
                                        ' limit; the Else branch below runs in all those cases.
                                        If ParamViolated And Not AlertTested And Not BatchMode Then
                                            ' The hit entry is keyed by junction number. It is
                                            ' read, changed and written back so the change reaches
                                            ' the dictionary even when the entry is a value type
                                            ' held as a copy.
                                            Dim HitStatus As DesignAlert.DAObjHitStruct = ComponentData.DesignAlertMgr.DesignAlertSet(n).DesignAlertParam(AlArrayIndex).DAHitStatusDict(JctObj(j).Number)
                                            HitStatus.DAHitStatus = True
                                            HitStatus.SteadyViolatingValue = CSng(MaxHeatExTempDiff)
                                            ComponentData.DesignAlertMgr.DesignAlertSet(n).DesignAlertParam(AlArrayIndex).DAHitStatusDict(JctObj(j).Number) = HitStatus
                                            If JctObj(j).ShowInOutput Then
                                                If ParamID >= 0 Then
                                                    ' The summary grid row for this heat exchanger in
                                                    ' the current scenario is looked up; a row of 0 or
                                                    ' less means it is not shown and no cell is tinted.
                                                    OutputRow = GetOutputRowForObjIndex(ComponentData.objtypesEnum.objtypeHexSummary, j, ComponentData.ScenarioMgr.CurrentNumber)
                                                    If OutputRow > 0 Then
                                                        ' Every displayed summary column whose ID matches
                                                        ' ParamID is tinted; ColOffset is 0, so the grid
                                                        ' column is used unchanged.
                                                        For y = 1 To ComponentData.OutputData.NumHexSumParamsUsed
                                                            If ComponentData.OutputData.DisplayOrderHexSum(y).ParamID = ParamID Then
                                                                OutputCol = ComponentData.OutputData.DisplayOrderHexSum(y).GridColumn + ColOffset
                                                                ' With reversed colours the background is set and
                                                                ' the cell's colours are then inverted; otherwise
                                                                ' only the alert background colour is applied.
                                                                If OutputData.DesignAlertReverseColors Then
                                                                    Call SetGridCellColor(FORMOutput.GRDLST_Summary(5), OutputData.DesignAlertBackColor, OutputRow, OutputCol)
                                                                    Call SetGridCellColorInvert(FORMOutput.GRDLST_Summary(5), True, OutputRow, OutputCol)
                                                                Else
                                                                    Call SetGridCellColor(FORMOutput.GRDLST_Summary(5), OutputData.DesignAlertBackColor, OutputRow, OutputCol)
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            End If
                                        Else
                                            ' When no hit is recorded, only the violating value is
                                            ' reset to Single.MinValue; the DAHitStatus flag is
                                            ' left as it was.
                                            Dim HitStatus As DesignAlert.DAObjHitStruct = ComponentData.DesignAlertMgr.DesignAlertSet(n).DesignAlertParam(AlArrayIndex).DAHitStatusDict(JctObj(j).Number)
                                            HitStatus.SteadyViolatingValue = Single.MinValue
                                            ComponentData.DesignAlertMgr.DesignAlertSet(n).DesignAlertParam(AlArrayIndex).DAHitStatusDict(JctObj(j).Number) = HitStatus
                                        End If

                                            ' For XTS runs that produced a message, each time
                                            ' point of this heat exchanger in the transient grid
                                            ' is re-tested so that only the rows that cross the
                                            ' limit are tinted. The junction must be shown, have a
                                            ' start row above 0, and batch mode must be off.
                                            If WarnErrMsg And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                                If JctObj(j).ShowInOutput And JctObj(j).OutputSumTransGridStartRow > 0 And Not BatchMode Then

                                                    ' Col runs from 0 to NumMsgParams, indexing the
                                                    ' MaxVal array filled by the time range read above.
                                                    For Col = 0 To NumMsgParams
                                                        ColViolated = False
                                                        Select Case MM
                                                            Case MaxMinEnum.MinFlag
                                                                ' Each time point is compared with the limit on its
                                                                ' own, while the special flag test uses the extremum
                                                                ' found for the whole range.
                                                                If MaxVal(Col) < .Value And MinHexTempDiff > GetSpecialOutputFlags(0, True) Then
                                                                    ColViolated = True
                                                                End If
                                                            Case MaxMinEnum.MaxFlag
                                                                If MaxVal(Col) > .Value And MaxHexTempDiff > GetSpecialOutputFlags(0, True) Then
                                                                    ColViolated = True
                                                                End If
                                                        End Select
                                                        If ColViolated Then
                                                            If ParamID >= 0 Then
                                                                For y = 1 To ComponentData.OutputData.NumHexTransSumParamsUsed
                                                                    If ComponentData.OutputData.DisplayOrderHexTrans(y).ParamID = ParamID Then
                                                                        ' Rows for this heat exchanger start at its
                                                                        ' transient start row, one per time point; with a
                                                                        ' start row of 10, Col 3 lands on row 13.
                                                                        LineRow = JctObj(j).OutputSumTransGridStartRow + Col
                                                                        If OutputData.DesignAlertReverseColors Then
                                                                            Call SetGridCellColor(FORMOutput.GRDLST_Summary(6), OutputData.DesignAlertBackColor, LineRow, ComponentData.OutputData.DisplayOrderHexTrans(y).GridColumn)
                                                                            Call SetGridCellColorInvert(FORMOutput.GRDLST_Summary(6), True, LineRow, ComponentData.OutputData.DisplayOrderHexTrans(y).GridColumn)
                                                                        Else
                                                                            Call SetGridCellColor(FORMOutput.GRDLST_Summary(6), OutputData.DesignAlertBackColor, LineRow, ComponentData.OutputData.DisplayOrderHexTrans(y).GridColumn)
                                                                        End If

                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    Next Col
                                                End If
                                            End If
                                        End If
                                    Next
                                End With

                            Next

                End Select
            Next
        Next

        ' Closes the transient output file under the same condition that opened it, so it is
        ' closed exactly when it was opened.
        If Not UseOutputFileOnly AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
            TransOutFile.CloseFile(False)
        End If

    End Sub


#End Region

End Module
