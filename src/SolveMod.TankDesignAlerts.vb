' Checks tank-summary design alerts against solved or stored results. For each alert it can queue
' an alert message, record the hit status under the junction number, and color the offending cells
' in the steady tank grid GRDLST_Summary(7) and the transient tank grid GRDLST_Summary(8). Alert
' checking walks the junctions from FillJctArray, then each alert set on a junction whose type is
' objtypeTankSummary, then each alert parameter, then each calculated output parameter it maps to.
' For water-hammer runs the transient output file is opened before that walk and closed after it,
' and the reads in between depend on that pairing. The module also fills the shared per-pipe
' arrays KPipe_In/KPipe_Out and DT_In/DT_Out from stored pipe outputs or from SOLVMOD2.KJct on
' each pipe's end junctions.
Option Strict Off
Option Explicit On

Imports ParametricDataDotNetStandard
Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils.Filtering.Internal
Imports System.Windows.Forms.LinkLabel
Imports DevExpress.XtraEditors
Imports System.Text.Json


Partial Module SolveMod


    '*************************************************************************************
    '*************************************************************************************
    '*************  SUBROUTINE DispTankDesignAlerts   *************
    '*************************************************************************************
    '*************************************************************************************

    ''' <summary>
    ''' Checks the tank summary design alerts, adds alert messages and colors the violating cells
    ''' in the steady and transient tank summary grids.
    ''' </summary>
    ''' <param name="SetupOutput"></param>
    ''' <param name="TimeStep"></param>
    ''' <remarks></remarks>
    Private Sub DispTankDesignAlerts(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)

        ' GetTankSumOutputVars writes into Outvar12. Only element 1 is read, because each call
        ' asks for exactly one junction through objectIDs.
        Dim Outvar12() As Double
        Dim ii As Integer
        Dim OutvarTot As Double
        Dim MinOut As Double
        Dim MaxOut As Double
        Dim MinTime As String
        Dim MaxTime As String
        Dim LimitIndex As Integer
        Dim AlertStat As Boolean
        Dim DoneDispDes As Boolean
        Dim CalcParamIndex As Integer
        Dim ArrayCounter As Integer
        Dim MessNum As MessageMgr.messageTypeEnum
        ' FillJctArray fills JctIndices from index 1 up to JctCount. Element 0 is not read by the
        ' loop below.
        Dim JctIndices(GlobalDeclarations.MaxJctIndex) As Integer
        Dim JctIndex As Integer
        Dim JctCount As Integer
        Dim i As Integer
        Dim MinMax As GlobalDeclarations.MaxMinEnum
        Dim CalcParamArrayUB As Integer
        ' A fresh list is built for each checked value. Its parts are the parameter name, the
        ' limit with its unit, and the junction number and name with a suffix, plus a
        ' parenthesized time for time-range transient runs.
        Dim MessageArray As List(Of String)
        Dim JctNameAndNumSuffixPreCalc As String
        Dim JctNameAndNumSpecificMess As Boolean
        Dim DisplayPrefix As Boolean
        Dim NumCalcParams As Integer
        Dim CalcValuesAvailable As Integer
        Dim DesignMinMaxAlert As String
        Dim MinMaxTypeTrans As String
        Dim UnitsConversionType As Integer
        Dim ObjectAlertIndex As Integer
        Dim calcViolating As Boolean
        Dim MinimumIsViolated As Boolean
        Dim MaximumIsViolated As Boolean
        Dim AlertAdded As Boolean
        Dim TimeStepAlert As Boolean
        Dim TimeIndex As Integer
        Dim TransAlertDirection As String
        Dim TankAlertRow As Integer
        Dim TankAlertColumn As Integer
        Dim ColumnOffset As Integer
        Dim VariableNumber As Integer
        ' DAHitStruct and DAResetStruct follow a read, modify and write-back pattern. Each is read
        ' from DAHitStatusDict by junction number, changed, and stored again under the same key.
        Dim DAHitStruct As DesignAlert.DAObjHitStruct
        Dim DAResetStruct As DesignAlert.DAObjHitStruct
        ' ViolationValues receives the whole time range of one output value for one tank. Entries
        ' 0 through ValuesAvailable are scanned later when the transient grid is colored.
        Dim ViolationValues(1) As Double

        Dim ViolatingReason As String
        Dim NumDAParam As Integer
        Dim DAArrayIndexTank As Integer
        Dim ValuesAvailable As Integer

        ' These two texts and the empty MinMaxTypeTrans are the three possible suffixes after the
        ' junction name in a message. UnitsConversionType picks one below. Each non-empty suffix
        ' starts with a space so it joins directly after the name.
        ViolatingReason = " " & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Upstream")
        TransAlertDirection = " " & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Downstream")
        MinMaxTypeTrans = ""
        calcViolating = True

        ' When no junction is returned, the routine leaves before opening the transient file or
        ' touching any grid.
        Call Workspace_Mod.FillJctArray(GlobalDeclarations.ObjSelectEnum.ObjSelectAll, JctIndices, JctCount, True, -1, 2)

        ' Only do if the system has a reservoir(s) and design alerts on at least one reservoir.
        If JctCount = 0 Then Exit Sub

        ' ColumnOffset stays zero here, so the steady grid column used is exactly the
        ' display-order GridColumn.
        ColumnOffset = 0

        ' for each tank that has design alerts then
        ' we need to get the output variable and if alert found

        If Not UseOutputFileOnly AndAlso GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
            ' GetTankSumOutputVars reads water-hammer values from this file, so the file must be
            ' open before the junction loop starts.
            GlobalDeclarations.TransOutFile.OpenFile(False, -1, False, False)
            ' If the open fails, no alert is checked and no close is attempted, because the
            ' routine returns here.
            If Not GlobalDeclarations.TransOutFile.FileIsOpen Then Exit Sub
        End If
        ' Loop through each tank for Design Alerts
        For i = 1 To JctCount
            JctIndex = JctIndices(i)  ' Tank Index

            ' Outvar12 is re-created for each junction that has alerts, which clears any value
            ' left from the previous junction. Its upper bound is JctIndex, and element 1 is the
            ' one read below.
            If GlobalDeclarations.JctObj(JctIndex).NumDesignAlerts > 0 Then ReDim Outvar12(JctIndex)

            ' Loop through each Design Alert on the Tank
            For ii = 1 To GlobalDeclarations.JctObj(JctIndex).NumDesignAlerts
                ' The junction's ii-th alert set ID is turned into an index into DesignAlertSet,
                ' which holds the limits and hit status.
                ObjectAlertIndex = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(GlobalDeclarations.JctObj(JctIndex)(ii))

                ' Alert sets of any other object type on the same junction are skipped entirely.
                If ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DASetObjType = ComponentData.objtypesEnum.objtypeTankSummary Then

                    NumDAParam = ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).NumDesignAlertParams
                    For DAArrayIndexTank = 1 To NumDAParam
                        ' These values are reset for each alert parameter, so a parameter with no
                        ' mapped output cannot reuse the previous parameter's CalcParamIndex.
                        CalcParamIndex = 0
                        CalcValuesAvailable = 0
                        DoneDispDes = False
                        JctNameAndNumSpecificMess = False

                        With ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank)

                            ' For each Design Alert - check if there are calculated parameters that are used to determine if the DA is violated
                            ' This also works if don't have calc params, loop is just bypassed
                            MinMax = .MinMax

                            ' Neither flag is changed anywhere in this routine. The guards at 141,
                            ' 281 and 287 therefore depend only on their other conditions.
                            MinimumIsViolated = False
                            MaximumIsViolated = False

                            ' The call with position 0 supplies NumCalcParams, which bounds the
                            ' loop below. When it is 0 the loop body never runs.
                            ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(ComponentData.objtypesEnum.objtypeTankSummary, .Parameter, 0, MinMax, NumCalcParams, CalcParamIndex, UnitsConversionType, CalcValuesAvailable)

                            For ArrayCounter = 1 To NumCalcParams
                                ' Each call with position ArrayCounter supplies that entry's
                                ' CalcParamIndex and UnitsConversionType. The count slot goes to
                                ' CalcParamArrayUB here, so NumCalcParams is left unchanged as the
                                ' loop bound.
                                ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(ComponentData.objtypesEnum.objtypeTankSummary, .Parameter, ArrayCounter, MinMax, CalcParamArrayUB, CalcParamIndex, UnitsConversionType, CalcValuesAvailable)

                                ' Example: UnitsConversionType 2 makes the message read as the
                                ' junction number and name followed by " Downstream" in the
                                ' current language.
                                Select Case UnitsConversionType
                                    Case 1
                                        JctNameAndNumSuffixPreCalc = ViolatingReason
                                    Case 2
                                        JctNameAndNumSuffixPreCalc = TransAlertDirection
                                    Case Else
                                        JctNameAndNumSuffixPreCalc = MinMaxTypeTrans
                                End Select

                                ' A CalcParamIndex of 0 means this entry maps to no output column,
                                ' so nothing is read, checked or colored. Both operands of And are
                                ' always evaluated.
                                If CalcParamIndex <> 0 And Not MinimumIsViolated Then
                                    ' The alert's own units string is handed to the output
                                    ' readers. The comparisons below then use .Value directly with
                                    ' no further conversion.
                                    DesignMinMaxAlert = .Units
                                    Select Case GlobalDeclarations.FORMMDI.AnalysisType
                                        ' Steady and water-hammer runs fetch one value per call.
                                        ' For water-hammer that value belongs to TimeStep, which
                                        ' defaults to -1.
                                        Case GlobalDeclarations.analysisTypeEnum.analysisTypeSteady, GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH
                                            ' A negative CalcParamIndex skips the read, so
                                            ' Outvar12(1) keeps whatever it already holds.
                                            If CalcParamIndex >= 0 Then
                                                ' objectIDs is used from index 1 with a count of 1,
                                                ' matching how Outvar12(1) is read.
                                                Dim objectIDs(1) As Integer
                                                objectIDs(1) = JctIndex
                                                GetTankSumOutputVars(1, objectIDs, Outvar12, CalcParamIndex, DesignMinMaxAlert, 1, True, TimeStep, UseOutputFileOnly)
                                            End If
                                            OutvarTot = Outvar12(1)
                                            ' only one value for steady state
                                            MaxOut = OutvarTot
                                            ' With MinOut and MaxOut equal to OutvarTot, the
                                            ' message checks at 199 and 235 give the same answer
                                            ' as the AlertStat check at 180 and 184.
                                            MinOut = OutvarTot

                                        ' Time-range transient runs use two values. The extreme
                                        ' over all time steps, with its time text, drives the
                                        ' message. The single value at TimeStep drives AlertStat,
                                        ' the hit status and the steady-grid coloring.
                                        Case GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS
                                            If SetupOutput Then
                                                ' The time range is fetched only while setting up
                                                ' output. Otherwise ViolationValues, MinOut and
                                                ' MaxOut keep what they held from earlier.
                                                GetTankOutputVarsTimeRangeSingleTank(ViolationValues, ValuesAvailable, CalcParamIndex, DesignMinMaxAlert, JctIndex, True)

                                                Select Case MinMax
                                                    Case GlobalDeclarations.MaxMinEnum.MinFlag
                                                        ' The fourth argument differs between the two calls:
                                                        ' 0 under MinFlag and 1 under MaxFlag. The result
                                                        ' goes to MinOut with MinTime, or to MaxOut with
                                                        ' MaxTime. Only the side matching the alert is
                                                        ' refreshed.
                                                        CommonNumbers.FindMaxMinLimitInArrayD(ViolationValues, ValuesAvailable, 0, 0, MinOut, LimitIndex, 1, MinTime, True, .Value)

                                                    Case GlobalDeclarations.MaxMinEnum.MaxFlag
                                                        CommonNumbers.FindMaxMinLimitInArrayD(ViolationValues, ValuesAvailable, 0, 1, MaxOut, LimitIndex, 1, MaxTime, True, .Value)
                                                End Select
                                            End If

                                            Dim objectIDs(1) As Integer
                                            objectIDs(1) = JctIndex
                                            ' The final True always reads this value from stored
                                            ' output. The steady and water-hammer branch instead
                                            ' passes UseOutputFileOnly.
                                            GetTankSumOutputVars(1, objectIDs, Outvar12, CalcParamIndex, DesignMinMaxAlert, 1, True, TimeStep, True)
                                            OutvarTot = Outvar12(1)

                                    End Select

                                    ' AlertStat is decided from OutvarTot alone. The message
                                    ' decision below uses MinOut or MaxOut, which can differ in
                                    ' time-range runs.
                                    AlertStat = False

                                    ' check for alert
                                    Select Case MinMax
                                        Case GlobalDeclarations.MaxMinEnum.MinFlag
                                            ' A minimum alert needs a value strictly below the
                                            ' limit and strictly above GetSpecialOutputFlags(0,
                                            ' True). Example: with a limit of 10, a value of 8
                                            ' alerts, 10 does not, and a value at or below the
                                            ' flag never alerts.
                                            If OutvarTot < .Value And OutvarTot > Common_Mod.GetSpecialOutputFlags(0, True) Then
                                                AlertStat = True
                                            End If
                                        Case GlobalDeclarations.MaxMinEnum.MaxFlag
                                            ' The maximum test is also strict. Example: with a
                                            ' limit of 100, a value of 100 does not alert and
                                            ' 100.1 does, provided it is above the special-flag
                                            ' value.
                                            If OutvarTot > .Value And OutvarTot > Common_Mod.GetSpecialOutputFlags(0, True) Then
                                                AlertStat = True
                                            End If
                                    End Select

                                    ' generate a design alert output message when setting up the output
                                    If SetupOutput Then

                                        ' AlertAdded and DisplayPrefix are reset only inside this
                                        ' setup block. When SetupOutput is False, AlertAdded keeps
                                        ' its earlier value for the transient-grid check at 324.
                                        AlertAdded = False

                                        MessageArray = New List(Of String)()
                                        DisplayPrefix = False

                                        Select Case MinMax
                                            Case GlobalDeclarations.MaxMinEnum.MinFlag
                                                ' In time-range runs MinOut is the lowest value over
                                                ' all steps. A message can therefore be raised even
                                                ' when the value at TimeStep is within the limit.
                                                If MinOut < .Value And MinOut > Common_Mod.GetSpecialOutputFlags(0, True) Then

                                                    Select Case GlobalDeclarations.FORMMDI.AnalysisType
                                                        Case GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH
                                                            ' The parameter index is also used to look up
                                                            ' TankSumOutputParams. When it is negative, no name,
                                                            ' limit or junction text is added to MessageArray.
                                                            If ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam( _
                                                                                DAArrayIndexTank).Parameter >= 0 Then
                                                                ' The parts are added in a fixed order: parameter
                                                                ' name with StripAvg applied, limit with its display
                                                                ' unit, then junction number and name plus suffix.
                                                                ' The message type chosen reads them in that order.
                                                                MessageArray.Add(CommonStrings.StripAvg( _
                                                                            ComponentData.TankSumOutputParams(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam( _
                                                                            DAArrayIndexTank).Parameter).OutputCtrlName))
                                                                MessageArray.Add(CommonStrings.ToSTR(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam( _
                                                                            DAArrayIndexTank).Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.TankSumOutputParams(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Parameter).UnitType, ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Units))

                                                                MessageArray.Add(GlobalDeclarations.JctObj(JctIndex).NumberAndName(False, 1, True) & JctNameAndNumSuffixPreCalc)
                                                                ' Water-hammer runs choose the Steady variant of the
                                                                ' message type and all other runs the plain one.
                                                                ' Both are shifted at 282 before posting.
                                                                MessNum = MessageMgr.messageTypeEnum.DAReservoirMinSteady
                                                            End If
                                                        Case Else

                                                            If ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam( _
                                                                                DAArrayIndexTank).Parameter >= 0 Then
                                                                MessageArray.Add(CommonStrings.StripAvg( _
                                                                            ComponentData.TankSumOutputParams(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam( _
                                                                            DAArrayIndexTank).Parameter).OutputCtrlName))
                                                                MessageArray.Add(CommonStrings.ToSTR(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.TankSumOutputParams(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Parameter).UnitType, ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Units))

                                                                MessageArray.Add(GlobalDeclarations.JctObj(JctIndex).NumberAndName(False, 1, True) & JctNameAndNumSuffixPreCalc)
                                                                MessNum = MessageMgr.messageTypeEnum.DAReservoirMin
                                                            End If
                                                    End Select
                                                    If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                                                        ' Only time-range runs append the time at which the
                                                        ' extreme occurred, wrapped by AddParen.
                                                        ' DisplayPrefix is set only in this case.
                                                        MessageArray.Add(CommonStrings.AddParen(MinTime & " " & Units_Mod.GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat), False))
                                                        DisplayPrefix = True
                                                    End If

                                                    AlertAdded = True
                                                End If
                                            Case GlobalDeclarations.MaxMinEnum.MaxFlag
                                                If MaxOut > .Value And MaxOut > Common_Mod.GetSpecialOutputFlags(0, True) Then

                                                    Select Case GlobalDeclarations.FORMMDI.AnalysisType
                                                        Case GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH
                                                            If ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam( _
                                                                                DAArrayIndexTank).Parameter >= 0 Then
                                                                MessageArray.Add(CommonStrings.StripAvg( _
                                                                            ComponentData.TankSumOutputParams(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam( _
                                                                            DAArrayIndexTank).Parameter).OutputCtrlName))
                                                                ' Unlike the minimum branch, a maximum alert
                                                                ' attaches its display unit only when UnitsExist
                                                                ' accepts the alert's units string. Otherwise the
                                                                ' bare number is shown.
                                                                If CommonStrings.UnitsExist(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Units) Then
                                                                    MessageArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.TankSumOutputParams(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Parameter).UnitType, ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Units)))
                                                                Else
                                                                    MessageArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Value)))

                                                                End If
                                                                ' The junction text and suffix are built exactly as
                                                                ' in the minimum branch, so both kinds of alert name
                                                                ' the junction the same way.
                                                                MessageArray.Add(GlobalDeclarations.JctObj(JctIndex).NumberAndName(False, 1, True) & JctNameAndNumSuffixPreCalc)
                                                                MessNum = MessageMgr.messageTypeEnum.DAReservoirMaxSteady
                                                            End If
                                                        Case Else

                                                            If ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam( _
                                                                                DAArrayIndexTank).Parameter >= 0 Then
                                                                MessageArray.Add(CommonStrings.StripAvg( _
                                                                            ComponentData.TankSumOutputParams(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam( _
                                                                            DAArrayIndexTank).Parameter).OutputCtrlName))
                                                                If CommonStrings.UnitsExist(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Units) Then
                                                                    MessageArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Value) & " " & Units_Mod.GetCustomDisplayUnit(ComponentData.TankSumOutputParams(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Parameter).UnitType, ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Units)))
                                                                Else
                                                                    ' Without units, the limit is formatted by ToSTR and
                                                                    ' passed through StripAvg on its own.
                                                                    MessageArray.Add(CommonStrings.StripAvg(CommonStrings.ToSTR(ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).Value)))

                                                                End If
                                                                MessageArray.Add(GlobalDeclarations.JctObj(JctIndex).NumberAndName(False, 1, True) & JctNameAndNumSuffixPreCalc)
                                                                MessNum = MessageMgr.messageTypeEnum.DAReservoirMax
                                                            End If
                                                    End Select
                                                    ' This matches the minimum branch but uses MaxTime,
                                                    ' the time of the largest value found in the range.
                                                    If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                                                        MessageArray.Add(CommonStrings.AddParen(MaxTime & " " & Units_Mod.GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat), False))
                                                        DisplayPrefix = True
                                                    End If

                                                    AlertAdded = True
                                                End If

                                        End Select

                                        ' now display
                                        If AlertAdded And Not MaximumIsViolated Then
                                            ' The type posted is the enum member whose value is 4
                                            ' below the one chosen above. Example: choosing
                                            ' DAReservoirMax posts the member at DAReservoirMax
                                            ' minus 4.
                                            MessNum = CType(MessNum - 4, MessageMgr.messageTypeEnum)
                                            ' The message is tied to the junction's Number rather
                                            ' than its array index, which is the same key used for
                                            ' DAHitStatusDict.
                                            GlobalDeclarations.MessageManager.addMessage(MessNum, MessageArray, GlobalDeclarations.JctObj(JctIndex).Number, DisplayPrefix)
                                        End If
                                    End If ' setup output = true

                                    ' In batch mode this branch is never taken. The Else branch
                                    ' then runs instead, so batch runs always store the reset
                                    ' value.
                                    If AlertStat And Not MinimumIsViolated And Not GlobalDeclarations.BatchMode Then
                                        ' The entry is keyed by junction number. The updated copy
                                        ' must be written back at 291 for the hit to be kept.
                                        DAHitStruct = ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).DAHitStatusDict(GlobalDeclarations.JctObj(JctIndex).Number)
                                        DAHitStruct.DAHitStatus = True
                                        ' The Double value is narrowed to Single for storage.
                                        DAHitStruct.SteadyViolatingValue = CSng(OutvarTot)
                                        ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).DAHitStatusDict(GlobalDeclarations.JctObj(JctIndex).Number) = DAHitStruct

                                        ' Junctions with ShowInOutput equal to 0 have no
                                        ' steady-grid row to color, though their hit status is
                                        ' still recorded above.
                                        If GlobalDeclarations.JctObj(JctIndex).ShowInOutput <> 0 Then

                                            If CalcParamIndex >= 0 Then ' Update Summary output grid with design alert color coded cells.
                                                ' The row is looked up for the current scenario. A
                                                ' result of 0 or less means the junction has no row,
                                                ' and nothing is colored.
                                                TankAlertRow = GetOutputRowForObjIndex(ComponentData.objtypesEnum.objtypeTankSummary, JctIndex, ComponentData.ScenarioMgr.CurrentNumber)
                                                If TankAlertRow > 0 Then
                                                    Dim NumSummaryParams As Integer = ComponentData.OutputData.NumTankSumParamsUsed
                                                    ' The loop does not stop at the first match, so
                                                    ' every display column whose ParamID equals
                                                    ' CalcParamIndex is colored.
                                                    For VariableNumber = 1 To NumSummaryParams
                                                        'Scan through output variables until match is found
                                                        If ComponentData.OutputData.DisplayOrderTankSum(VariableNumber).ParamID = CalcParamIndex Then
                                                            TankAlertColumn = ComponentData.OutputData.DisplayOrderTankSum(VariableNumber).GridColumn + ColumnOffset
                                                            ' Both branches apply DesignAlertBackColor.
                                                            ' Reverse-color mode also sets the invert flag on
                                                            ' the same cell.
                                                            If ComponentData.OutputData.DesignAlertReverseColors Then  'invert colors
                                                                CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRDLST_Summary(7), ComponentData.OutputData.DesignAlertBackColor, TankAlertRow, TankAlertColumn)
                                                                CommonControls.SetGridCellColorInvert(GlobalDeclarations.FORMOutput.GRDLST_Summary(7), True, TankAlertRow, TankAlertColumn)
                                                            Else 'Not invert colors
                                                                CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRDLST_Summary(7), ComponentData.OutputData.DesignAlertBackColor, TankAlertRow, TankAlertColumn)

                                                            End If
                                                        End If
                                                    Next
                                                End If

                                            End If
                                        End If 'ShowInOutput
                                    Else
                                        ' Resets the violating value so that it does not display
                                        DAResetStruct = ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).DAHitStatusDict(GlobalDeclarations.JctObj(JctIndex).Number)
                                        ' Only the stored value is reset here. DAHitStatus is left
                                        ' as it was.
                                        DAResetStruct.SteadyViolatingValue = Single.MinValue
                                        ComponentData.DesignAlertMgr.DesignAlertSet(ObjectAlertIndex).DesignAlertParam(DAArrayIndexTank).DAHitStatusDict(GlobalDeclarations.JctObj(JctIndex).Number) = DAResetStruct
                                    End If 'AlertStat

                                    ' Update Transient Tank Summary Grid for Design Alert
                                    If AlertAdded And GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                                        ' With Option Strict Off these operands are combined as
                                        ' integers. A true condition counts as -1, so the test
                                        ' passes whenever ShowInOutput is nonzero, the start row
                                        ' is positive and batch mode is off.
                                        If (GlobalDeclarations.JctObj(JctIndex).ShowInOutput And (GlobalDeclarations.JctObj(JctIndex).OutputSumTransGridStartRow > 0) And Not GlobalDeclarations.BatchMode) Then
                                            ' The range is inclusive. TimeIndex 0 is the
                                            ' junction's start row itself, so ValuesAvailable + 1
                                            ' rows are examined.
                                            For TimeIndex = 0 To ValuesAvailable
                                                TimeStepAlert = False
                                                Select Case MinMax
                                                    Case GlobalDeclarations.MaxMinEnum.MinFlag
                                                        ' Each step's value is compared with the limit,
                                                        ' while the special-flag test uses the extreme
                                                        ' MinOut rather than the step value.
                                                        If ViolationValues(TimeIndex) < .Value And MinOut > Common_Mod.GetSpecialOutputFlags(0, True) Then
                                                            TimeStepAlert = True
                                                        End If
                                                    Case GlobalDeclarations.MaxMinEnum.MaxFlag
                                                        ' The same pattern applies to maximum alerts: each
                                                        ' step's value is tested against the limit, and the
                                                        ' flag test uses MaxOut.
                                                        If ViolationValues(TimeIndex) > .Value And MaxOut > Common_Mod.GetSpecialOutputFlags(0, True) Then
                                                            TimeStepAlert = True
                                                        End If
                                                End Select
                                                If TimeStepAlert Then
                                                    If CalcParamIndex >= 0 Then
                                                        Dim NumSummaryParams As Integer = ComponentData.OutputData.NumTankTransSumParamsUsed
                                                        For VariableNumber = 1 To NumSummaryParams
                                                            'Scan through output variables until match is found
                                                            If ComponentData.OutputData.DisplayOrderTankTrans(VariableNumber).ParamID = CalcParamIndex Then
                                                                ' Example: a start row of 12 and TimeIndex 3 color
                                                                ' row 15 in GRDLST_Summary(8).
                                                                TankAlertRow = GlobalDeclarations.JctObj(JctIndex).OutputSumTransGridStartRow + TimeIndex
                                                                If ComponentData.OutputData.DesignAlertReverseColors Then  'invert colors
                                                                    ' The column comes from the transient display order,
                                                                    ' which is kept separately from the steady order
                                                                    ' used at 302.
                                                                    CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRDLST_Summary(8), ComponentData.OutputData.DesignAlertBackColor, TankAlertRow, ComponentData.OutputData.DisplayOrderTankTrans(VariableNumber).GridColumn)
                                                                    CommonControls.SetGridCellColorInvert(GlobalDeclarations.FORMOutput.GRDLST_Summary(8), True, TankAlertRow, ComponentData.OutputData.DisplayOrderTankTrans(VariableNumber).GridColumn)
                                                                Else 'Not invert colors
                                                                    CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRDLST_Summary(8), ComponentData.OutputData.DesignAlertBackColor, TankAlertRow, ComponentData.OutputData.DisplayOrderTankTrans(VariableNumber).GridColumn)

                                                                End If
                                                            End If
                                                        Next

                                                    End If
                                                End If 'TimeStepAlert is true
                                            Next TimeIndex
                                        End If 'show in output > 0
                                    End If
                                End If


                            Next ArrayCounter
                        End With
                    Next DAArrayIndexTank

                End If
            Next ii
        Next i

        ' This condition repeats the one at the open. The close therefore happens only in runs
        ' where the open was attempted and the routine did not exit early.
        If Not UseOutputFileOnly AndAlso GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
            GlobalDeclarations.TransOutFile.CloseFile(False)
        End If
    End Sub

    Private Sub AdjHeadsEqual()

    End Sub

    Private Function AvgJctDynPress(ByRef JctIndex As Integer) As Single


    End Function

    ''' <summary>
    ''' Fills KPipe_In and KPipe_Out for pipes 1 through MaxPipeIndex. When results are displayed
    ''' from stored output only, it copies two stored per-pipe outputs. Otherwise it evaluates
    ''' SOLVMOD2.KJct at each pipe end using the pipe's final flow.
    ''' </summary>
    Private Sub CalcFinalKPipe(ByVal DisplayingResults As Boolean, ByRef TimeStep As Integer)
        Dim PipeIndex As Integer
        Dim UpJct As Integer
        Dim DnJct As Integer

        ' The stored path needs both flags to be set. Any other combination recomputes the values
        ' from the junctions.
        If DisplayingResults AndAlso UseOutputFileOnly Then
            ' Both arrays are sized to MaxPipeIndex and read from index 1, matching the copy loop
            ' below.
            Dim OutVar11(GlobalDeclarations.MaxPipeIndex) As Double
            Dim OutVar13(GlobalDeclarations.MaxPipeIndex) As Double
            Dim OutType As Integer
            Dim Units As String
            Dim Index As Integer
            Dim GetTrueInput As Boolean
            Dim ConvertUnits As Boolean
            ' Output type 193 fills OutVar11, which becomes KPipe_In. Output type 194 fills
            ' OutVar13, which becomes KPipe_Out.
            OutType = 193
            Units = ""
            Index = 0
            GetTrueInput = False
            ConvertUnits = False
            Call GetPipeOutputVars(OutVar11, _
                                   OutType, _
                                   Units, _
                                   Index, _
                                   GetTrueInput, _
                                   ConvertUnits, _
                                   TimeStep, _
                                   True)
            OutType = 194
            Units = ""
            Index = 0
            GetTrueInput = False
            ConvertUnits = False
            Call GetPipeOutputVars(OutVar13, _
                                   OutType, _
                                   Units, _
                                   Index, _
                                   GetTrueInput, _
                                   ConvertUnits, _
                                   TimeStep, _
                                   True)
            ' Every pipe index is copied, whatever its flow or end junctions.
            For PipeIndex = 1 To GlobalDeclarations.MaxPipeIndex
                KPipe_In(PipeIndex) = OutVar11(PipeIndex)
                KPipe_Out(PipeIndex) = OutVar13(PipeIndex)
            Next PipeIndex
        Else

            For PipeIndex = 1 To GlobalDeclarations.MaxPipeIndex
                ' GetPipeUpDownJcts returns the pipe's upstream and downstream junction indices
                ' through its ByRef arguments. The two KJct calls below use them.
                Call GetPipeUpDownJcts(PipeIndex, UpJct, DnJct)

                KPipe_In(PipeIndex) = 0
                KPipe_Out(PipeIndex) = 0

                '  Calculate K for upstream end of pipe
                KPipe_In(PipeIndex) = SOLVMOD2.KJct(UpJct, PipeIndex, GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0)

                '  Calculate K for downstream end of pipe
                KPipe_Out(PipeIndex) = SOLVMOD2.KJct(DnJct, PipeIndex, GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0)
            Next PipeIndex
        End If

    End Sub

    ''' <summary>
    ''' Computes, for each pipe, the stagnation temperature change at the inlet into DT_In and at
    ''' the outlet into DT_Out. The inlet change is junction temperature minus pipe station 1. The
    ''' outlet change is pipe station 2 minus junction temperature. Some branches reverse the sign
    ''' when choked flow runs backward.
    ''' </summary>
    Private Sub CalcFinalDT()

        Dim PipeIndex As Integer
        Dim UpJct As Integer
        Dim DnJct As Integer

        ' Re-creating both arrays on each call clears values from the previous solution. Index 0
        ' is not used.
        ReDim DT_In(GlobalDeclarations.MaxPipeIndex)
        ReDim DT_Out(GlobalDeclarations.MaxPipeIndex)

        For PipeIndex = 1 To GlobalDeclarations.MaxPipeIndex

            'For intermediate pipes (OR pipes connected to control valves with
            '        a non-hydraulic upstream source), don't want to calcuate the
            '        temperature drop.  Set both ends to zero.
            '=============================================================================

            Call GetPipeUpDownJcts(PipeIndex, UpJct, DnJct)

            ' Zero is the default result. Pipes with no flow, or whose upstream junction has
            ' SpecialConditionSolver equal to 1, keep zeros at both ends.
            DT_In(PipeIndex) = 0
            DT_Out(PipeIndex) = 0

            ' A pipe with zero final flow gets no temperature change at either end.
            If GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe <> 0 Then

                If GlobalDeclarations.JctObj(UpJct).SpecialConditionSolver <> 1 Then

                    ' A control valve in any state other than inadequate, a pump or a heat
                    ' exchanger sets only the inlet change. Example: a junction at 300 and pipe
                    ' station 1 at 295 give DT_In = 5, and DT_Out stays 0.
                    If GlobalDeclarations.JctObj(UpJct).JctType = JunctionTypeEnum.CONTROL_VALVE And Not GlobalDeclarations.JctObj(UpJct).GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusInadequate Then
                        DT_In(PipeIndex) = (GlobalDeclarations.JctObj(UpJct).OutputTemperatureStag - GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(1))
                    ElseIf GlobalDeclarations.JctObj(UpJct).JctType = JunctionTypeEnum.PUMP Or GlobalDeclarations.JctObj(UpJct).JctType = JunctionTypeEnum.HEAT_EXCH Then
                        DT_In(PipeIndex) = (GlobalDeclarations.JctObj(UpJct).OutputTemperatureStag - GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(1))
                    Else
                        ' For other junctions, an end gets a change only when KJct at that end's
                        ' junction is positive, or when the pipe is regularly choked with forward
                        ' flow.
                        If SOLVMOD2.KJct(UpJct, PipeIndex, GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0) > 0 Or (GlobalDeclarations.PipeObj(PipeIndex).ChokeStatus = GlobalDeclarations.ChokeParams.CHOKED_REGULAR And GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe > 0) Then
                            DT_In(PipeIndex) = (GlobalDeclarations.JctObj(UpJct).OutputTemperatureStag - GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(1))
                        End If

                        If SOLVMOD2.KJct(DnJct, PipeIndex, GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0) > 0 Or (GlobalDeclarations.PipeObj(PipeIndex).ChokeStatus = GlobalDeclarations.ChokeParams.CHOKED_REGULAR And GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe > 0) Then
                            DT_Out(PipeIndex) = (GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(2) - GlobalDeclarations.JctObj(DnJct).OutputTemperatureStag)
                        End If

                        'force the temperature change to zero when known pressure and known temperature
                        If GlobalDeclarations.JctObj(DnJct).JctType = JunctionTypeEnum.TANK And GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe > 0 Then
                            DT_Out(PipeIndex) = 0
                        End If

                        ' A tank on the upstream end with reverse flow likewise has its inlet
                        ' change forced to zero.
                        If GlobalDeclarations.JctObj(UpJct).JctType = JunctionTypeEnum.TANK And GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe < 0 Then
                            DT_In(PipeIndex) = 0
                        End If

                        ' This second pass can overwrite the inlet result. When KJct is not
                        ' positive and the pipe is choked, the sign follows the flow. Example: a
                        ' junction at 300 and a pipe at 295 give 5 with forward flow and -5 with
                        ' reverse flow.
                        If SOLVMOD2.KJct(UpJct, PipeIndex, GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0) > 0 Then
                            DT_In(PipeIndex) = (GlobalDeclarations.JctObj(UpJct).OutputTemperatureStag - GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(1))
                        ElseIf GlobalDeclarations.PipeObj(PipeIndex).ChokeStatus = GlobalDeclarations.ChokeParams.CHOKED_REGULAR Then
                            If GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe > 0 Then
                                DT_In(PipeIndex) = (GlobalDeclarations.JctObj(UpJct).OutputTemperatureStag - GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(1))
                            Else
                                DT_In(PipeIndex) = (GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(1) - GlobalDeclarations.JctObj(UpJct).OutputTemperatureStag)
                            End If
                        End If

                        ' The outlet follows the same rule with the signs mirrored. With reverse
                        ' choked flow it is junction minus pipe station 2.
                        If SOLVMOD2.KJct(DnJct, PipeIndex, GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0) > 0 Then

                            DT_Out(PipeIndex) = (GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(2) - GlobalDeclarations.JctObj(DnJct).OutputTemperatureStag)
                        ElseIf GlobalDeclarations.PipeObj(PipeIndex).ChokeStatus = GlobalDeclarations.ChokeParams.CHOKED_REGULAR Then

                            If GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe > 0 Then
                                DT_Out(PipeIndex) = (GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(2) - GlobalDeclarations.JctObj(DnJct).OutputTemperatureStag)
                            Else
                                DT_Out(PipeIndex) = (GlobalDeclarations.JctObj(DnJct).OutputTemperatureStag - GlobalDeclarations.PipeObj(PipeIndex).OutputTemperatureStag(2))
                            End If
                        End If

                        ' The tank zeroing is applied again because the second pass above can
                        ' overwrite the zeros set at 486 and 490.
                        If GlobalDeclarations.JctObj(DnJct).JctType = JunctionTypeEnum.TANK And GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe > 0 Then
                            DT_Out(PipeIndex) = 0
                        End If
                        If GlobalDeclarations.JctObj(UpJct).JctType = JunctionTypeEnum.TANK And GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe < 0 Then
                            DT_In(PipeIndex) = 0
                        End If
                    End If
                End If
            End If
        Next PipeIndex
    End Sub


    Private Sub CalcJctTemp()
    End Sub

End Module
