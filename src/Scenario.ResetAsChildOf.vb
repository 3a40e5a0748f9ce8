' Rebuilds a scenario's stored data against a parent scenario and moves its stored property data
' between stores. ResetDataAsChildOf matches each stored junction and pipe record with the parent
' data prepared by ScenarioMgr. Matched records are rebuilt from the parent, unmatched ones are
' kept as they are, and a DELETED record is added for each parent item the scenario has no record
' for. Outside conversion it then points Parent at the new parent, renames the scenario through
' ScenarioMgr and refreshes every property set. SendDataToReadMod hands one stored property
' dictionary to PutLinesStoredAsDictionary, ConvertCostSettings writes a derived cost calculation
' mode into the settings dictionary, and SetOutputDataSameAsParent copies chosen parts of the
' parent's output settings and junction deltas.
Option Strict Off
Option Explicit On

Partial Class Scenario

    ''' <summary>
    ''' Rebuilds this scenario's junction and pipe lists as a child of the scenario at
    ''' NewParentIndex; the ByRef arguments are only read here, and ConvertingData chooses between
    ''' loading fresh parent data and reusing the totals already held.
    ''' </summary>
    Friend Sub ResetDataAsChildOf(ByRef NewParentIndex As Integer, ByRef CalledFromScenarioManagerForm As Boolean, _
                    ByRef ConvertingData As Boolean)

        ' In EXE_Mode any failing statement is skipped and the next one runs, so a bad record
        ' leaves the values from before that statement in place instead of stopping the rebuild.
        If EXE_Mode Then On Error Resume Next

        Dim ObjTag As Integer
        Dim PipeTag As Integer
        Dim ParentComps As String
        Dim ScenarioData As String
        ' Holds the parent junction index in the first pass and is reused for the parent pipe
        ' index in the second.
        Dim ParentJctIndex As Integer
        Dim NumParentJctsTotal As Integer
        Dim NumParentPipesTotal As Integer


        Dim ScenarioIndex As Integer
        Dim ReturnFullPath As String
        Dim i As Integer, StartPos As Integer, EndPos As Integer
        ' One flag per parent item, set when a scenario record matched it; the same array is
        ' resized and reused for pipes.
        Dim ScenarioHasJct() As Boolean

        If Not ConvertingData Then 'If loading data straight from scenario model file, get data directly for this scenario
            ReturnFullPath = LoadScenario(False)
            ' On this path NumParentJctsTotal and NumParentPipesTotal are only passed to this
            ' call, and they bound both record loops below.
            SetFullDataStrings(NumParentJctsTotal, NumParentPipesTotal, False, GlobalDeclarations.appNumbers.appNumberCurrent, 0, False)
            ' Must run before the loops, because FindParentArrayIndex, GetParentJctInfo,
            ' GetParentPipeInfo and NumParentJcts/NumParentPipes all read the parent data built
            ' here.
            ScenarioMgr.BuildParentData(NewParentIndex, True)
        Else 'Else load the data stored for this scenario
            ' During conversion the record totals come from the counts this scenario already holds
            ' rather than from a reload.
            NumParentJctsTotal = NumScenarioJctsTotal
            NumParentPipesTotal = NumScenarioPipesTotal
        End If

        ' The lists are emptied so they are refilled from scratch: first every kept or rebuilt
        ' record in source order, then the DELETED records for unmatched parent junctions.
        ClearScenarioJctTagLists()

        ' Parent indexes start at 1 (a found index is greater than 0), so slot 0 of this array is
        ' never used.
        ReDim ScenarioHasJct(ScenarioMgr.NumParentJcts)

        'Apply each of the juncture settings to the current parent data
        For i = 0 To NumParentJctsTotal - 1

            ' Lets the form process events during a long loop so a press on the cancel form can be
            ' seen.
            Application.DoEvents()

            ' On cancel the method returns at once, leaving the tag and data lists only partly
            ' rebuilt and skipping the rename and property updates at the end.
            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            ' Source records are read from the 0-based total array, while the rebuilt ones go into
            ' the lists.
            ScenarioData = mvarScenarioJctDataTotal(i)
            ObjTag = GetObjTag(1, ScenarioData)
            ' A result of 0 or less means the parent has no junction with this tag.
            ParentJctIndex = ScenarioMgr.FindParentArrayIndex(1, ObjTag)

            If ParentJctIndex > 0 Then 'If the juncture exists in the parent data, build the juncture data
                ComponentData.ScenarioMgr.GetParentJctInfo(ParentJctIndex, ObjTag, ParentComps)
                ' The record is rebuilt from the parent's component string combined with this
                ' scenario's own record.
                ScenarioData = ComponentData.ScenarioMgr.BuildJctScenarioData(2, ParentComps, ScenarioData, "")
                ' Marks the parent junction as covered so the DELETED pass below skips it.
                ScenarioHasJct(ParentJctIndex) = True
            End If

            ' A record with no parent match reaches here unchanged and is kept; only an empty
            ' result is dropped.
            If ScenarioData.Length > 0 Then 'If the juncture exists, add it to scenario storage arrays
                mvarScenarioJctTagsList.Add(ObjTag)
                mvarScenarioJctDataList.Add(ScenarioData)
            End If

        Next i

        ' Every parent junction that no scenario record matched gets a DELETED record, so the
        ' child hides it.
        For i = 1 To ComponentData.ScenarioMgr.NumParentJcts 'Delete the juncture settings if data did not exist in the parent
            If Not ScenarioHasJct(i) Then
                ComponentData.ScenarioMgr.GetParentJctInfo(i, ObjTag, ParentComps)
                ' Worked example: for ParentComps "a,b,c,d,e,f" StartPos becomes 2, then 4, so
                ' ScenarioData is "DELETED,a,b," (the first two fields with their trailing comma).
                StartPos = ParentComps.IndexOf(",") + 1
                StartPos = ParentComps.IndexOf(",", StartPos) + 1
                ScenarioData = "DELETED," & ParentComps.Substring(0, StartPos)
                StartPos = ParentComps.IndexOf(",", StartPos) + 1
                StartPos = ParentComps.IndexOf(",", StartPos) + 1
                EndPos = StartPos
                ' Continuing the example, StartPos reaches 8 (start of "e"), EndPos keeps 8, and
                ' the next comma at 9 gives StartPos 8, so one character "e" is appended and the
                ' result is "DELETED,a,b,e". The fifth field must be followed by a comma for this
                ' length to be valid.
                StartPos = ParentComps.IndexOf(",", StartPos) - 1
                ScenarioData = ScenarioData & ParentComps.Substring(EndPos, StartPos - EndPos + 1)
                mvarScenarioJctTagsList.Add(ObjTag)
                mvarScenarioJctDataList.Add(ScenarioData)
            End If
        Next i

        Array.Clear(ScenarioHasJct, 0, ScenarioHasJct.Length)

        ClearScenarioPipeTagLists()

        ' Reused for pipes; ReDim without Preserve gives a fresh all-False array sized to the
        ' parent pipe count.
        ReDim ScenarioHasJct(ScenarioMgr.NumParentPipes)

        'Apply each of the pipe settings to the current parent data
        For i = 0 To NumParentPipesTotal - 1

            Application.DoEvents()

            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            ScenarioData = mvarScenarioPipeDataTotal(i)
            ' Tag type 2 selects pipe records where type 1 selected junctions.
            PipeTag = GetObjTag(2, ScenarioData)
            ParentJctIndex = ScenarioMgr.FindParentArrayIndex(2, PipeTag)

            ' As with junctions, an index above 0 means the parent has this pipe.
            If ParentJctIndex > 0 Then 'If the pipe exists in the parent, build the pipe data
                ComponentData.ScenarioMgr.GetParentPipeInfo(ParentJctIndex, PipeTag, ParentComps)
                ' Pipes are rebuilt the same way as junctions, but this builder also takes the
                ' current application number.
                ScenarioData = ComponentData.ScenarioMgr.BuildPipeScenarioData(2, ParentComps, ScenarioData, "", False, GlobalDeclarations.appNumbers.appNumberCurrent, 0)
                ScenarioHasJct(ParentJctIndex) = True
            End If

            ' A pipe with no parent match is kept unchanged; an empty result is dropped.
            If ScenarioData.Length > 0 Then 'If the pipe exists, add it to scenario pipe storage arrays
                mvarScenarioPipeTagsList.Add(PipeTag)
                mvarScenarioPipeDataList.Add(ScenarioData)
            End If

        Next i

        ' Every parent pipe that no scenario record matched gets a DELETED record.
        For i = 1 To ComponentData.ScenarioMgr.NumParentPipes 'Delete the pipe settings if the pipe did not exist in the parent data
            If Not ScenarioHasJct(i) Then
                ComponentData.ScenarioMgr.GetParentPipeInfo(i, PipeTag, ParentComps)
                ' Worked example: for ParentComps "a,b,c" StartPos becomes 2 and then 3 (no +1
                ' here), so ScenarioData is "DELETED,a,b" with no trailing comma, unlike the
                ' junction form.
                StartPos = ParentComps.IndexOf(",") + 1
                StartPos = ParentComps.IndexOf(",", StartPos)
                ScenarioData = "DELETED," & ParentComps.Substring(0, StartPos)
                mvarScenarioPipeTagsList.Add(PipeTag)
                mvarScenarioPipeDataList.Add(ScenarioData)
            End If
        Next i

        Array.Clear(ScenarioHasJct, 0, ScenarioHasJct.Length)

        ' Conversion stops after rebuilding the lists; only a normal reset re-parents the scenario
        ' and refreshes its settings.
        If Not ConvertingData Then

            ' The scenario's index is looked up by FullPath before Parent is reassigned on the
            ' next line.
            ScenarioIndex = ScenarioMgr.GetScenarioIndex(FullPath)

            Parent = ScenarioMgr.Scenario(NewParentIndex).FullPath

            ScenarioData = Name
            ' Renames the scenario to its own current Name after Parent has changed; the return
            ' value is not read and i is reassigned by the loop below.
            i = ScenarioMgr.RenameScenario(ScenarioIndex, ScenarioData, _
                                         CalledFromScenarioManagerForm, True, True) 'ErrorString will be blank because RenameScenarioFromFile = True

            ' Runs before the delta copy and the property updates that follow.
            Call BuildScenarioUDTs(False)

            ' Copies the current junction deltas into this scenario's own delta array, 1-based.
            NumScenarioJctDeltas = NumJctDeltas
            If NumScenarioJctDeltas > 0 Then
                ReDim ScenarioJctDeltas(NumScenarioJctDeltas)
            Else
                ' With no deltas the array is still given slots 0 to 5, so it is never left
                ' unallocated.
                ReDim ScenarioJctDeltas(5)
            End If

            For i = 1 To NumJctDeltas
                ScenarioJctDeltas(i) = JctDeltas(i)
            Next i

            ' Each property set of the scenario is refreshed in turn, every call with False.
            Call UpdateCurrentScenarioSysProps(False)
            Call UpdateCurrentScenarioSettings(False)
            Call UpdateCurrentScenarioOutputData(False)
            Call UpdateCurrentScenarioTransientControl(False)
            Call UpdateCurrentScenarioVRControl(False)
            Call UpdateCurrentScenarioOptCtrl(False)
            Call UpdateCurrentScenarioCostSettings(False)
            Call UpdateCurrentScenarioDBConnections(False)
            Call UpdateCurrentScenarioGSCCtrl(False)
            Call UpdateCurrentScenarioExcelExportApplyInfo(False)
            Call UpdateCurrentScenarioGroups(False)
        End If
    End Sub

    ''' <summary>
    ''' Passes the stored line count and dictionary for one property set to
    ''' PutLinesStoredAsDictionary; a DataType with no matching case does nothing.
    ''' </summary>
    Friend Sub SendDataToReadMod(ByRef DataType As Integer)
        If EXE_Mode Then On Error Resume Next
        Select Case DataType
            Case PropertiesType.sysprop
                PutLinesStoredAsDictionary(NumSysPropLines, mvarSysPropData)
            Case PropertiesType.settings
                PutLinesStoredAsDictionary(NumSettingsLines, mvarSettingsData)
            Case PropertiesType.output
                PutLinesStoredAsDictionary(NumOutputLines, mvarOutputData)
            Case PropertiesType.transientctrl
                PutLinesStoredAsDictionary(NumTransientControlLines, mvarTransientControlData)
            Case PropertiesType.OptCtrl
                PutLinesStoredAsDictionary(NumOptCtrlLines, mvarOptCtrlData)
            Case PropertiesType.DBConnection
                PutLinesStoredAsDictionary(NumDBConnectionLines, mvarDBConnection)
            Case PropertiesType.VRControl
                PutLinesStoredAsDictionary(NumVRLines, mvarVRData)
            Case PropertiesType.GSCControl
                PutLinesStoredAsDictionary(NumGSCCtrlLines, mvarGSCCtrlData)
            Case PropertiesType.CostSettings
                PutLinesStoredAsDictionary(NumCostSettingsLines, mvarCostSettingsData)
            Case PropertiesType.ExcelExportApply
                PutLinesStoredAsDictionary(NumExcelExportApplyLines, mvarExcelExportApplyData)
        End Select
    End Sub


    ''' <summary>
    ''' Derives ScenarioCostCalcMode from the cost level and OldCSTModuleSet, then stores it in the
    ''' settings dictionary; unlike the other methods here it does not suppress errors.
    ''' </summary>
    Friend Sub ConvertCostSettings(ByRef OldCSTModuleSet As Boolean)

        ' Example: CostLevel 0 gives mode 0 whatever OldCSTModuleSet is; CostLevel 3 gives mode 2
        ' when OldCSTModuleSet is True, otherwise 1.
        If ScenarioCostSettings.CostLevel = 0 Then
            ScenarioCostCalcMode = 0 '0 means No Costing
        Else
            If OldCSTModuleSet Then
                ScenarioCostCalcMode = 2 '2 means Detailed Costing
            Else
                ScenarioCostCalcMode = 1 '1 means Simple Costing
            End If
        End If
        ' Updating an existing key or adding a missing one keeps exactly one CostCalcMode entry,
        ' stored as a string formatted by ToSTR and CDecimalWrite.
        If mvarSettingsData.ContainsKey("CostCalcMode") Then
            mvarSettingsData.Item("CostCalcMode") = CDecimalWrite(ToSTR(ScenarioCostCalcMode))
        Else
            mvarSettingsData.Add("CostCalcMode", CDecimalWrite(ToSTR(ScenarioCostCalcMode)))
        End If

    End Sub


    ''' <summary>
    ''' Copies parts of mvarParentOutputData into OutputData (and parent junction deltas into
    ''' JctDeltas). CopyLevel 0 copies every section, and any other value copies only the sections
    ''' whose level matches.
    ''' </summary>
    Friend Sub SetOutputDataSameAsParent(ByRef CopyLevel As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        With OutputData

            ' Level 1 covers both the pipe parameters here and the pipe heat transfer parameters
            ' further down.
            If CopyLevel = 1 Or CopyLevel = 0 Then
                .NumPipeParamsUsed = mvarParentOutputData.NumPipeParamsUsed
                ' ReDim gives slots 0 to the count, and the loops copy only slots 1 and up, so
                ' slot 0 is not copied.
                ReDim .DisplayOrderPipe(.NumPipeParamsUsed)
                For i = 1 To .NumPipeParamsUsed
                    .DisplayOrderPipe(i).ParamID = mvarParentOutputData.DisplayOrderPipe(i).ParamID
                    .DisplayOrderPipe(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderPipe(i).OutputDisplayUnits
                    ' Only ParamID and units are taken from the parent; every copied column is
                    ' reset to 0 rather than keeping the parent's grid position.
                    .DisplayOrderPipe(i).GridColumn = 0
                Next i
            End If

            If CopyLevel = 2 Or CopyLevel = 0 Then
                .NumJctParamsUsed = mvarParentOutputData.NumJctParamsUsed
                ReDim .DisplayOrderJct(.NumJctParamsUsed)
                For i = 1 To .NumJctParamsUsed
                    .DisplayOrderJct(i).ParamID = mvarParentOutputData.DisplayOrderJct(i).ParamID
                    .DisplayOrderJct(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderJct(i).OutputDisplayUnits
                    .DisplayOrderJct(i).GridColumn = 0
                Next i
            End If

            If CopyLevel = 3 Or CopyLevel = 0 Then
                .NumPipeTransParamsUsed = mvarParentOutputData.NumPipeTransParamsUsed
                ReDim .DisplayOrderPipeTrans(.NumPipeTransParamsUsed)
                For i = 1 To .NumPipeTransParamsUsed
                    .DisplayOrderPipeTrans(i).ParamID = mvarParentOutputData.DisplayOrderPipeTrans(i).ParamID
                    .DisplayOrderPipeTrans(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderPipeTrans(i).OutputDisplayUnits
                    .DisplayOrderPipeTrans(i).GridColumn = 0
                Next i
            End If

            If CopyLevel = 4 Or CopyLevel = 0 Then
                .NumJctTransParamsUsed = mvarParentOutputData.NumJctTransParamsUsed
                ReDim .DisplayOrderJctTrans(.NumJctTransParamsUsed)
                For i = 1 To .NumJctTransParamsUsed
                    .DisplayOrderJctTrans(i).ParamID = mvarParentOutputData.DisplayOrderJctTrans(i).ParamID
                    .DisplayOrderJctTrans(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderJctTrans(i).OutputDisplayUnits
                    .DisplayOrderJctTrans(i).GridColumn = 0
                Next i
            End If

            ' Levels 5 to 8 each copy a pair: the steady summary list and its transient list.
            If CopyLevel = 5 Or CopyLevel = 0 Then
                .NumPumpSumParamsUsed = mvarParentOutputData.NumPumpSumParamsUsed
                ReDim .DisplayOrderPumpSum(.NumPumpSumParamsUsed)
                For i = 1 To .NumPumpSumParamsUsed
                    .DisplayOrderPumpSum(i).ParamID = mvarParentOutputData.DisplayOrderPumpSum(i).ParamID
                    .DisplayOrderPumpSum(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderPumpSum(i).OutputDisplayUnits
                    .DisplayOrderPumpSum(i).GridColumn = 0
                Next i
                .NumPumpTransSumParamsUsed = mvarParentOutputData.NumPumpTransSumParamsUsed
                ReDim .DisplayOrderPumpTrans(.NumPumpTransSumParamsUsed)
                For i = 1 To .NumPumpTransSumParamsUsed
                    .DisplayOrderPumpTrans(i).ParamID = mvarParentOutputData.DisplayOrderPumpTrans(i).ParamID
                    .DisplayOrderPumpTrans(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderPumpTrans(i).OutputDisplayUnits
                    .DisplayOrderPumpTrans(i).GridColumn = 0
                Next i
            End If

            If CopyLevel = 6 Or CopyLevel = 0 Then
                .NumValveSumParamsUsed = mvarParentOutputData.NumValveSumParamsUsed
                ReDim .DisplayOrderValveSum(.NumValveSumParamsUsed)
                For i = 1 To .NumValveSumParamsUsed
                    .DisplayOrderValveSum(i).ParamID = mvarParentOutputData.DisplayOrderValveSum(i).ParamID
                    .DisplayOrderValveSum(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderValveSum(i).OutputDisplayUnits
                    .DisplayOrderValveSum(i).GridColumn = 0
                Next i
                .NumValveTransSumParamsUsed = mvarParentOutputData.NumValveTransSumParamsUsed
                ReDim .DisplayOrderValveTrans(.NumValveTransSumParamsUsed)
                For i = 1 To .NumValveTransSumParamsUsed
                    .DisplayOrderValveTrans(i).ParamID = mvarParentOutputData.DisplayOrderValveTrans(i).ParamID
                    .DisplayOrderValveTrans(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderValveTrans(i).OutputDisplayUnits
                    .DisplayOrderValveTrans(i).GridColumn = 0
                Next i
            End If

            If CopyLevel = 7 Or CopyLevel = 0 Then
                .NumHexSumParamsUsed = mvarParentOutputData.NumHexSumParamsUsed
                ReDim .DisplayOrderHexSum(.NumHexSumParamsUsed)
                For i = 1 To .NumHexSumParamsUsed
                    .DisplayOrderHexSum(i).ParamID = mvarParentOutputData.DisplayOrderHexSum(i).ParamID
                    .DisplayOrderHexSum(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderHexSum(i).OutputDisplayUnits
                    .DisplayOrderHexSum(i).GridColumn = 0
                Next i
                .NumHexTransSumParamsUsed = mvarParentOutputData.NumHexTransSumParamsUsed
                ReDim .DisplayOrderHexTrans(.NumHexTransSumParamsUsed)
                For i = 1 To .NumHexTransSumParamsUsed
                    .DisplayOrderHexTrans(i).ParamID = mvarParentOutputData.DisplayOrderHexTrans(i).ParamID
                    .DisplayOrderHexTrans(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderHexTrans(i).OutputDisplayUnits
                    .DisplayOrderHexTrans(i).GridColumn = 0
                Next i
            End If

            If CopyLevel = 8 Or CopyLevel = 0 Then
                .NumTankSumParamsUsed = mvarParentOutputData.NumTankSumParamsUsed
                ReDim .DisplayOrderTankSum(.NumTankSumParamsUsed)
                For i = 1 To .NumTankSumParamsUsed
                    .DisplayOrderTankSum(i).ParamID = mvarParentOutputData.DisplayOrderTankSum(i).ParamID
                    .DisplayOrderTankSum(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderTankSum(i).OutputDisplayUnits
                    .DisplayOrderTankSum(i).GridColumn = 0
                Next i
                .NumTankTransSumParamsUsed = mvarParentOutputData.NumTankTransSumParamsUsed
                ReDim .DisplayOrderTankTrans(.NumTankTransSumParamsUsed)
                For i = 1 To .NumTankTransSumParamsUsed
                    .DisplayOrderTankTrans(i).ParamID = mvarParentOutputData.DisplayOrderTankTrans(i).ParamID
                    .DisplayOrderTankTrans(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderTankTrans(i).OutputDisplayUnits
                    .DisplayOrderTankTrans(i).GridColumn = 0
                Next i
            End If

            ' The pipe optimization list is copied only when IsAutomatedSizingUsedAny is true,
            ' even with CopyLevel 0.
            If IsAutomatedSizingUsedAny() Then
                If CopyLevel = 9 Or CopyLevel = 0 Then
                    .NumPipeOptParamsUsed = mvarParentOutputData.NumPipeOptParamsUsed
                    ReDim .DisplayOrderPipeOpt(.NumPipeOptParamsUsed)
                    For i = 1 To .NumPipeOptParamsUsed
                        .DisplayOrderPipeOpt(i).ParamID = mvarParentOutputData.DisplayOrderPipeOpt(i).ParamID
                        .DisplayOrderPipeOpt(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderPipeOpt(i).OutputDisplayUnits
                        .DisplayOrderPipeOpt(i).GridColumn = 0
                    Next i
                End If
            End If

            ' Second block for level 1 (or 0); it follows the sizing block, so pipe heat transfer
            ' is copied whether or not sizing is used.
            If CopyLevel = 1 Or CopyLevel = 0 Then
                'set heat transfer output params the same as parent
                .NumPipeHTParamsUsed = mvarParentOutputData.NumPipeHTParamsUsed
                ReDim .DisplayOrderPipeHT(.NumPipeHTParamsUsed)
                For i = 1 To .NumPipeHTParamsUsed
                    .DisplayOrderPipeHT(i).ParamID = mvarParentOutputData.DisplayOrderPipeHT(i).ParamID
                    .DisplayOrderPipeHT(i).OutputDisplayUnits = mvarParentOutputData.DisplayOrderPipeHT(i).OutputDisplayUnits
                    .DisplayOrderPipeHT(i).GridColumn = 0
                Next i
            End If

            ' Level 11 copies the report detail, title and reference fields.
            If CopyLevel = 11 Or CopyLevel = 0 Then
                .BalanceDetail = mvarParentOutputData.BalanceDetail
                .DetailedOptControls = mvarParentOutputData.DetailedOptControls
                .Title = mvarParentOutputData.Title
                .OutputReference = mvarParentOutputData.OutputReference
            End If

            ' Level 12 copies the formatting, output target and display color options.
            If CopyLevel = 12 Or CopyLevel = 0 Then
                .WrapHeaders = mvarParentOutputData.WrapHeaders
                .Digits = mvarParentOutputData.Digits
                .Exponential = mvarParentOutputData.Exponential
                .DecAlign = mvarParentOutputData.DecAlign
                .Limit = mvarParentOutputData.Limit
                .OutputToPrinter = mvarParentOutputData.OutputToPrinter
                .OutputToFile = mvarParentOutputData.OutputToFile
                .AutoTransfer = mvarParentOutputData.AutoTransfer
                .XferValveState = mvarParentOutputData.XferValveState
                .SaveModel = mvarParentOutputData.SaveModel
                .TimeFormat = mvarParentOutputData.TimeFormat
                .DesignAlertReverseColors = mvarParentOutputData.DesignAlertReverseColors
                .DesignAlertBackColor = mvarParentOutputData.DesignAlertBackColor
                .DesignAlertForeColor = mvarParentOutputData.DesignAlertForeColor
                .HeaderColor = mvarParentOutputData.HeaderColor
                .FixedColColor = mvarParentOutputData.FixedColColor
                .ShowGridsBW = mvarParentOutputData.ShowGridsBW
                .ShowResultsDiagCol = mvarParentOutputData.ShowResultsDiagCol 'DT 4295
                .NFPAGroupName = mvarParentOutputData.NFPAGroupName
                .MaxMinTransientType = mvarParentOutputData.MaxMinTransientType 'AFP19
                .MaxMesagesPerJct = mvarParentOutputData.MaxMesagesPerJct 'MJ48
            End If

            ' Level 13 copies the parent's junction deltas into JctDeltas, 1-based, with slots 0
            ' to 5 when the parent has none.
            If CopyLevel = 13 Or CopyLevel = 0 Then
                NumJctDeltas = NumParentJctDeltas
                If NumJctDeltas > 0 Then
                    ReDim JctDeltas(NumJctDeltas)
                Else
                    ReDim JctDeltas(5)
                End If
                For i = 1 To NumJctDeltas
                    JctDeltas(i) = ParentJctDeltas(i)
                Next i
            End If

            ' MultiScenDisplay is copied only when every section is copied, with no level of its
            ' own.
            If CopyLevel = 0 Then
                .MultiScenDisplay = mvarParentOutputData.MultiScenDisplay
            End If

        End With

    End Sub


End Class
