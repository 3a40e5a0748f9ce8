' Checks every junction's design alerts after a solve and reports each limit that the computed
' output crosses. Junctions are walked in output display order. Each linked junction alert set is
' resolved through DesignAlertMgr, which gives the output parameter and rows to test. The value
' comes from GetJctOutputVars, or from a search over the whole time range in XTS transients. A
' violation adds a message, updates the alert's per-junction hit record and colours the matching
' output grid cells. In waterhammer runs the transient output file is opened before the junction
' loop and closed after it, so reads can happen in between.
Option Compare Text
Option Explicit On

Imports System.Math
Imports FTGL
Imports System.Net.WebRequestMethods
Imports System.Data.Common
Imports System.Drawing.Design
Imports System.Net.Security
Imports System.Reflection.Emit
Imports stdole
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Module SolveMod

    ''' <summary>
    ''' SetupOutput decides whether messages are built; in XTS runs it also decides whether the time
    ''' range is searched for extremes. TimeStep is used only on the XTS path, where it picks the
    ''' step read into Value1. Neither ByRef argument is assigned here.
    ''' </summary>
    Private Sub DispJctDesignAlerts(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)
        'This subroutine checks design alarms and if exceeded creates a warning message
        'Allow both steady state and transient design alerts to be checked and value displayed (grids are different)

        Dim DAIndx As Integer
        ' Index into JctObj of the junction being checked, mapped from its display row.
        Dim EOrderIndx As Integer
        Dim JctOrderIndx As Integer
        Dim RowOffset As Integer
        ' Output parameter to read for the current alert row; 0 means the row has nothing to
        ' check.
        Dim ParamID As Integer
        Dim ParamIDMatch As Integer
        Dim RI As Integer
        Dim Alert As DesignAlert
        Dim PumpStatus As Boolean
        Dim HitAlertLimit As Boolean
        Dim HitChkAlert As Boolean
        Dim NoValueToCheck As Boolean
        Dim AlertObjIndx As Integer
        Dim FirstCheckID As Integer
        Dim RowIndx As Integer
        Dim TotOWU1RowIndx As Integer
        ' Row count returned by the first GetCalcOutputParamIDFromAlertParam call, which asks with
        ' row 0.
        Dim NumRows As Integer
        Dim VarUnit As String
        Dim VarUnitType As Integer
        Dim ParamFoundForTimeStep As Boolean
        ' Sized per junction so that Value(EOrderIndx) is a valid slot for GetJctOutputVars to
        ' fill.
        Dim Value() As Double
        ' Value1 is the value used for the hit record and grid colouring. Value2 and Value3 are
        ' the values used for max and min messages; they equal Value1 except in XTS runs, where
        ' they hold the time-range maximum and minimum.
        Dim Value1 As Double
        Dim Value2 As Double
        Dim Value3 As Double
        Dim OutputTime As String
        Dim OutputTimeMin As String
        Dim TimeRow As Integer
        Dim LimitIndx As Integer
        ' Holds the per-time-step series for one junction in XTS runs; TimeRow is its last index.
        Dim ValueArray(1) As Double
        Dim DisplayValue As String
        Dim Upstream As String
        Dim Downstream As String
        Dim NA As String
        Dim NoFlg As Boolean
        Dim JIndex As Integer
        Dim ChkDAMinMaxStatus As MaxMinEnum
        Dim DisplayValInTable As Boolean
        Dim NotCalcRow As Boolean
        Dim MsgType As MessageMgr.messageTypeEnum
        Dim RetArray As List(Of String)
        Dim AddTimeToMessage As Boolean
        Dim traceMsg As Boolean
        Dim RowInColumn As Integer
        Dim ParamIndx As Integer
        Dim JctTypeIndx As Integer
        Dim GridRowIndx As Integer

        ' Leading space lets the suffix be appended straight after the junction number and name in
        ' a message.
        Upstream = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Upstream", "", "", "", "", "", "")
        Downstream = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Downstream", "", "", "", "", "", "")
        ' Empty suffix, used when the unit type is neither flow nor differential pressure.
        NA = ""
        DisplayValInTable = True
        NotCalcRow = False

        ' FillJctArray is given the full junction count and asked to select all junctions.
        JIndex = MaxJctIndex

        Dim JctList(MaxJctIndex) As Integer
        FillJctArray(ObjSelectEnum.ObjSelectAll, JctList, JIndex, False, -1, 0)

        ' The file is opened only for live waterhammer results without solver errors. If it fails
        ' to open, the sub returns before any alert is checked, so no messages or colours appear.
        If UseOutputFileOnly = False Then
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
                TransOutFile.OpenFile(False, -1, False, False)
                If TransOutFile.FileIsOpen = False Then
                    Exit Sub
                End If
            End If
        End If

        ' Display rows run 1 to MaxJctIndex, so alerts are checked and messages are added in the
        ' order the junctions are shown.
        For JctOrderIndx = 1 To MaxJctIndex
            EOrderIndx = JctIndexFromRow(JctOrderIndx)
            If JctObj(EOrderIndx).NumDesignAlerts > 0 Then
                ' Skipped for junctions with no alerts, because Value is read only inside the
                ' alert loop.
                ReDim Value(EOrderIndx)
            End If
            For AlertObjIndx = 1 To JctObj(EOrderIndx).NumDesignAlerts
                ' Each junction stores alert set IDs; these are turned into indexes into
                ' DesignAlertSet.
                DAIndx = DesignAlertMgr.GetDAIndexFromSetID(JctObj(EOrderIndx).DesignAlertSetID(AlertObjIndx))
                ' Only sets whose object type is junction are tested here; other set types linked
                ' to the junction are ignored.
                If DesignAlertMgr.DesignAlertSet(DAIndx).DASetObjType = objtypesEnum.objtypeJct Then

                    For RI = 1 To DesignAlertMgr.DesignAlertSet(DAIndx).NumDesignAlertParams
                        ' Per-row flags are reset for each alert parameter so that results from
                        ' the previous parameter cannot leak into this one.
                        ParamID = 0
                        ParamIDMatch = 0
                        PumpStatus = False
                        HitAlertLimit = False

                        Alert = DesignAlertMgr.DesignAlertSet(DAIndx).DesignAlertParam(RI)
                        ' The min/max flag sets the direction of every comparison below. A value
                        ' that is neither MinFlag nor MaxFlag gives no hit, no message and no
                        ' colouring.
                        ChkDAMinMaxStatus = CType(Alert.MinMax, MaxMinEnum)

                        ParamFoundForTimeStep = False
                        NoValueToCheck = False

                        'the ALL variable list (ID=0) is a special case where we want to check Total OWU1 which is the head delta for open channel. ALL is not valid for normal juncitons.
                        DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(objtypesEnum.objtypeJct, Alert.Parameter, 0, ChkDAMinMaxStatus, NumRows, ParamID, VarUnitType, ParamIDMatch)

                        For RowIndx = 1 To NumRows
                            ' The same lookup is called once per row; the fifth argument now
                            ' receives into FirstCheckID, and ParamID and VarUnitType come back
                            ' for that row.
                            DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(objtypesEnum.objtypeJct, Alert.Parameter, RowIndx, ChkDAMinMaxStatus, FirstCheckID, ParamID, VarUnitType, ParamIDMatch)
                            ' The unit type of the row picks the message suffix: flow gives
                            ' Upstream, differential pressure gives Downstream, and any other type
                            ' gives none.
                            Select Case VarUnitType
                                Case CompDispUnits.TP.FLOWTYPE
                                    DisplayValue = Upstream
                                Case CompDispUnits.TP.DIFFPRESTYPE
                                    DisplayValue = Downstream
                                Case Else
                                    DisplayValue = NA
                            End Select

                            ' Rows whose lookup returned ParamID 0 are skipped entirely.
                            If ParamID <> 0 And ParamFoundForTimeStep = False Then
                                VarUnit = Alert.Units
                                Select Case FORMMDI.AnalysisType
                                    Case analysisTypeEnum.analysisTypeSteady, analysisTypeEnum.analysisTypeTransientWH
                                        ' Steady runs, and waterhammer runs whose alerts use the
                                        ' steady state value, have one value, so Value1, Value2 and
                                        ' Value3 are equal and the live check and the message check
                                        ' agree.
                                        If ParamID >= 0 Then
                                            ' The last argument set passes UseOutputFileOnly, so
                                            ' the value is read from the output file when only
                                            ' file output is in use.
                                            GetJctOutputVars(Value, ParamID, VarUnit, EOrderIndx, True, -1, UseOutputFileOnly, 3, True)
                                        End If
                                        ' All three values are the same single result, so the min
                                        ' and max message tests below reduce to the live test.
                                        Value1 = Value(EOrderIndx)
                                        Value2 = Value1
                                        Value3 = Value1
                                    Case analysisTypeEnum.analysisTypeTransientXTS
                                        'separate grid, SetupOutput = True creates the grid
                                        If SetupOutput = True Then
                                            ' Fills ValueArray and TimeRow with this junction's
                                            ' series for the parameter across the output times.
                                            GetJctOutputVarsTimeRangeSingleJunction(ValueArray, TimeRow, ParamID, VarUnit, EOrderIndx, True)
                                            Select Case ChkDAMinMaxStatus
                                                Case MaxMinEnum.MinFlag
                                                    ' Puts the smallest value into Value3 and its time
                                                    ' into OutputTimeMin; the alert value is passed
                                                    ' along as the limit.
                                                    Call CommonNumbers.FindMaxMinLimitInArrayD(ValueArray, TimeRow, 0, MaxMinEnum.MinFlag, Value3, LimitIndx, 1, OutputTimeMin, True, Alert.Value)
                                                Case MaxMinEnum.MaxFlag
                                                    ' Puts the largest value into Value2 and its time
                                                    ' into OutputTime, the counterpart of the minimum
                                                    ' search.
                                                    Call CommonNumbers.FindMaxMinLimitInArrayD(ValueArray, TimeRow, 0, MaxMinEnum.MaxFlag, Value2, LimitIndx, 1, OutputTime, True, Alert.Value)
                                            End Select
                                        End If
                                        ' Value1 is the value at TimeStep and is always read from
                                        ' the output file here, whatever UseOutputFileOnly says.
                                        GetJctOutputVars(Value, ParamID, VarUnit, EOrderIndx, True, TimeStep, True, 3, True)
                                        Value1 = Value(EOrderIndx)
                                End Select

                                'This check is different than PipeSub and PumpSub but it does check the correct thing
                                HitChkAlert = False
                                Select Case ChkDAMinMaxStatus
                                    Case MaxMinEnum.MinFlag
                                        ' Values at or below GetSpecialOutputFlags(0, True) are
                                        ' treated as flag values rather than results, so they
                                        ' never raise an alert. Example: with a min limit of 10
                                        ' and a flag threshold below 8, a value of 8 is a hit.
                                        If Value1 < Alert.Value And Value1 > GetSpecialOutputFlags(0, True) Then
                                            HitChkAlert = True
                                        End If
                                    Case MaxMinEnum.MaxFlag
                                        If Value1 > Alert.Value And Value1 > GetSpecialOutputFlags(0, True) Then
                                            HitChkAlert = True
                                        End If
                                End Select

                                ' Messages are built only on the setup pass. They test Value3 for
                                ' min alerts and Value2 for max alerts, so in XTS runs a message
                                ' can appear even when the current TimeStep value is within the
                                ' limit.
                                If SetupOutput = True Then
                                    traceMsg = False
                                    RetArray = New List(Of String)
                                    AddTimeToMessage = False
                                    Select Case ChkDAMinMaxStatus
                                        Case MaxMinEnum.MinFlag
                                            'use steady state value
                                            If Value3 < Alert.Value And Value3 > GetSpecialOutputFlags(0, True) Then
                                                ' Waterhammer runs report with the Steady message
                                                ' types because their values are the steady state
                                                ' result.
                                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                                                    ' Alert.Parameter indexes JctOutputParams, so the
                                                    ' arguments are filled only for a non-negative
                                                    ' parameter; otherwise the message is added with an
                                                    ' empty argument list.
                                                    If Alert.Parameter >= 0 Then
                                                        RetArray.Add(CommonStrings.StripAvg(ComponentData.JctOutputParams(Alert.Parameter).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(Alert.Units) Then
                                                            ' The limit is shown in the alert's own units,
                                                            ' converted to their display form for the
                                                            ' parameter's unit type.
                                                            RetArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(Alert.Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.JctOutputParams(Alert.Parameter).UnitType, Alert.Units)))
                                                        Else
                                                            RetArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(Alert.Value)))
                                                        End If
                                                        ' The third message argument is the junction number
                                                        ' and name followed by the Upstream or Downstream
                                                        ' suffix.
                                                        RetArray.Add(JctObj(EOrderIndx).NumberAndName(False, 1, True) & DisplayValue)
                                                    End If
                                                    MsgType = MessageMgr.messageTypeEnum.DAJctMinSteady
                                                Else
                                                    If Alert.Parameter >= 0 Then
                                                        RetArray.Add(CommonStrings.StripAvg(ComponentData.JctOutputParams(Alert.Parameter).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(Alert.Units) Then
                                                            RetArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(Alert.Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.JctOutputParams(Alert.Parameter).UnitType, Alert.Units)))
                                                        Else
                                                            RetArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(Alert.Value)))
                                                        End If
                                                        ' For XTS min alerts the time of the minimum is
                                                        ' added in parentheses to the junction argument, not
                                                        ' as a separate item.
                                                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                                            RetArray.Add(JctObj(EOrderIndx).NumberAndName(False, 1, True) & DisplayValue & " " & CommonStrings.AddParen(OutputTimeMin & " " & Units_Mod.GetCustomDisplayUnit(UnitsType.TIME, OutputData.TimeFormat), False))
                                                        Else
                                                            RetArray.Add(JctObj(EOrderIndx).NumberAndName(False, 1, True) & DisplayValue)
                                                        End If
                                                    End If
                                                    MsgType = MessageMgr.messageTypeEnum.DAJctMin
                                                End If
                                                ' Marks that a message is ready, which also gates
                                                ' the transient grid colouring further down.
                                                traceMsg = True
                                            End If
                                        Case MaxMinEnum.MaxFlag
                                            If Value2 > Alert.Value And Value2 > GetSpecialOutputFlags(0, True) Then
                                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                                                    If Alert.Parameter >= 0 Then
                                                        RetArray.Add(CommonStrings.StripAvg(ComponentData.JctOutputParams(Alert.Parameter).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(Alert.Units) Then
                                                            RetArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(Alert.Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.JctOutputParams(Alert.Parameter).UnitType, Alert.Units)))
                                                        Else
                                                            RetArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(Alert.Value)))
                                                        End If
                                                        RetArray.Add(JctObj(EOrderIndx).NumberAndName(False, 1, True) & DisplayValue)
                                                    End If
                                                    MsgType = MessageMgr.messageTypeEnum.DAJctMaxSteady
                                                Else
                                                    If Alert.Parameter >= 0 Then
                                                        RetArray.Add(CommonStrings.StripAvg(ComponentData.JctOutputParams(Alert.Parameter).OutputCtrlName))
                                                        If CommonStrings.UnitsExist(Alert.Units) Then
                                                            RetArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(Alert.Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.JctOutputParams(Alert.Parameter).UnitType, Alert.Units)))
                                                        Else
                                                            RetArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(Alert.Value)))
                                                        End If
                                                        RetArray.Add(JctObj(EOrderIndx).NumberAndName(False, 1, True) & DisplayValue)
                                                    End If
                                                    MsgType = MessageMgr.messageTypeEnum.DAJctMax
                                                End If
                                                ' For XTS max alerts the time of the maximum is
                                                ' added as a separate fourth argument, and
                                                ' AddTimeToMessage tells the message manager about
                                                ' it.
                                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                                    RetArray.Add(CommonStrings.AddParen(OutputTime & " " & Units_Mod.GetCustomDisplayUnit(UnitsType.TIME, OutputData.TimeFormat), False))
                                                    AddTimeToMessage = True
                                                End If
                                                traceMsg = True
                                            End If
                                    End Select

                                    If traceMsg = True And PumpStatus = False Then
                                        ' One message per alert row, keyed by the junction's
                                        ' number and not by its array index.
                                        MessageManager.addMessage(MsgType, RetArray, JctObj(EOrderIndx).Number, AddTimeToMessage)
                                    End If
                                End If

                                ' The hit record and grid colours are updated only outside batch
                                ' mode and only when the live value Value1 crossed the limit.
                                If HitChkAlert = True And ParamFoundForTimeStep = False And BatchMode = False Then
                                    ' The hit entry for this junction number is read, changed and
                                    ' then written back into the dictionary under the same key.
                                    Dim JunctionDAStatus As DesignAlert.DAObjHitStruct = ComponentData.DesignAlertMgr.DesignAlertSet(DAIndx).DesignAlertParam(RI).DAHitStatusDict(JctObj(EOrderIndx).Number)
                                    JunctionDAStatus.DAHitStatus = True
                                    ' Stored as Single, so the recorded violating value can lose
                                    ' precision against the Double result.
                                    JunctionDAStatus.SteadyViolatingValue = CSng(Value1)
                                    ComponentData.DesignAlertMgr.DesignAlertSet(DAIndx).DesignAlertParam(RI).DAHitStatusDict(JctObj(EOrderIndx).Number) = JunctionDAStatus
                                    ' Colouring needs the junction to be shown and to have a row
                                    ' in the all-junctions grid.
                                    If JctObj(EOrderIndx).ShowInOutput And JctObj(EOrderIndx).OutputGridRow > 0 Then
                                        'figure out which parameter to use in the grid
                                        If ParamID >= 0 Then
                                            'find closest parameter to the current parameter (which is violating)
                                            For ParamIndx = 1 To OutputData.NumJctParamsUsed
                                                ' Only a column whose displayed parameter is exactly
                                                ' the violating ParamID is coloured.
                                                If OutputData.DisplayOrderJct(ParamIndx).ParamID = ParamID Then
                                                    ' Reverse colours sets the alert colour and then
                                                    ' inverts the cell; otherwise only the background is
                                                    ' set.
                                                    If OutputData.DesignAlertReverseColors Then
                                                        CommonControls.SetGridCellColor(FORMOutput.GRDLST_JunctionOutput(0), OutputData.DesignAlertBackColor, JctObj(EOrderIndx).OutputGridRow, OutputData.DisplayOrderJct(ParamIndx).GridColumn)
                                                        CommonControls.SetGridCellColorInvert(FORMOutput.GRDLST_JunctionOutput(0), True, JctObj(EOrderIndx).OutputGridRow, OutputData.DisplayOrderJct(ParamIndx).GridColumn)
                                                    Else
                                                        CommonControls.SetGridCellColor(FORMOutput.GRDLST_JunctionOutput(0), OutputData.DesignAlertBackColor, JctObj(EOrderIndx).OutputGridRow, OutputData.DisplayOrderJct(ParamIndx).GridColumn)
                                                    End If

                                                    ' The same cell is also coloured in the grid for
                                                    ' this junction's type, where the junction's row
                                                    ' number differs from its row in grid 0.
                                                    JctTypeIndx = JctObj(EOrderIndx).JctType
                                                    FirstCheckID = 0
                                                    ' Rows are searched from 1, and a row is matched by
                                                    ' its RowData holding the junction index.
                                                    ' FirstCheckID is reused here as the found row
                                                    ' number and stays 0 when nothing matches.
                                                    For GridRowIndx = 1 To FORMOutput.GRDLST_JunctionOutput(JctTypeIndx).Rows - 1
                                                        If FORMOutput.GRDLST_JunctionOutput(JctTypeIndx).RowData(GridRowIndx) = EOrderIndx Then
                                                            FirstCheckID = GridRowIndx
                                                            Exit For
                                                        End If
                                                    Next GridRowIndx
                                                    If OutputData.DesignAlertReverseColors Then
                                                        CommonControls.SetGridCellColor(FORMOutput.GRDLST_JunctionOutput(JctTypeIndx), OutputData.DesignAlertBackColor, FirstCheckID, OutputData.DisplayOrderJct(ParamIndx).GridColumn)
                                                        CommonControls.SetGridCellColorInvert(FORMOutput.GRDLST_JunctionOutput(JctTypeIndx), True, FirstCheckID, OutputData.DisplayOrderJct(ParamIndx).GridColumn)
                                                    Else
                                                        CommonControls.SetGridCellColor(FORMOutput.GRDLST_JunctionOutput(JctTypeIndx), OutputData.DesignAlertBackColor, FirstCheckID, OutputData.DisplayOrderJct(ParamIndx).GridColumn)
                                                    End If
                                                End If
                                            Next ParamIndx
                                        End If
                                    End If
                                Else
                                    ' When there is no hit, or in batch mode, only the violating
                                    ' value is cleared to Single.MinValue; DAHitStatus is left as
                                    ' it was.
                                    Dim JunctionDAStatus As DesignAlert.DAObjHitStruct = ComponentData.DesignAlertMgr.DesignAlertSet(DAIndx).DesignAlertParam(RI).DAHitStatusDict(JctObj(EOrderIndx).Number)

                                    JunctionDAStatus.SteadyViolatingValue = Single.MinValue
                                    ComponentData.DesignAlertMgr.DesignAlertSet(DAIndx).DesignAlertParam(RI).DAHitStatusDict(JctObj(EOrderIndx).Number) = JunctionDAStatus
                                End If
                                'Updated TransDisplay Grid
                                If traceMsg = True And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                    ' Transient grid cells are coloured only for XTS runs where a
                                    ' message was raised, and only when the junction has a start
                                    ' row in the transient grid.
                                    If JctObj(EOrderIndx).ShowInOutput And JctObj(EOrderIndx).OutputTransGridStartRow > 0 And BatchMode = False Then
                                        ' Each junction owns a block of TimeRow + 1 rows in the
                                        ' transient grid, one per output time, starting at
                                        ' OutputTransGridStartRow.
                                        For T = 0 To TimeRow
                                            Dim addIt As Boolean = False
                                            Select Case ChkDAMinMaxStatus
                                                Case MaxMinEnum.MinFlag
                                                    ' Each time row is tested against the limit on its
                                                    ' own, but the flag-value test uses the time-range
                                                    ' extreme, not ValueArray(T).
                                                    If ValueArray(T) < Alert.Value And Value3 > GetSpecialOutputFlags(0, True) Then
                                                        addIt = True
                                                    End If
                                                Case MaxMinEnum.MaxFlag
                                                    If ValueArray(T) > Alert.Value And Value2 > GetSpecialOutputFlags(0, True) Then
                                                        addIt = True
                                                    End If
                                            End Select
                                            If addIt = True Then
                                                'figure out which parameter to use in the grid
                                                If ParamID >= 0 Then
                                                    'find closest parameter to the current parameter (which is violating)
                                                    For ParamIndx = 1 To OutputData.NumJctTransParamsUsed
                                                        If OutputData.DisplayOrderJctTrans(ParamIndx).ParamID = ParamID Then
                                                            'do the color setting
                                                            RowInColumn = JctObj(EOrderIndx).OutputTransGridStartRow + T
                                                            If OutputData.DesignAlertReverseColors Then
                                                                CommonControls.SetGridCellColor(FORMOutput.GRD_JunctionTransient, OutputData.DesignAlertBackColor, RowInColumn, OutputData.DisplayOrderJctTrans(ParamIndx).GridColumn)
                                                                CommonControls.SetGridCellColorInvert(FORMOutput.GRD_JunctionTransient, True, RowInColumn, OutputData.DisplayOrderJctTrans(ParamIndx).GridColumn)
                                                            Else
                                                                CommonControls.SetGridCellColor(FORMOutput.GRD_JunctionTransient, OutputData.DesignAlertBackColor, RowInColumn, OutputData.DisplayOrderJctTrans(ParamIndx).GridColumn)
                                                            End If
                                                        End If
                                                    Next ParamIndx
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                        ' Cleared once all rows of this alert parameter have been handled.
                        Alert = Nothing
                    Next
                End If
            Next
        Next

        ' Closes the file under the same condition that opened it, so a run that opens the file
        ' also closes it.
        If UseOutputFileOnly = False Then
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
                TransOutFile.CloseFile(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Takes the same optional arguments as DispJctDesignAlerts but has an empty body, so a call
    ''' returns at once without checking anything.
    ''' </summary>
    Private Sub DispForceSetsDesignAlerts(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)

    End Sub
End Module
