' Fills a form's output-parameter controls for one object type: the list of available parameters,
' an optional category tree and, on a full refresh, a grid of the parameters already chosen for
' display. LoadOutputTypeParams selects, per object type, a fixed-size parameter table and the
' matching display-order list in OutputData. It hands each available entry to
' LoadAvailParamsForType and each chosen entry, in display order, to LoadShownParamsForType, which
' appends or inserts one grid row. The grid keeps a header row and three columns: a drag-handle
' column whose cell data holds the unit type, a name column, and an editable units column whose
' cell data flags whether units text is present. The list and the grid are hidden while they are
' rebuilt and shown again at the end.
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraDialogs
Imports System.Windows

Partial Friend Class OutputControl_Form

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' UpdateEverything True rebuilds the shown-parameters grid as well as the available list.
    ''' False refreshes only the list, tree and count labels, and leaves the grid rows and tab
    ''' selection as they are. LocalObjType is passed ByRef but is only read here.
    ''' </summary>
    Private Sub LoadOutputTypeParams(ByRef LocalObjType As objtypesEnum, UpdateEverything As Boolean)
        ' In EXE mode any failing statement is skipped and execution carries on with the next one,
        ' so the method still reaches the end and makes the list visible again.
        If EXE_Mode Then On Error Resume Next

        ' The grid is hidden only when it is about to be rebuilt; the matching Visible = True is
        ' inside the same UpdateEverything condition near the end.
        If UpdateEverything Then GRD_OutputTypeParamsShown.Visible = False
        LST_OutputTypeParameters.Visible = False

        LST_OutputTypeParameters.BindStart()
        LST_OutputTypeParameters.BindEnd()

        TVW_OutputTypeParameters.Nodes.Clear()

        ' Holds the ParamID read from a display-order entry, used as the index into that type's
        ' parameter table.
        Dim StartparamID As Integer
        Dim ChildTreeNode As TreeNode
        ' TotalNumParamsShown starts at zero and is passed to LoadAvailParamsForType for every
        ' table entry; no other line in this method assigns it, yet it is the total shown in both
        ' count labels.
        Dim i As Integer, j As Integer, TotalNumParamsShown As Integer

        Dim workingGrid As C1FlexGridClassic

        If UpdateEverything Then
            workingGrid = GRD_OutputTypeParamsShown
            With workingGrid
                ' Setting Rows to 1 drops every previous parameter row and keeps only the header,
                ' so the grid is rebuilt from scratch on each full refresh.
                .Rows = 1
                .Cols = 3

                .TextMatrix(0, 1) = "Parameter"
                ' Cost reports label the units column differently; every other type uses the plain
                ' heading.
                If LocalObjType = objtypesEnum.objtypeCostReport Then
                    .TextMatrix(0, 2) = "Table Units"
                Else
                    .TextMatrix(0, 2) = "Units"
                End If

                ' The header handle cell gets -1, the same value LoadShownParamsForType stores for
                ' rows whose parameter has no units.
                .Cell(CellPropertySettings.flexcpData, 0, 0, 0, 0) = -1
                .ColumnCollection(0).AllowEditing = False
                .ColumnCollection(1).AllowEditing = False 'parameter name, no editing
                ' Only the units column is editable, so a user can change a row's display units
                ' but not its handle or name.
                .ColumnCollection(2).AllowEditing = True 'Units column, allows editing
            End With
        End If

        TVW_OutputTypeParameters.Sort()

        ' Each populated case follows the same steps: set whether the categorized tab is visible,
        ' clear the tree, pass entries 1 to N of the type's table (N is fixed per type), then, on
        ' a full refresh, add one grid row per display-order entry.
        Select Case LocalObjType

            Case objtypesEnum.objtypePipe
                ' Only pipes and junctions show the categorized tab and get category nodes; every
                ' other populated case hides the tab.
                TAB_OutputTypeParameters_Categorized.TabVisible = True
                With TVW_OutputTypeParameters.Nodes
                    .Clear()
                    ' Group indices run 1 to 12; a root node is added only for groups that this
                    ' type uses, with the group name as both the node key and its text.
                    For i = 1 To 12
                        If IsOutputGroupUsed(i, objtypesEnum.objtypePipe) Then
                            ChildTreeNode = TVW_OutputTypeParameters.Nodes.Add(GetOutputGroupName(i), GetOutputGroupName(i))
                        End If
                    Next i
                End With
                ' The upper bound 198 is the number of pipe parameters walked; the tables are
                ' indexed from 1, so entry 0 is never visited.
                For i = 1 To 198
                    LoadAvailParamsForType(objtypesEnum.objtypePipe, PipeOutputParams(i), TotalNumParamsShown)

                Next i

                If UpdateEverything Then
                    ' A count of zero skips the loop, and the grid then keeps only its header. For
                    ' example, if DisplayOrderPipe(1).ParamID is 5, the first grid row is
                    ' PipeOutputParams(5).
                    For i = 1 To OutputData.NumPipeParamsUsed
                        StartparamID = OutputData.DisplayOrderPipe(i).ParamID
                        ' The display-order entry is passed ByRef, so any units that
                        ' LoadShownParamsForType assigns are written back into that OutputData
                        ' entry.
                        LoadShownParamsForType(objtypesEnum.objtypePipe, PipeOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderPipe(i))
                    Next i
                End If

            Case objtypesEnum.objtypePipeTransient
                ' Transient pipe output has no categories, so the tab is hidden even though the
                ' table has the same 198 entries as steady pipe output.
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 198
                    LoadAvailParamsForType(objtypesEnum.objtypePipeTransient, PipeTransOutputParams(i), TotalNumParamsShown)

                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumPipeTransParamsUsed
                        StartparamID = OutputData.DisplayOrderPipeTrans(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypePipeTransient, PipeTransOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderPipeTrans(i))
                    Next i
                End If

            Case objtypesEnum.objtypePipeHTOutput
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                ' Heat-transfer pipe output has its own 30-entry table and display-order list,
                ' separate from steady and transient pipe output.
                For i = 1 To 30
                    LoadAvailParamsForType(objtypesEnum.objtypePipeHTOutput, PipeHTOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumPipeHTParamsUsed
                        StartparamID = OutputData.DisplayOrderPipeHT(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypePipeHTOutput, PipeHTOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderPipeHT(i))
                    Next i
                End If

            Case objtypesEnum.objtypeJct
                TAB_OutputTypeParameters_Categorized.TabVisible = True
                With TVW_OutputTypeParameters.Nodes
                    .Clear()
                    For i = 1 To 12
                        If IsOutputGroupUsed(i, objtypesEnum.objtypeJct) Then
                            ChildTreeNode = TVW_OutputTypeParameters.Nodes.Add(GetOutputGroupName(i), GetOutputGroupName(i))
                        End If
                    Next i
                End With
                ' Junctions walk 70 entries, and both junction cases use that bound.
                For i = 1 To 70
                    LoadAvailParamsForType(objtypesEnum.objtypeJct, JctOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumJctParamsUsed
                        StartparamID = OutputData.DisplayOrderJct(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeJct, JctOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderJct(i))
                    Next i
                End If

            Case objtypesEnum.objtypeJctTransient
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 70
                    LoadAvailParamsForType(objtypesEnum.objtypeJctTransient, JctTransOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumJctTransParamsUsed
                        StartparamID = OutputData.DisplayOrderJctTrans(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeJctTransient, JctTransOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderJctTrans(i))
                    Next i
                End If

            Case objtypesEnum.objtypePumpSummary
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                ' Pump summary and pump transient both use 55 entries, each with its own table and
                ' display-order list.
                For i = 1 To 55
                    LoadAvailParamsForType(objtypesEnum.objtypePumpSummary, PumpSumOutputParams(i), TotalNumParamsShown)

                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumPumpSumParamsUsed
                        StartparamID = OutputData.DisplayOrderPumpSum(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypePumpSummary, PumpSumOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderPumpSum(i))
                    Next i
                End If

            Case objtypesEnum.objtypePumpTransient
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 55
                    LoadAvailParamsForType(objtypesEnum.objtypePumpTransient, PumpTransSumOutputParams(i), TotalNumParamsShown)

                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumPumpTransSumParamsUsed
                        StartparamID = OutputData.DisplayOrderPumpTrans(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypePumpTransient, PumpTransSumOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderPumpTrans(i))
                    Next i
                End If

            Case objtypesEnum.objtypeValveSummary
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 31
                    LoadAvailParamsForType(objtypesEnum.objtypeValveSummary, ValveSumOutputParams(i), TotalNumParamsShown)

                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumValveSumParamsUsed
                        StartparamID = OutputData.DisplayOrderValveSum(i).ParamID
                        ' The argument list continues on the next line; the call takes the same
                        ' arguments as in the other cases.
                        LoadShownParamsForType(objtypesEnum.objtypeValveSummary,
                                               ValveSumOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderValveSum(i))
                    Next i
                End If

            Case objtypesEnum.objtypeValveTransient
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 31
                    LoadAvailParamsForType(objtypesEnum.objtypeValveTransient, ValveTransSumOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumValveTransSumParamsUsed
                        StartparamID = OutputData.DisplayOrderValveTrans(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeValveTransient,
                                               ValveTransSumOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderValveTrans(i))
                    Next i
                End If

            Case objtypesEnum.objtypeHexSummary
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 25
                    LoadAvailParamsForType(objtypesEnum.objtypeHexSummary, HexSumOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumHexSumParamsUsed
                        StartparamID = OutputData.DisplayOrderHexSum(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeHexSummary,
                                               HexSumOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderHexSum(i))
                    Next i
                End If

            Case objtypesEnum.objtypeHexTransient
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 25
                    LoadAvailParamsForType(objtypesEnum.objtypeHexTransient, HexTransSumOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumHexTransSumParamsUsed
                        StartparamID = OutputData.DisplayOrderHexTrans(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeHexTransient,
                                               HexTransSumOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderHexTrans(i))
                    Next i
                End If

            Case objtypesEnum.objtypeTankSummary
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                ' Tank summary and tank transient both use 16 entries; force sets use the same
                ' bound with their own table.
                For i = 1 To 16
                    LoadAvailParamsForType(objtypesEnum.objtypeTankSummary, TankSumOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumTankSumParamsUsed
                        StartparamID = OutputData.DisplayOrderTankSum(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeTankSummary, TankSumOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderTankSum(i))
                    Next i
                End If

            Case objtypesEnum.objtypeTankTransient
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 16
                    LoadAvailParamsForType(objtypesEnum.objtypeTankTransient, TankTransSumOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumTankTransSumParamsUsed
                        StartparamID = OutputData.DisplayOrderTankTrans(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeTankTransient, TankTransSumOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderTankTrans(i))
                    Next i
                End If

            Case objtypesEnum.objtypePipeOptOutput
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 19
                    LoadAvailParamsForType(objtypesEnum.objtypePipeOptOutput, PipeOptOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumPipeOptParamsUsed
                        StartparamID = OutputData.DisplayOrderPipeOpt(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypePipeOptOutput, PipeOptOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderPipeOpt(i))
                    Next i
                End If

            ' Cost reports also use "Table Units" as the grid's units heading.
            Case objtypesEnum.objtypeCostReport  ' No categorization on this one, so no categorization loading...
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 23
                    LoadAvailParamsForType(objtypesEnum.objtypeCostReport, CostReportOutputParams(i), TotalNumParamsShown)

                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumCostReportParamsUsed
                        StartparamID = OutputData.DisplayOrderCostReport(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeCostReport, CostReportOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderCostReport(i))
                    Next i
                End If

            Case objtypesEnum.objtypeSlurryOutput
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 90
                    LoadAvailParamsForType(objtypesEnum.objtypeSlurryOutput, SlurryOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumSlurryParamsUsed
                        StartparamID = OutputData.DisplayOrderSlurry(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeSlurryOutput, SlurryOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderSlurry(i))
                    Next i
                End If

            Case objtypesEnum.objtypeSlurryTransient
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 90
                    LoadAvailParamsForType(objtypesEnum.objtypeSlurryTransient, SlurryTransOutputParams(i), TotalNumParamsShown)
                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumSlurryTransParamsUsed
                        StartparamID = OutputData.DisplayOrderSlurryTrans(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeSlurryTransient, SlurryTransOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderSlurryTrans(i))
                    Next i
                End If

            Case objtypesEnum.objtypeForceSet
                TAB_OutputTypeParameters_Categorized.TabVisible = False
                TVW_OutputTypeParameters.Nodes.Clear()
                For i = 1 To 16
                    LoadAvailParamsForType(objtypesEnum.objtypeForceSet, ForceSumOutputParams(i), TotalNumParamsShown)

                Next i

                If UpdateEverything Then
                    For i = 1 To OutputData.NumForceSumParamsUsed
                        StartparamID = OutputData.DisplayOrderForceSum(i).ParamID
                        LoadShownParamsForType(objtypesEnum.objtypeForceSet, ForceSumOutputParams(StartparamID), StartparamID, OutputData.DisplayOrderForceSum(i))
                    Next i
                End If

            ' These object types have no output parameter tables, so they fall through with
            ' nothing loaded. On a full refresh the grid keeps only its header, and
            ' TotalNumParamsShown stays zero.
            Case objtypesEnum.objtypePipeJctAnnotation
            Case objtypesEnum.objtypeDTWaveSpeedSet
            Case objtypesEnum.objtypePipelineLabel
            Case objtypesEnum.objtypeLossElementLabel
            Case objtypesEnum.objtypePumpTankLabel
            Case objtypesEnum.objtypeRegionLabel
            Case objtypesEnum.objtypeSummaryTables
            Case objtypesEnum.objtypeResultsOnlyLabel
            Case objtypesEnum.objtypeContDemandNode
            Case objtypesEnum.objtypeTimeSeriesPattern
            Case objtypesEnum.objtypeMultiEventLabel
            Case objtypesEnum.objtypeOffPageNode
            Case objtypesEnum.objtypeZoomLevelLabel
            Case objtypesEnum.objtypePipeRangeSet
        End Select

        If UpdateEverything Then
            With GRD_OutputTypeParamsShown

                ' Recomputes the units-present flag for every data row, using the same rule
                ' LoadShownParamsForType applies to one row: 1 when the units text is non-empty, 0
                ' otherwise.
                For i = 1 To .Rows - 1
                    If Not String.IsNullOrEmpty(.TextMatrix(i, 2)) Then
                        .Cell(CellPropertySettings.flexcpData, i, 2, i, 2) = 1
                    Else
                        .Cell(CellPropertySettings.flexcpData, i, 2, i, 2) = 0
                    End If
                Next i

                ' Setting column 0's width to the header row height makes the drag-handle cell
                ' roughly square.
                .ColumnCollection(0).Width = .RowHeight(0)
                .ColumnCollection(1).Width = 210
                .ColumnCollection(2).Width = 110
            End With
        End If

        ' When the list holds every counted parameter, both labels add "(unfiltered)". Otherwise
        ' they show the list count against the total. For example, 12 of 70 junction parameters
        ' gives "12 of 70 parameters shown". The list tab and the tree tab show the same text.
        If LST_OutputTypeParameters.Items.Count = TotalNumParamsShown Then
            LBL_NumFiltered.Text = ToSTR(TotalNumParamsShown) & " of " & TotalNumParamsShown & " parameters shown (unfiltered)"
            LBL_TreeNumFiltered.Text = ToSTR(TotalNumParamsShown) & " of " & TotalNumParamsShown & " parameters shown (unfiltered)"
        Else
            LBL_NumFiltered.Text = ToSTR(LST_OutputTypeParameters.Items.Count) & " of " & TotalNumParamsShown & " parameters shown"
            LBL_TreeNumFiltered.Text = ToSTR(LST_OutputTypeParameters.Items.Count) & " of " & TotalNumParamsShown & " parameters shown"
        End If


        If UpdateEverything Then
            ' A full refresh resets the view: first tab selected, no list selection, the
            ' inlet/outlet/average/other filter checkboxes hidden, and the grid shown again.
            TAB_OutputTypeParameters.SelectedIndex = 0

            LST_OutputTypeParameters.SelectedIndex = -1

            CHK_OutputFilter_Inlet.Visible = False
            CHK_OutputFilter_Outlet.Visible = False
            CHK_OutputFilter_Average.Visible = False
            CHK_OutputFilter_Other.Visible = False

            GRD_OutputTypeParamsShown.Visible = True
        End If

        ' The list is shown again whether or not the grid was rebuilt, matching the unconditional
        ' hide at the start.
        LST_OutputTypeParameters.Visible = True
    End Sub

    ''' <summary>
    ''' Adds one chosen parameter to the shown grid. The row text is tab-delimited: empty handle
    ''' column, parameter name, then units. Units come from the display-order entry when it has
    ''' them, otherwise from the preferred units for the parameter's unit type, otherwise none.
    ''' NewRow of zero or less appends a row; a positive value inserts at that index. The row used
    ''' is returned through NewRow and also kept in WorkingShownParamRow.
    ''' </summary>
    Private Sub LoadShownParamsForType(ByRef LocalObjType As objtypesEnum, ByRef LocalOutputObj As OutputParameter,
                                       ByRef LocalParamID As Integer, ByRef LocalDispOrder As OutputDisplayStruct, Optional ByRef NewRow As Integer = -1)

        ' As in LoadOutputTypeParams, EXE mode skips failing statements and carries on instead of
        ' stopping.
        If EXE_Mode Then On Error Resume Next

        Dim LocalString As String = LocalOutputObj.OutputCtrlName

        Dim LocalUnit As String
        Dim TempInt As Integer

        ' Uses And rather than AndAlso, so UnitsExist is evaluated even when the parameter does
        ' not use units.
        If UnitsExist(LocalDispOrder.OutputDisplayUnits) And LocalOutputObj.UsesUnits Then
            LocalString = vbTab & LocalString & vbTab & GetCustomDisplayUnit(LocalOutputObj.UnitType, LocalDispOrder.OutputDisplayUnits)
            TempInt = LocalOutputObj.UnitType
        ElseIf LocalOutputObj.UsesUnits Then
            ' Fallback when the entry has no stored units: the preferred units for the unit type
            ' are shown and also written into the ByRef display-order entry, so the caller's
            ' OutputData entry now records them.
            LocalUnit = GetCustomDisplayUnit(LocalOutputObj.UnitType, ParameterData.PreferredUnits(LocalOutputObj.UnitType))
            LocalString = vbTab & LocalString & vbTab & LocalUnit
            LocalDispOrder.OutputDisplayUnits = ParameterData.PreferredUnits(LocalOutputObj.UnitType)
            TempInt = LocalOutputObj.UnitType
        Else
            ' Parameters without units get an empty third column, a unit type of -1 and display
            ' units of "None", so the units flag below ends up 0.
            LocalString = vbTab & LocalString & vbTab
            TempInt = -1
            LocalDispOrder.OutputDisplayUnits = "None"
        End If

        With GRD_OutputTypeParamsShown
            ' Appending: after AddItem, Rows - 1 is the new row's index. For example, a header
            ' plus three rows gives Rows = 5 after the add, so NewRow becomes 4.
            If NewRow <= 0 Then
                .AddItem(LocalString)
                NewRow = .Rows - 1
            Else
                ' Inserting at NewRow pushes the rows at and below that index down by one.
                .AddItem(LocalString, NewRow)
            End If

            .RowData(NewRow) = LocalParamID ' RowData holds the unique ParamID for the param in this row
            ' Column 0's cell data stores the unit type, or -1 for no units, so later code can
            ' read it without looking up the parameter again.
            .Cell(CellPropertySettings.flexcpData, NewRow, 0, NewRow, 0) = TempInt  'Units type
            ' The picture marks column 0 as the drag handle used to reorder shown parameters.
            .Cell(CellPropertySettings.flexcpPicture, NewRow, 0) = My.Resources.MoveItem  ' Just for the drag handle
            .Cell(CellPropertySettings.flexcpPictureAlignment, NewRow, 0) = AlignmentSettings.flexAlignCenterCenter  ' center it

            ' Same units-present flag as the full-grid pass in LoadOutputTypeParams, applied only
            ' to the row just added.
            If Not String.IsNullOrEmpty(.TextMatrix(NewRow, 2)) Then
                .Cell(CellPropertySettings.flexcpData, NewRow, 2, NewRow, 2) = 1
            Else
                .Cell(CellPropertySettings.flexcpData, NewRow, 2, NewRow, 2) = 0
            End If
        End With

        ' WorkingShownParamRow is a form-level field left pointing at the row just added. Because
        ' NewRow is ByRef, a caller that passes a variable also receives the appended row's index.
        WorkingShownParamRow = NewRow

    End Sub

End Class
