' Checks every pump-summary design alert on the selected junctions against the pump's output
' values, records which ones are hit, and optionally posts alert messages and colours the matching
' output grid cells. Each junction's alert sets are walked, keeping only those of pump-summary
' type; for each of their parameters it walks every limit and fetches the value with
' GetPumpSumOutputVars. For XTS transients it also reads the whole time series to find its extreme
' and when that extreme occurred. The single value sets the hit status in DAHitStatusDict, the
' extreme drives the messages, and each time point drives transient grid colouring. For
' water-hammer transients that solved without errors and are not limited to the output file, the
' transient output file is opened before the walk and closed after it.
Partial Module SolveMod

  ''' <summary>
  ''' SetupOutput decides whether XTS extremes are computed and messages are built; TimeStep is
  ''' passed to every GetPumpSumOutputVars call to pick the time point. This routine assigns neither
  ''' ByRef argument.
  ''' </summary>
  Private Sub DispPumpDesignAlerts(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)

    Dim NumDA, JN, Setid, DispAlertID, Violate_Limit As Integer
    Dim SI, DA, JPT As Integer
    Dim NPts As Integer
    Dim NumLimits, NumParams, CalcOutputParamID, Count As Integer
    Dim MessageNum As MessageMgr.messageTypeEnum
    Dim JctIdx(MaxJctIndex), NumNZJ As Integer
    Dim MaxMinFlag As MaxMinEnum
    Dim Profile() As Double
    Dim DisplayValue As Double
    Dim MinimumValue As Double
    Dim MaximumValue As Double
    Dim DisplayValue2(1) As Double
    Dim MinReached As Boolean
    Dim DoNotShowOutput As Boolean
    Dim SkipCheck As Boolean
    Dim SkipMessage As Boolean
    Dim HighPressureParam As String
    Dim UpstreamHighPressureParam As String = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Upstream", "", "", "", "", "", "")
    Dim DnstreamHighPressureParam As String = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Downstream", "", "", "", "", "", "")
    Dim BlankParam As String = ""
    Dim Units As String
    Dim BatchCalc As Boolean = True
    Dim Found As Boolean
    Dim DAHit As Boolean
    Dim AddADelim As Boolean
    Dim MaxTimeString As String
    Dim MinTimeString As String
    Dim ViscDataExist As Boolean
    Dim MessageList As List(Of String)
    Dim ShowTheAlert As Boolean
    Dim ParamID, GridRow, GridCol, TEMPI As Integer
    Dim RowCount As Integer
    Dim CEffMax As Integer
    ' Fills JctIdx(1..NumNZJ) with the junction indices to check. When there are none, the routine
    ' returns before the transient output file is opened, so no close is needed.
    FillJctArray(ObjSelectEnum.ObjSelectAll, JctIdx, NumNZJ, True, -1, 17)
    If NumNZJ = 0 Then Exit Sub

    ' Column offset added to summary grid columns when design alert cells are coloured below.
    CEffMax = ComponentData.OutputData.ShowResultsDiagCol

    ' The transient output file must be open before GetPumpSumOutputVars reads water-hammer
    ' results from it. If it fails to open, the routine returns without checking any alert.
    If Not UseOutputFileOnly AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
      TransOutFile.OpenFile(False, -1, False, False) 'Issue #131: One or more 'Design Alert' messages is missing
      If Not TransOutFile.FileIsOpen Then Exit Sub
    End If

    For SI = 1 To NumNZJ
      JN = JctIdx(SI)
      If JctObj(JN).NumDesignAlerts > 0 Then
        ' Profile is re-dimensioned only for junctions that have alerts; each fetch below fills
        ' Profile(1) for the single pump in the {0, JN} index list.
        ReDim Profile(JN)
      End If
      For DA = 1 To JctObj(JN).NumDesignAlerts
        ' The junction stores set IDs, which are mapped to an index into DesignAlertSet. Sets of
        ' any other object type are skipped.
        Setid = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(JctObj(JN)(DA))
        If ComponentData.DesignAlertMgr.DesignAlertSet(Setid).DASetObjType = ComponentData.objtypesEnum.objtypePumpSummary Then
          NumDA = ComponentData.DesignAlertMgr.DesignAlertSet(Setid).NumDesignAlertParams
          For DispAlertID = 1 To NumDA
            CalcOutputParamID = 0
            GridCol = 0
            MinReached = False
            DoNotShowOutput = False
            With ComponentData.DesignAlertMgr.DesignAlertSet(Setid).DesignAlertParam(DispAlertID)
              MaxMinFlag = CType(.MinMax, MaxMinEnum)
              SkipCheck = False
              SkipMessage = False
              ' Called with limit index 0, this only returns NumLimits, the number of limits for
              ' the parameter. Each call inside the loop, with index 1..NumLimits, returns that
              ' limit's CalcOutputParamID, ParamID and GridCol.
              ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(ComponentData.objtypesEnum.objtypePumpSummary, .Parameter, 0, MaxMinFlag, NumLimits, CalcOutputParamID, ParamID, GridCol)
              For Violate_Limit = 1 To NumLimits  'Placed in a loop to be consistent with checks on all alert parameters of type objtypeValve
                ComponentData.DesignAlertMgr.GetCalcOutputParamIDFromAlertParam(ComponentData.objtypesEnum.objtypePumpSummary, .Parameter, Violate_Limit, MaxMinFlag, NumParams, CalcOutputParamID, ParamID, GridCol)

                ' ParamID 1 or 2 appends the localized Upstream or Downstream word to the junction
                ' label used in messages; any other value appends nothing.
                Select Case ParamID
                  Case 1
                    HighPressureParam = UpstreamHighPressureParam
                  Case 2
                    HighPressureParam = DnstreamHighPressureParam
                  Case Else
                    HighPressureParam = BlankParam
                End Select
                ' A CalcOutputParamID of zero means the limit has no output to compare, so the
                ' limit is passed over entirely.
                If CalcOutputParamID <> 0 And Not SkipCheck Then
                  Units = .Units

                  Select Case FORMMDI.AnalysisType
                    Case analysisTypeEnum.analysisTypeSteady, analysisTypeEnum.analysisTypeTransientWH
                      ' For steady and water-hammer runs there is one value, so the minimum and
                      ' maximum are set equal to it. The message checks below then give the same
                      ' answer as Found: for example, a value of 120 against a maximum limit of
                      ' 100 sets both Found and DAHit.
                      If CalcOutputParamID >= 0 Then
                        GetPumpSumOutputVars(1, New Integer() {0, JN}, Profile, CalcOutputParamID, Units, 1, ViscDataExist, True, TimeStep, UseOutputFileOnly)
                      End If
                      DisplayValue = Profile(1)
                      MaximumValue = DisplayValue
                      MinimumValue = DisplayValue

                    Case analysisTypeEnum.analysisTypeTransientXTS
                      If SetupOutput Then
                        ' Reads the whole time series into DisplayValue2 with NPts points.
                        ' FindMaxMinLimitInArrayD returns the extreme in the flagged direction,
                        ' compared against the limit, together with the time string at which it
                        ' occurs.
                        GetPumpOutputVarsTimeRangeSinglePump(DisplayValue2, NPts, CalcOutputParamID, Units, JN, True, ViscDataExist)
                        Select Case MaxMinFlag
                          Case MaxMinEnum.MinFlag
                            FindMaxMinLimitInArrayD(DisplayValue2, NPts, 0, MaxMinEnum.MinFlag, MinimumValue, Count, 1, MinTimeString, True, .Value) 'Removed  UndefinedDoubleValue + 1 from compare - invalid result with this difference criterion
                          Case MaxMinEnum.MaxFlag
                            FindMaxMinLimitInArrayD(DisplayValue2, NPts, 0, MaxMinEnum.MaxFlag, MaximumValue, Count, 1, MaxTimeString, True, .Value) 'Removed  UndefinedDoubleValue + 1 from compare - invalid result with this difference criterion
                        End Select

                      End If

                      ' Even for XTS, the value at TimeStep is read from the output file (last
                      ' argument True). That value, not the extreme, decides Found and the stored
                      ' hit status.
                      GetPumpSumOutputVars(1, New Integer() {0, JN}, Profile, CalcOutputParamID, Units, 1, ViscDataExist, True, TimeStep, True)
                      DisplayValue = Profile(1)

                  End Select
                  Found = False

                  ' A hit needs the value past the limit and also above the special output flag
                  ' returned by GetSpecialOutputFlags(0, True). This keeps flagged or undefined
                  ' values from counting. For example, a minimum limit of 10 and a value of 8 is a
                  ' hit only if 8 is above that flag.
                  Select Case MaxMinFlag
                    Case MaxMinEnum.MinFlag
                      If DisplayValue < .Value And DisplayValue > GetSpecialOutputFlags(0, True) Then
                        Found = True
                      End If

                    Case MaxMinEnum.MaxFlag
                      If DisplayValue > .Value And DisplayValue > GetSpecialOutputFlags(0, True) Then
                        Found = True
                      End If
                  End Select

                  ' Messages are judged on the extremes, so for XTS a message reports the worst
                  ' point over the whole run, even when the value at TimeStep is within the limit.
                  If SetupOutput Then
                    DAHit = False
                    MessageList = New List(Of String)
                    AddADelim = False
                    Select Case MaxMinFlag
                      Case MaxMinEnum.MinFlag
                        If MinimumValue < .Value And MinimumValue > GetSpecialOutputFlags(0, True) Then
                          ' Both branches add the same three strings: the parameter name with
                          ' StripAvg applied, the limit with its unit, and the junction label with
                          ' its suffix. They differ only in the message type chosen. A negative
                          ' Parameter adds nothing and leaves MessageNum unset here.
                          If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                            If .Parameter >= 0 Then
                              MessageList.Add(StripAvg(ComponentData.PumpSumOutputParams(.Parameter).OutputCtrlName))
                              MessageList.Add(ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.PumpSumOutputParams(.Parameter).UnitType, .Units))
                              MessageList.Add(JctObj(JN).NumberAndName(False, 1, True) & HighPressureParam)
                              MessageNum = MessageMgr.messageTypeEnum.DAPumpMinSteady
                            End If
                          Else
                            If .Parameter >= 0 Then
                              MessageList.Add(StripAvg(ComponentData.PumpSumOutputParams(.Parameter).OutputCtrlName))
                              MessageList.Add(ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.PumpSumOutputParams(.Parameter).UnitType, .Units))
                              MessageList.Add(JctObj(JN).NumberAndName(False, 1, True) & HighPressureParam)
                              MessageNum = MessageMgr.messageTypeEnum.DAPumpMin
                            End If
                          End If
                          If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                            ' For XTS, the time of the extreme is appended in parentheses, and
                            ' AddADelim asks addMessage for a delimiter before it.
                            MessageList.Add(AddParen(MinTimeString & " " & GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat), False))
                            AddADelim = True
                          End If
                          DAHit = True
                        End If

                      Case MaxMinEnum.MaxFlag
                        If MaximumValue > .Value And MaximumValue > GetSpecialOutputFlags(0, True) Then
                          If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                            If .Parameter >= 0 Then
                              MessageList.Add(StripAvg(ComponentData.PumpSumOutputParams(.Parameter).OutputCtrlName))
                              ' Unlike the minimum branch, the maximum branch drops the unit text
                              ' when UnitsExist is false, and also applies StripAvg to the limit
                              ' string.
                              If UnitsExist(.Units) Then
                                MessageList.Add(StripAvg(ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.PumpSumOutputParams(.Parameter).UnitType, .Units)))
                              Else
                                MessageList.Add(StripAvg(ToSTR(.Value)))
                              End If
                              MessageList.Add(JctObj(JN).NumberAndName(False, 1, True) & HighPressureParam)
                              MessageNum = MessageMgr.messageTypeEnum.DAPumpMaxSteady
                            End If
                          Else
                            If .Parameter >= 0 Then
                              MessageList.Add(StripAvg(ComponentData.PumpSumOutputParams(.Parameter).OutputCtrlName))
                              If UnitsExist(.Units) Then
                                MessageList.Add(StripAvg(ToSTR(.Value) & " " & GetCustomDisplayUnit(ComponentData.PumpSumOutputParams(.Parameter).UnitType, .Units)))
                              Else
                                MessageList.Add(StripAvg(ToSTR(.Value)))
                              End If
                              MessageList.Add(JctObj(JN).NumberAndName(False, 1, True) & HighPressureParam)
                              MessageNum = MessageMgr.messageTypeEnum.DAPumpMax
                            End If
                          End If
                          If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                            MessageList.Add(AddParen(MaxTimeString & " " & GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat), False))
                            AddADelim = True
                          End If
                          DAHit = True
                        End If
                    End Select
                    If DAHit And Not SkipMessage Then
                      ' The message type actually posted lies four enum positions after the one
                      ' chosen above, so the DAPump types set there act as base values.
                      MessageNum = CType(MessageNum + 4, MessageMgr.messageTypeEnum)

                      MessageManager.addMessage(MessageNum, MessageList, JctObj(JN).Number, AddADelim)
                    End If
                  End If

                  ' Hits are stored only outside batch mode. The entry keyed by junction number is
                  ' read into TempInfo, changed, and written back, so the update reaches the
                  ' dictionary.
                  If Found And Not SkipCheck And Not BatchMode Then

                    'Store the violating value so we can check for invalidity using it as in where a deadband will invalidate it
                    Dim TempInfo As DesignAlert.DAObjHitStruct = ComponentData.DesignAlertMgr.DesignAlertSet(Setid).DesignAlertParam(DispAlertID).DAHitStatusDict(JctObj(JN).Number)
                    TempInfo.DAHitStatus = True
                    TempInfo.SteadyViolatingValue = DisplayValue
                    ComponentData.DesignAlertMgr.DesignAlertSet(Setid).DesignAlertParam(DispAlertID).DAHitStatusDict(JctObj(JN).Number) = TempInfo

                    If JctObj(JN).ShowInOutput Then
                      If CalcOutputParamID >= 0 Then
                        ' Row of this pump in the summary grid for the current scenario; zero or
                        ' less means it has no row, and nothing is coloured.
                        RowCount = GetOutputRowForObjIndex(ComponentData.objtypesEnum.objtypePumpSummary, JN, ComponentData.ScenarioMgr.CurrentNumber)
                        If RowCount > 0 Then

                          ' Colours every displayed column whose parameter matches
                          ' CalcOutputParamID, shifted by CEffMax. With reversed colours, the cell
                          ' also gets its colours inverted after the back colour is set.
                          For JPT = 1 To ComponentData.OutputData.NumPumpSumParamsUsed
                            If ComponentData.OutputData.DisplayOrderPumpSum(JPT).ParamID = CalcOutputParamID Then
                              TEMPI = ComponentData.OutputData.DisplayOrderPumpSum(JPT).GridColumn + CEffMax
                              If ComponentData.OutputData.DesignAlertReverseColors Then
                                Call SetGridCellColor(FORMOutput.GRDLST_Summary(1), ComponentData.OutputData.DesignAlertBackColor, RowCount, TEMPI)
                                Call SetGridCellColorInvert(FORMOutput.GRDLST_Summary(1), True, RowCount, TEMPI)
                              Else
                                Call SetGridCellColor(FORMOutput.GRDLST_Summary(1), ComponentData.OutputData.DesignAlertBackColor, RowCount, TEMPI)
                              End If
                            End If
                          Next
                        End If
                      End If
                    End If
                  Else
                    ' When there is no hit, or in batch mode, the violating value is reset to
                    ' Single.MinValue. DAHitStatus itself is left as it was.
                    Dim TempInfo As DesignAlert.DAObjHitStruct = ComponentData.DesignAlertMgr.DesignAlertSet(Setid).DesignAlertParam(DispAlertID).DAHitStatusDict(JctObj(JN).Number)
                    TempInfo.SteadyViolatingValue = Single.MinValue
                    ComponentData.DesignAlertMgr.DesignAlertSet(Setid).DesignAlertParam(DispAlertID).DAHitStatusDict(JctObj(JN).Number) = TempInfo
                  End If

                  ' Colours transient grid rows point by point, where row =
                  ' OutputSumTransGridStartRow + n for n from 0 to NPts. Each point is compared
                  ' with the limit, while the flag test uses the overall extreme.
                  If DAHit And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    If JctObj(JN).ShowInOutput And JctObj(JN).OutputSumTransGridStartRow > 0 And Not BatchMode Then
                      For n = 0 To NPts
                        'For each violating point - Might be more than one violating point
                        ShowTheAlert = False
                        Select Case MaxMinFlag
                          Case MaxMinEnum.MinFlag
                            If DisplayValue2(n) < .Value And MinimumValue > GetSpecialOutputFlags(0, True) Then
                              ShowTheAlert = True
                            End If

                          Case MaxMinEnum.MaxFlag
                            If DisplayValue2(n) > .Value And MaximumValue > GetSpecialOutputFlags(0, True) Then
                              ShowTheAlert = True
                            End If
                        End Select

                        If ShowTheAlert Then
                          If CalcOutputParamID >= 0 Then
                            For JPT = 1 To ComponentData.OutputData.NumPumpTransSumParamsUsed
                              If ComponentData.OutputData.DisplayOrderPumpTrans(JPT).ParamID = CalcOutputParamID Then
                                GridRow = JctObj(JN).OutputSumTransGridStartRow + n
                                If ComponentData.OutputData.DesignAlertReverseColors Then
                                  Call SetGridCellColor(FORMOutput.GRDLST_Summary(2), ComponentData.OutputData.DesignAlertBackColor, GridRow, ComponentData.OutputData.DisplayOrderPumpTrans(JPT).GridColumn)
                                  Call SetGridCellColorInvert(FORMOutput.GRDLST_Summary(2), True, GridRow, ComponentData.OutputData.DisplayOrderPumpTrans(JPT).GridColumn)
                                Else
                                  Call SetGridCellColor(FORMOutput.GRDLST_Summary(2), ComponentData.OutputData.DesignAlertBackColor, GridRow, ComponentData.OutputData.DisplayOrderPumpTrans(JPT).GridColumn)
                                End If
                              End If
                            Next
                          End If
                        End If
                      Next
                    End If
                  End If
                End If
              Next
            End With
          Next
        End If
      Next
    Next
    ' Closes the transient output file under the same condition that opened it before the junction
    ' loop.
    If Not UseOutputFileOnly AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And TransientSolverError = SolverErrorEnum.NO_ERRORS Then TransOutFile.CloseFile(False)
  End Sub

End Module
