' Rebuilds the scenario's output settings as a list of named string entries in mvarOutputData,
' writing each setting only where it differs from the parent scenario's output data in
' mvarParentOutputData. The base scenario, a forced build and a disconnected scenario instead get
' every entry written. Each display-order parameter list is checked first on its count, then entry
' by entry on parameter ID and units, and on any difference the whole list is handed to
' AddOutputParameterToLists under its section name. Single options become one entry each, a group
' of valve and detail options is packed into one comma string, and junction deltas are checked
' against their own parent arrays.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.IO.Compression
Imports DevExpress.Office.Utils
Imports DevExpress.Spreadsheet
Imports System.Text.Json.Serialization
Imports DevExpress.XtraCharts
Imports System.text.Json
Imports System.IO
Imports MatLibArrow11

Imports DevExpress.Utils


Partial Friend Class Scenario


    ''' <summary>
    ''' Clears and refills mvarOutputData from ScenarioOutputData on every call, so the result
    ''' depends only on the current scenario, its parent's data and the flags below. ForceFullBuild
    ''' = True writes every entry.
    ''' </summary>
    Friend Sub UpdateCurrentScenarioOutputData(ByRef Optional ForceFullBuild As Boolean = False)

        ' Reused string builder for the packed general options and for each joined junction delta
        ' list; it is cleared before each use.
        Dim TempString As New System.Text.StringBuilder
        ' In EXE_Mode a runtime error in any step moves on to the next statement, so the call
        ' still returns but that entry may be left out of the list.
        If EXE_Mode Then On Error Resume Next

        ' When True, every comparison below is bypassed and each setting is written whatever the
        ' parent holds.
        Dim TempXMS4CData As Boolean
        TempXMS4CData = False

        Dim i As Integer

        ' Starting from an empty list means entries left from an earlier call never remain when a
        ' setting has since come back into line with the parent.
        mvarOutputData.Clear()

        'check for base scenario. add all if true
        If ScenarioMgr.GetScenarioIndex(FullPath) = 1 Then
            ' Scenario index 1 gets a full write, so the base scenario's stored data is complete.
            TempXMS4CData = True
        Else
            If ForceFullBuild = True Then
                ' A caller passing ForceFullBuild gets the same full write as the base scenario.
                TempXMS4CData = True
            Else
                'Check if disconnected (means revert to parent already done so just flag for full write here)
                If Me.DisconnectedFlag Then
                    TempXMS4CData = True
                End If
            End If
        End If

        ' Inside this block each dotted member is the scenario's own value, compared against the
        ' member of the same name on mvarParentOutputData.
        With ScenarioOutputData
            'Pipe Params------------------------------------------------------------------------------------------------
            Dim rewriteinput As Boolean = False
            ' The count is compared first: when the counts differ, the whole list is rewritten
            ' without indexing the parent's entries. The loop below therefore only runs when both
            ' lists have the same number of entries.
            If .NumPipeParamsUsed <> mvarParentOutputData.NumPipeParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                ' One difference is enough to write the whole list, so the remaining entries are
                ' not checked.
                GoTo Pipes
            End If
            If .NumPipeParamsUsed > 0 Then
                ' The lists are indexed from 1 up to the used count.
                For i = 1 To .NumPipeParamsUsed
                    ' The check goes by position, so the same IDs in a new order count as a
                    ' change. For example, parent IDs [5, 7] against scenario IDs [7, 5] differ at
                    ' i = 1, and the full pipe list is written.
                    If .DisplayOrderPipe(i).ParamID <> mvarParentOutputData.DisplayOrderPipe(i).ParamID Then
                        rewriteinput = True
                        GoTo Pipes
                    End If
                    ' A change of display units alone, with the same parameter, also forces the
                    ' list to be written.
                    If .DisplayOrderPipe(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderPipe(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo Pipes
                    End If
                Next i
            End If
' Every section ends at a label like this one. The list is written whole or not at all, and the
' string passed is the section name it is stored under.
Pipes:      If rewriteinput = True Then Call AddOutputParameterToLists(.NumPipeParamsUsed, .DisplayOrderPipe, "Pipe Data")

            'Junct Params-----------------------------------------------------------------------------------------------
            rewriteinput = False
            ' Junction parameters follow the same rule: a count difference or a full write goes
            ' straight to the write.
            If .NumJctParamsUsed <> mvarParentOutputData.NumJctParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo junctions
            End If
            If .NumJctParamsUsed > 0 Then
                For i = 1 To .NumJctParamsUsed
                    If .DisplayOrderJct(i).ParamID <> mvarParentOutputData.DisplayOrderJct(i).ParamID Then
                        rewriteinput = True
                        GoTo junctions
                    End If
                    If .DisplayOrderJct(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderJct(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo junctions
                    End If
                Next i
            End If
' Writes the junction list under "Junction Data" when the count, any ID or any unit differs.
junctions:  If rewriteinput = True Then Call AddOutputParameterToLists(.NumJctParamsUsed, .DisplayOrderJct, "Junction Data")

            'Pump Summary-----------------------------------------------------------------------------------------------
            rewriteinput = False
            ' The pump, valve, heat exchanger and tank summary lists that follow repeat the same
            ' count-then-entry check, each against its own parent array.
            If .NumPumpSumParamsUsed <> mvarParentOutputData.NumPumpSumParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo PumpSumm
            End If
            If .NumPumpSumParamsUsed > 0 Then
                For i = 1 To .NumPumpSumParamsUsed
                    If .DisplayOrderPumpSum(i).ParamID <> mvarParentOutputData.DisplayOrderPumpSum(i).ParamID Then
                        rewriteinput = True
                        GoTo PumpSumm
                    End If
                    If .DisplayOrderPumpSum(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderPumpSum(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo PumpSumm
                    End If
                Next i
            End If
' Pump summary list is written whole under "Pump Summary".
PumpSumm:   If rewriteinput = True Then Call AddOutputParameterToLists(.NumPumpSumParamsUsed, .DisplayOrderPumpSum, "Pump Summary")

            'Valve Summary----------------------------------------------------------------------------------------------
            rewriteinput = False
            ' Valve summary check; the entry loop compares position by position as for pipes.
            If .NumValveSumParamsUsed <> mvarParentOutputData.NumValveSumParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo ValveSumm
            End If
            If .NumValveSumParamsUsed > 0 Then
                For i = 1 To .NumValveSumParamsUsed
                    If .DisplayOrderValveSum(i).ParamID <> mvarParentOutputData.DisplayOrderValveSum(i).ParamID Then
                        rewriteinput = True
                        GoTo ValveSumm
                    End If
                    If .DisplayOrderValveSum(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderValveSum(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo ValveSumm
                    End If
                Next i
            End If
' Valve summary list is written whole under "Valve Summary".
ValveSumm:  If rewriteinput = True Then Call AddOutputParameterToLists(.NumValveSumParamsUsed, .DisplayOrderValveSum, "Valve Summary")

            'Hex Summary------------------------------------------------------------------------------------------------
            rewriteinput = False
            ' Heat exchanger summary check, against the parent's DisplayOrderHexSum.
            If .NumHexSumParamsUsed <> mvarParentOutputData.NumHexSumParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo Hexes
            End If
            If .NumHexSumParamsUsed > 0 Then
                For i = 1 To .NumHexSumParamsUsed
                    If .DisplayOrderHexSum(i).ParamID <> mvarParentOutputData.DisplayOrderHexSum(i).ParamID Then
                        rewriteinput = True
                        GoTo Hexes
                    End If
                    If .DisplayOrderHexSum(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderHexSum(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo Hexes
                    End If
                Next i
            End If
' Written under "Hex Summary" when any difference was found.
Hexes:      If rewriteinput = True Then Call AddOutputParameterToLists(.NumHexSumParamsUsed, .DisplayOrderHexSum, "Hex Summary")

            'Tank Summary-----------------------------------------------------------------------------------------------
            rewriteinput = False
            ' Tank summary check against the parent's tank summary count and entries.
            If .NumTankSumParamsUsed <> mvarParentOutputData.NumTankSumParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo Tanky
            End If
            If .NumTankSumParamsUsed > 0 Then
                For i = 1 To .NumTankSumParamsUsed
                    If .DisplayOrderTankSum(i).ParamID <> mvarParentOutputData.DisplayOrderTankSum(i).ParamID Then
                        rewriteinput = True
                        GoTo Tanky
                    End If
                    If .DisplayOrderTankSum(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderTankSum(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo Tanky
                    End If
                Next i
            End If
' Written under "Tank Summary" when any difference was found.
Tanky:      If rewriteinput = True Then Call AddOutputParameterToLists(.NumTankSumParamsUsed, .DisplayOrderTankSum, "Tank Summary")

            'Pump Transient---------------------------------------------------------------------------------------------
            rewriteinput = False
            ' The four transient lists (pump, valve, heat exchanger, tank) use the same check with
            ' their own counts and arrays.
            If .NumPumpTransSumParamsUsed <> mvarParentOutputData.NumPumpTransSumParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo PumpTrans
            End If
            If .NumPumpTransSumParamsUsed > 0 Then
                For i = 1 To .NumPumpTransSumParamsUsed
                    If .DisplayOrderPumpTrans(i).ParamID <> mvarParentOutputData.DisplayOrderPumpTrans(i).ParamID Then
                        rewriteinput = True
                        GoTo PumpTrans
                    End If
                    If .DisplayOrderPumpTrans(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderPumpTrans(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo PumpTrans
                    End If
                Next i
            End If
' Pump transient list is written under "Pump Transient".
PumpTrans:  If rewriteinput = True Then Call AddOutputParameterToLists(.NumPumpTransSumParamsUsed, .DisplayOrderPumpTrans, "Pump Transient")

            'Valve Transient--------------------------------------------------------------------------------------------
            rewriteinput = False
            ' Valve transient count check; a full write skips the entry loop.
            If .NumValveTransSumParamsUsed <> mvarParentOutputData.NumValveTransSumParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo ValveTrans
            End If
            If .NumValveTransSumParamsUsed > 0 Then
                For i = 1 To .NumValveTransSumParamsUsed
                    If .DisplayOrderValveTrans(i).ParamID <> mvarParentOutputData.DisplayOrderValveTrans(i).ParamID Then
                        rewriteinput = True
                        GoTo ValveTrans
                    End If
                    If .DisplayOrderValveTrans(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderValveTrans(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo ValveTrans
                    End If
                Next i
            End If
' Valve transient list is written under "Valve Transient".
ValveTrans: If rewriteinput = True Then Call AddOutputParameterToLists(.NumValveTransSumParamsUsed, .DisplayOrderValveTrans, "Valve Transient")

            'Hex Transient----------------------------------------------------------------------------------------------
            rewriteinput = False
            ' Heat exchanger transient check against the parent's DisplayOrderHexTrans.
            If .NumHexTransSumParamsUsed <> mvarParentOutputData.NumHexTransSumParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo HexTrans
            End If
            If .NumHexTransSumParamsUsed > 0 Then
                For i = 1 To .NumHexTransSumParamsUsed
                    If .DisplayOrderHexTrans(i).ParamID <> mvarParentOutputData.DisplayOrderHexTrans(i).ParamID Then
                        rewriteinput = True
                        GoTo HexTrans
                    End If
                    If .DisplayOrderHexTrans(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderHexTrans(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo HexTrans
                    End If
                Next i
            End If
' Heat exchanger transient list is written under "Hex Transient".
HexTrans:   If rewriteinput = True Then Call AddOutputParameterToLists(.NumHexTransSumParamsUsed, .DisplayOrderHexTrans, "Hex Transient")

            'Tank Transient---------------------------------------------------------------------------------------------
            rewriteinput = False
            ' Tank transient check against the parent's tank transient count and entries.
            If .NumTankTransSumParamsUsed <> mvarParentOutputData.NumTankTransSumParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo TankTrans
            End If
            If .NumTankTransSumParamsUsed > 0 Then
                For i = 1 To .NumTankTransSumParamsUsed
                    If .DisplayOrderTankTrans(i).ParamID <> mvarParentOutputData.DisplayOrderTankTrans(i).ParamID Then
                        rewriteinput = True
                        GoTo TankTrans
                    End If
                    If .DisplayOrderTankTrans(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderTankTrans(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo TankTrans
                    End If
                Next i
            End If
' Tank transient list is written under "Tank Transient".
TankTrans:  If rewriteinput = True Then Call AddOutputParameterToLists(.NumTankTransSumParamsUsed, .DisplayOrderTankTrans, "Tank Transient")

            'Output Options---------------------------------------------------------------------------------------------
            If IsAutomatedSizingUsedAny() Then
                ' The pipe sizing list is only considered when IsAutomatedSizingUsedAny returns
                ' True. Otherwise no "Pipe Sizing" entry is produced, even on a full write.
                rewriteinput = False
                'Sizing - PipeOpt Params
                If .NumPipeOptParamsUsed <> mvarParentOutputData.NumPipeOptParamsUsed Or TempXMS4CData Then
                    rewriteinput = True
                    GoTo PipeOpt
                End If
                If .NumPipeOptParamsUsed > 0 Then
                    For i = 1 To .NumPipeOptParamsUsed
                        If .DisplayOrderPipeOpt(i).ParamID <> mvarParentOutputData.DisplayOrderPipeOpt(i).ParamID Then
                            rewriteinput = True
                            GoTo PipeOpt
                        End If
                        If .DisplayOrderPipeOpt(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderPipeOpt(i).OutputDisplayUnits Then
                            rewriteinput = True
                            GoTo PipeOpt
                        End If
                    Next i
                End If
' The label sits inside the If, so the GoTo statements that reach it all come from within the same
' block.
PipeOpt:        If rewriteinput = True Then Call AddOutputParameterToLists(.NumPipeOptParamsUsed, .DisplayOrderPipeOpt, "Pipe Sizing")
            End If

            'Heat Transfer - PipeHT Params------------------------------------------------------------------------------
            rewriteinput = False
            ' Heat transfer and cost report lists are checked outside the sizing condition, so
            ' they are considered on every call.
            If .NumPipeHTParamsUsed <> mvarParentOutputData.NumPipeHTParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo PipeHT
            End If
            If .NumPipeHTParamsUsed > 0 Then
                For i = 1 To .NumPipeHTParamsUsed
                    If .DisplayOrderPipeHT(i).ParamID <> mvarParentOutputData.DisplayOrderPipeHT(i).ParamID Then
                        rewriteinput = True
                        GoTo PipeHT
                    End If
                    If .DisplayOrderPipeHT(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderPipeHT(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo PipeHT
                    End If
                Next i
            End If
' Pipe heat transfer list is written under "Pipe HT Data".
PipeHT:          If rewriteinput = True Then Call AddOutputParameterToLists(.NumPipeHTParamsUsed, .DisplayOrderPipeHT, "Pipe HT Data")

            'Cost Report------------------------------------------------------------------------------------------------
            rewriteinput = False
            ' Cost report list check, compared in the same way as the others.
            If .NumCostReportParamsUsed <> mvarParentOutputData.NumCostReportParamsUsed Or TempXMS4CData Then
                rewriteinput = True
                GoTo CostsRep
            End If
            If .NumCostReportParamsUsed > 0 Then
                For i = 1 To .NumCostReportParamsUsed
                    If .DisplayOrderCostReport(i).ParamID <> mvarParentOutputData.DisplayOrderCostReport(i).ParamID Then
                        rewriteinput = True
                        GoTo CostsRep
                    End If
                    If .DisplayOrderCostReport(i).OutputDisplayUnits <> mvarParentOutputData.DisplayOrderCostReport(i).OutputDisplayUnits Then
                        rewriteinput = True
                        GoTo CostsRep
                    End If
                Next i
            End If
' Cost report list is written under "Cost Report".
CostsRep:      If rewriteinput = True Then Call AddOutputParameterToLists(.NumCostReportParamsUsed, .DisplayOrderCostReport, "Cost Report")

            ' From here each option is a single entry, added only when it differs from the parent
            ' or on a full write. ToSTR turns the value into its stored text.
            If .ShowOptOnly <> mvarParentOutputData.ShowOptOnly Or TempXMS4CData Then
                mvarOutputData.Add("Show Optimized Only", ToSTR(.ShowOptOnly))
            End If

            If .HighlightOpt <> mvarParentOutputData.HighlightOpt Or TempXMS4CData Then
                mvarOutputData.Add("Highlight Sized", ToSTR(.HighlightOpt))
            End If

            If .DontShowZeroCost <> mvarParentOutputData.DontShowZeroCost Or TempXMS4CData Then
                mvarOutputData.Add("Dont Show Zero Cost", ToSTR(.DontShowZeroCost))
            End If

            If .GroupPipeCosts <> mvarParentOutputData.GroupPipeCosts Or TempXMS4CData Then
                mvarOutputData.Add("Group Pipe Costs", ToSTR(.GroupPipeCosts))
            End If

            If .ShowSubTotalsOnly <> mvarParentOutputData.ShowSubTotalsOnly Or TempXMS4CData Then
                mvarOutputData.Add("Show Subtotals Only", ToSTR(.ShowSubTotalsOnly))
            End If

            If .UnitStyle <> mvarParentOutputData.UnitStyle Or TempXMS4CData Then
                mvarOutputData.Add("Unit Style", ToSTR(.UnitStyle))
            End If

            ' The subtotal and item decimal counts are stored under keys without spaces, unlike
            ' the keys around them.
            If .SubtotalNumDecimal <> mvarParentOutputData.SubtotalNumDecimal Or TempXMS4CData Then
                mvarOutputData.Add("SubtotalNumDecimal", ToSTR(.SubtotalNumDecimal))
            End If

            If .ItemsNumDecimal <> mvarParentOutputData.ItemsNumDecimal Or TempXMS4CData Then
                mvarOutputData.Add("ItemsNumDecimal", ToSTR(.ItemsNumDecimal))
            End If

            ' The builder is cleared because it is reused here after any earlier use.
            TempString.Clear()
            ' These six commas give seven empty leading fields (indexes 0 to 6). Each option below
            ' appends one field, either its value after a comma or an empty field from a lone
            ' comma.
            TempString.Append(",,,,,,")
            ' BalanceDetail lands in field 7, ShowControlValves in 8, ShowReliefValves in 9,
            ' ShowCheckValves in 10, ShowRegularValves in 11 and DetailedOptControls in 12. An
            ' unchanged option leaves its field empty, so the positions stay fixed.
            If .BalanceDetail <> mvarParentOutputData.BalanceDetail Or TempXMS4CData Then
                TempString.Append("," & ToSTR(.BalanceDetail))
            Else
                TempString.Append(",")
            End If

            If .ShowControlValves <> mvarParentOutputData.ShowControlValves Or TempXMS4CData Then
                TempString.Append("," & ToSTR(.ShowControlValves))
            Else
                TempString.Append(",")
            End If

            If .ShowReliefValves <> mvarParentOutputData.ShowReliefValves Or TempXMS4CData Then
                TempString.Append("," & ToSTR(.ShowReliefValves))
            Else
                TempString.Append(",")
            End If

            If .ShowCheckValves <> mvarParentOutputData.ShowCheckValves Or TempXMS4CData Then
                TempString.Append("," & ToSTR(.ShowCheckValves))
            Else
                TempString.Append(",")
            End If

            If .ShowRegularValves <> mvarParentOutputData.ShowRegularValves Or TempXMS4CData Then
                TempString.Append("," & ToSTR(.ShowRegularValves))
            Else
                TempString.Append(",")
            End If

            If .DetailedOptControls <> mvarParentOutputData.DetailedOptControls Or TempXMS4CData Then
                TempString.Append("," & ToSTR(.DetailedOptControls))
            Else
                TempString.Append(",")
            End If

            ' Field 13 is always left empty, which puts ShowThreeWayValves in field 14, the last
            ' of fifteen.
            TempString.Append(",")

            If .ShowThreeWayValves <> mvarParentOutputData.ShowThreeWayValves Or TempXMS4CData Then
                TempString.Append("," & ToSTR(.ShowThreeWayValves))
            Else
                TempString.Append(",")
            End If

            ' The packed entry is added only when AreAllFieldsNull does not report every field
            ' empty, so a scenario with none of these options changed stores no "General Section
            ' Options" entry.
            If Not AreAllFieldsNull(TempString.ToString, 0) Then
                mvarOutputData.Add("General Section Options", TempString.ToString)
            End If
            ' Display and transfer options follow, one entry each, under the same
            ' differs-or-full-write rule.
            If .WrapHeaders <> mvarParentOutputData.WrapHeaders Or TempXMS4CData Then
                mvarOutputData.Add("Wrap Headers", ToSTR(.WrapHeaders))
            End If
            If .Digits <> mvarParentOutputData.Digits Or TempXMS4CData Then
                mvarOutputData.Add("Digits", ToSTR(.Digits))
            End If
            If .Exponential <> mvarParentOutputData.Exponential Or TempXMS4CData Then
                mvarOutputData.Add("Use Exponential", ToSTR(.Exponential))
            End If
            If .DecAlign <> mvarParentOutputData.DecAlign Or TempXMS4CData Then
                mvarOutputData.Add("Column Alignment", ToSTR(.DecAlign))
            End If
            If .Limit <> mvarParentOutputData.Limit Or TempXMS4CData Then
                mvarOutputData.Add("Magnitude Limit", ToSTR(.Limit))
            End If
            If .OutputToPrinter <> mvarParentOutputData.OutputToPrinter Or TempXMS4CData Then
                mvarOutputData.Add("Output To Printer", ToSTR(.OutputToPrinter))
            End If
            If .OutputToFile <> mvarParentOutputData.OutputToFile Or TempXMS4CData Then
                mvarOutputData.Add("Output To File", ToSTR(.OutputToFile))
            End If
            If .AutoTransfer <> mvarParentOutputData.AutoTransfer Or TempXMS4CData Then
                mvarOutputData.Add("Auto Transfer Results", ToSTR(.AutoTransfer))
            End If
            If .XferValveState <> mvarParentOutputData.XferValveState Or TempXMS4CData Then
                mvarOutputData.Add("Transfer Valve State", ToSTR(.XferValveState))
            End If
            If .SaveModel <> mvarParentOutputData.SaveModel Or TempXMS4CData Then
                mvarOutputData.Add("Save Model After Transfer", ToSTR(.SaveModel))
            End If
            ' Title is stored as text without ToSTR.
            If .Title <> mvarParentOutputData.Title Or TempXMS4CData Then
                mvarOutputData.Add("Analysis Title", .Title)
            End If
            If .OutputReference <> mvarParentOutputData.OutputReference Or TempXMS4CData Then
                ' The reference text is passed through RemoveNotesCRLF before storing, unlike the
                ' title.
                mvarOutputData.Add("Analysis Reference", RemoveNotesCRLF(.OutputReference, "", True))
            End If
            If .TimeFormat <> mvarParentOutputData.TimeFormat Or TempXMS4CData Then
                mvarOutputData.Add("TimeFormat", .TimeFormat)
            End If

            ' Not binds more loosely than =, so this reads as Not (a = b), the same test as the <>
            ' checks around it.
            If Not .DesignAlertReverseColors = mvarParentOutputData.DesignAlertReverseColors Or TempXMS4CData Then
                ' The value goes through ToString, then CBool, then CBooleanWrite, so it is stored
                ' in CBooleanWrite's form rather than ToSTR's.
                mvarOutputData.Add("DAReverseColors", CBooleanWrite(CBool(.DesignAlertReverseColors.ToString)))
            End If

            If .DesignAlertBackColor <> mvarParentOutputData.DesignAlertBackColor Or TempXMS4CData Then
                ' Colors are compared as Color values but stored as OLE color integers through
                ' ColorTranslator.ToOle, then as text.
                mvarOutputData.Add("DABackColor", ToSTR(ColorTranslator.ToOle(.DesignAlertBackColor)))
            End If

            If .DesignAlertForeColor <> mvarParentOutputData.DesignAlertForeColor Or TempXMS4CData Then
                mvarOutputData.Add("DAForeColor", ToSTR(ColorTranslator.ToOle(.DesignAlertForeColor)))
            End If

            If .HeaderColor <> mvarParentOutputData.HeaderColor Or TempXMS4CData Then
                mvarOutputData.Add("GridHeaderColor", ToSTR(ColorTranslator.ToOle(.HeaderColor)))
            End If

            If .FixedColColor <> mvarParentOutputData.FixedColColor Or TempXMS4CData Then
                mvarOutputData.Add("GridFixedColumnColor", ToSTR(ColorTranslator.ToOle(.FixedColColor)))
            End If

            If .ShowGridsBW <> mvarParentOutputData.ShowGridsBW Or TempXMS4CData Then
                ' ShowGridsBW is also written through CBooleanWrite, after ToSTR and CBool.
                mvarOutputData.Add("ShowGridsBW", CBooleanWrite(CBool(ToSTR(.ShowGridsBW))))
            End If

            If .ShowResultsDiagCol <> mvarParentOutputData.ShowResultsDiagCol Or TempXMS4CData Then
                mvarOutputData.Add("ShowResultsDiagCol", ToSTR(.ShowResultsDiagCol))
            End If

            If .ShowJctConnectors <> mvarParentOutputData.ShowJctConnectors Or TempXMS4CData Then
                mvarOutputData.Add("Show Jct Connectors", ToSTR(.ShowJctConnectors))
            End If

            rewriteinput = False
            ' Junction deltas are compared with the separate parent arrays, not
            ' mvarParentOutputData. They are written on a full write, or when the count or some
            ' entry differs from the parent's.
            If NumParentJctDeltas <> NumScenarioJctDeltas Or TempXMS4CData Then
                ' A count difference or a full write needs no entry check, which also keeps the
                ' loop from reading the parent's entries past its own count.
                rewriteinput = True
            Else
                ' All four fields of each delta are compared, and the loop leaves at the first
                ' delta that differs.
                For i = 1 To NumScenarioJctDeltas
                    If ScenarioJctDeltas(i).DeltaType <> ParentJctDeltas(i).DeltaType Then
                        rewriteinput = True
                    End If
                    If ScenarioJctDeltas(i).JctDeltaUnits <> ParentJctDeltas(i).JctDeltaUnits Then
                        rewriteinput = True
                    End If
                    If ScenarioJctDeltas(i).DownJct <> ParentJctDeltas(i).DownJct Then
                        rewriteinput = True
                    End If
                    If ScenarioJctDeltas(i).UpJct <> ParentJctDeltas(i).UpJct Then
                        rewriteinput = True
                    End If
                    If rewriteinput = True Then Exit For
                Next i
            End If
            If rewriteinput Then
                ' The count is written first, followed by four parallel comma lists in which
                ' position k of every list describes the same delta k.
                mvarOutputData.Add("Num Jct Deltas", ToSTR(NumScenarioJctDeltas))
                TempString.Clear()
                ' The loop appends every entry but the last with a trailing comma. When it ends, i
                ' holds NumScenarioJctDeltas, so the next line adds the last entry without a
                ' comma. For example, N = 3 runs i = 1, 2 and then appends entry 3; for N = 1 the
                ' loop does not run and i is 1.
                For i = 1 To NumScenarioJctDeltas - 1
                    TempString.Append(ScenarioJctDeltas(i).DeltaType & ",")
                Next i
                ' With no deltas, i is not used and the entry is stored as an empty string.
                If NumScenarioJctDeltas > 0 Then TempString.Append(ScenarioJctDeltas(i).DeltaType)
                mvarOutputData.Add("Jct Delta Type", TempString.ToString)
                TempString.Clear()
                For i = 1 To NumScenarioJctDeltas - 1
                    TempString.Append(ScenarioJctDeltas(i).JctDeltaUnits & ",")
                Next i
                ' Same join as for the delta types, applied to the units.
                If NumScenarioJctDeltas > 0 Then TempString.Append(ScenarioJctDeltas(i).JctDeltaUnits)
                mvarOutputData.Add("Jct Delta Units", TempString.ToString)
                TempString.Clear()
                For i = 1 To NumScenarioJctDeltas - 1
                    TempString.Append(ScenarioJctDeltas(i).UpJct & ",")
                Next i
                ' The upstream list is written before the downstream list, while the comparison
                ' above checked downstream first; only the keys tie each list to its meaning.
                If NumScenarioJctDeltas > 0 Then TempString.Append(ScenarioJctDeltas(i).UpJct)
                mvarOutputData.Add("Jct Delta Upstream", TempString.ToString)
                TempString.Clear()
                For i = 1 To NumScenarioJctDeltas - 1
                    TempString.Append(ScenarioJctDeltas(i).DownJct & ",")
                Next i
                If NumScenarioJctDeltas > 0 Then TempString.Append(ScenarioJctDeltas(i).DownJct)
                mvarOutputData.Add("Jct Delta Downstream", TempString.ToString)
            End If

            ' The multi-scenario display setting is the last entry, added under the same
            ' differs-or-full-write rule as the other single options.
            If .MultiScenDisplay <> mvarParentOutputData.MultiScenDisplay Or TempXMS4CData Then
                mvarOutputData.Add("MultiScenOutput", ToSTR(.MultiScenDisplay))
            End If
        End With
    End Sub

End Class
