' Works out which output parameter and display units a user picked from a results grid, and writes
' the parameter's text and units into the last row of the export objects grid. The first Select
' chooses a display-order array and a parameter list for the object type. GSC goals and variables,
' and the sizing design-requirement types, instead take the parameter and units straight from the
' clicked row and column. For every other type, a loop over the display-order array maps the
' clicked column to a parameter. The caller must add the target row to GRD_ExportObjs before
' calling, because columns 5 and 6 of its final row are overwritten.
Imports C1.Win.C1FlexGrid

Partial Friend Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    'each object type will have a list of its parameters that can be exported. This will name them and
    'define the variable type that needs to be collected

    Private Sub SetParamAndUnitsFromOutput(ByRef QuickGrid As RENVEVIAGrid, ByVal ObjectType As ComponentData.objtypesEnum)
        ' TempList is the list that GetParameterTextFromID searches at the end. DisplayOrderArray
        ' is read only in the second Select, so the types resolved in the first Select never set
        ' it.
        Dim TempList As List(Of ExcelExportParameterInformation)
        Dim DisplayOrderArray() As ComponentData.OutputDisplayStruct
        Dim Iloop As Integer

        Dim AdjustForExportOnCol1 As Integer = 0

        ' ParamID and ParamDispUnits have no initializer. If no display entry matches the clicked
        ' column, they stay 0 and Nothing, and those values are what get written to the grid.
        Dim ParamID As Integer
        Dim ParamDispUnits As String
        Dim SolverParamUnits As String = vbNullString
        Dim GSCGoalOrVarInSolverDisplayUnits As Single = 0
        Dim SolverValueType As GlobalDeclarations.solverValueTypeEnum
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim TestObjectType As Integer

        Select Case ObjectType
            Case ComponentData.objtypesEnum.objtypePipe
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderPipe
                TempList = PipeParameterList
            Case ComponentData.objtypesEnum.objtypePipeInternal
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderPipeInternal
                TempList = AxialPointsParameterList
            Case ComponentData.objtypesEnum.objtypeJct
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderJct
                TempList = JunctionParameterList
            Case ComponentData.objtypesEnum.objtypePumpSummary 'Pump Coloum = 1 ^= ShowDiamColumn
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderPumpSum
                TempList = PumpSumParameterList
                ' With the diag column shown, the matching test below needs GridColumn + 1 to
                ' equal the clicked column, so an entry with GridColumn 3 matches a click in
                ' column 4.
                If ComponentData.OutputData.ShowResultsDiagCol <> 0 Then AdjustForExportOnCol1 = 1
            Case ComponentData.objtypesEnum.objtypeValveSummary
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderValveSum
                TempList = ValveSumParameterList
            Case ComponentData.objtypesEnum.objtypeHexSummary
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderHexSum
                TempList = HEXSumParameterList
            Case ComponentData.objtypesEnum.objtypeTankSummary
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderTankSum
                TempList = TankSumParameterList
            Case ComponentData.objtypesEnum.objtypeGSCGoal
                ' The clicked row indexes GoalObj directly, so grid row N is goal N, and its units
                ' and parameter type are used as they stand.
                Dim GridRow As Integer = QuickGrid.MouseDownRow
                Dim GoalUnits As String = GlobalDeclarations.GSCManager.GoalObj(GridRow).GoalValueUnits
                ParamID = GlobalDeclarations.GSCManager.GoalObj(GridRow).ParameterType
                ParamDispUnits = GoalUnits
                TempList = GSCGoalsParameterList
            Case ComponentData.objtypesEnum.objtypeGSCVariable
                Dim GridRow As Integer = QuickGrid.MouseDownRow
                ParamID = GlobalDeclarations.GSCManager.VariableObj(GridRow).ParameterType
                TestObjectType = GlobalDeclarations.GSCManager.VariableObj(GridRow).ObjectType
                ' A variable belongs to a pipe, or otherwise to a junction. Its tag is turned into
                ' an index into PipeObj or JctObj, and that object is asked for its value in user
                ' units with the GSC value type. SolverParamUnits is read back afterwards as the
                ' display units.
                If TestObjectType = FieldDataObjType.FieldDataTypePipe Then
                    PipeIndex = Workspace_Mod.PipeIndexFromTag(GlobalDeclarations.GSCManager.VariableObj(GridRow).ObjectTag)
                    SolverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC
                    GlobalDeclarations.PipeObj(PipeIndex).GetSolverValueInUserUnits(SolverValueType, ParamID, SolverParamUnits, GSCGoalOrVarInSolverDisplayUnits)
                Else
                    JctIndex = Workspace_Mod.JctIndexFromTag(GlobalDeclarations.GSCManager.VariableObj(GridRow).ObjectTag)
                    SolverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC
                    GlobalDeclarations.JctObj(JctIndex).GetSolverValueInUserUnits(SolverValueType, ParamID, SolverParamUnits, GSCGoalOrVarInSolverDisplayUnits)
                End If
                ParamDispUnits = SolverParamUnits
                TempList = GSCVariablesParameterList
            Case ComponentData.objtypesEnum.objtypeCostReport
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderCostReport
                TempList = CostReportParameterList
            Case ComponentData.objtypesEnum.objtypeSizingSizingTable
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderPipeOpt
                TempList = SizingTableParameterList
            Case ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.objtypesEnum.objtypePipeTransientMaxMin
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderPipeTrans
                ' Transient types build a fresh list on each call from the matching ComponentData
                ' output parameter collection, rather than using a form-level list. MaxMin shares
                ' the pipe transient array but maps columns differently below.
                TempList = New List(Of ExcelExportParameterInformation)
                LoadParametersIntoLocalList(ComponentData.PipeTransOutputParams, TempList)
            Case ComponentData.objtypesEnum.objtypeJctTransient
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderJctTrans
                TempList = New List(Of ExcelExportParameterInformation)
                LoadParametersIntoLocalList(ComponentData.JctTransOutputParams, TempList)
            Case ComponentData.objtypesEnum.objtypePumpTransient
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderPumpTrans
                TempList = New List(Of ExcelExportParameterInformation)
                LoadParametersIntoLocalList(ComponentData.PumpTransSumOutputParams, TempList)
            Case ComponentData.objtypesEnum.objtypeValveTransient
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderValveTrans
                TempList = New List(Of ExcelExportParameterInformation)
                LoadParametersIntoLocalList(ComponentData.ValveTransSumOutputParams, TempList)
            Case ComponentData.objtypesEnum.objtypeHexTransient
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderHexTrans
                TempList = New List(Of ExcelExportParameterInformation)
                LoadParametersIntoLocalList(ComponentData.HexTransSumOutputParams, TempList)
            Case ComponentData.objtypesEnum.objtypeTankTransient
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderTankTrans
                TempList = New List(Of ExcelExportParameterInformation)
                LoadParametersIntoLocalList(ComponentData.TankTransSumOutputParams, TempList)
            Case ComponentData.objtypesEnum.objtypeSlurryTransient
                DisplayOrderArray = ComponentData.OutputData.DisplayOrderSlurryTrans
                TempList = New List(Of ExcelExportParameterInformation)
                LoadParametersIntoLocalList(ComponentData.SlurryTransOutputParams, TempList)

            Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
                ' Here the clicked column number is itself the parameter ID. A row above 0 holds,
                ' in RowData, an index into PipeObj, and that pipe's Number selects its
                ' parameters. Row 0 passes -1000 instead. Units are always requested with -1000,
                ' whatever row was clicked.
                ParamID = QuickGrid.MouseDownCol
                If QuickGrid.MouseDownRow > 0 Then 'single pipe is selected
                    Dim PipeNum As Integer = GlobalDeclarations.PipeObj(CInt(QuickGrid.RowData(QuickGrid.MouseDownRow))).Number
                    TempList = GetSizingDesignReqsParams(ObjectType, PipeNum)
                ElseIf QuickGrid.MouseDownRow = 0 Then 'no pipe is selected so show the default dialog
                    TempList = GetSizingDesignReqsParams(ObjectType, -1000)
                End If
                ParamDispUnits = CStr(GetSizingUnitString(ObjectType, ParamID, -1000))
            Case ComponentData.objtypesEnum.objtypeSizingJctDesignReq
                ParamID = QuickGrid.MouseDownCol
                If QuickGrid.MouseDownRow > 0 Then 'single junction is selected
                    ' Same as the pipe case, but RowData is taken as an index into JctObj.
                    Dim PipeNum As Integer = GlobalDeclarations.JctObj(CInt(QuickGrid.RowData(QuickGrid.MouseDownRow))).Number
                    TempList = GetSizingDesignReqsParams(ObjectType, PipeNum)
                ElseIf QuickGrid.MouseDownRow = 0 Then 'no junction is selected so show the default dialog
                    TempList = GetSizingDesignReqsParams(ObjectType, -1000)
                End If
                ParamDispUnits = CStr(GetSizingUnitString(ObjectType, ParamID, -1000))
            Case ComponentData.objtypesEnum.objtypeSizingPumpDesignReq
                ParamID = QuickGrid.MouseDownCol
                If QuickGrid.MouseDownRow > 0 Then 'single junction is selected
                    ' The pump and control valve cases also look up JctObj, so their RowData is
                    ' treated as a junction index too.
                    Dim PipeNum As Integer = GlobalDeclarations.JctObj(CInt(QuickGrid.RowData(QuickGrid.MouseDownRow))).Number
                    TempList = GetSizingDesignReqsParams(ObjectType, PipeNum)
                ElseIf QuickGrid.MouseDownRow = 0 Then 'no junction is selected so show the default dialog
                    TempList = GetSizingDesignReqsParams(ObjectType, -1000)
                End If
                ParamDispUnits = CStr(GetSizingUnitString(ObjectType, ParamID, -1000))
            Case ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
                ParamID = QuickGrid.MouseDownCol
                If QuickGrid.MouseDownRow > 0 Then 'single junction is selected
                    Dim PipeNum As Integer = GlobalDeclarations.JctObj(CInt(QuickGrid.RowData(QuickGrid.MouseDownRow))).Number
                    TempList = GetSizingDesignReqsParams(ObjectType, PipeNum)
                ElseIf QuickGrid.MouseDownRow = 0 Then 'no junction is selected so show the default dialog
                    TempList = GetSizingDesignReqsParams(ObjectType, -1000)
                End If
                ParamDispUnits = CStr(GetSizingUnitString(ObjectType, ParamID, -1000))
        End Select

        Select Case ObjectType
            ' These types already set ParamID, the units and TempList above, and have no
            ' display-order array to scan.
            Case ComponentData.objtypesEnum.objtypeGSCGoal, ComponentData.objtypesEnum.objtypeGSCVariable, _
               ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, _
                 ComponentData.objtypesEnum.objtypeSizingJctDesignReq, ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, _
                 ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
                '
                ' nothing happens here
                '
            Case Else
                ' Index 0 of the display-order array is skipped. The loop stops at the first entry
                ' whose GridColumn, plus any pump offset, equals ColumnNumber.
                For Iloop = 1 To DisplayOrderArray.Length - 1
                    Dim DispArray As ComponentData.OutputDisplayStruct = DisplayOrderArray(Iloop)
                    Dim ColumnNumber As Integer = Integer.MinValue

                    ' For ordinary grids, the clicked column is compared with each entry's
                    ' GridColumn directly.
                    If ObjectType <> ComponentData.objtypesEnum.objtypePipeTransientMaxMin Then
                        ColumnNumber = QuickGrid.MouseDownCol
                    Else
                        ' The max/min grid spreads each parameter across a range of columns. An
                        ' entry with a nonzero TransMaxMinGridCol owns clicked columns from that
                        ' value up to, but not including, the first later entry whose
                        ' TransMaxMinGridCol is positive. Entries with 0 start no range and never
                        ' match.
                        If DisplayOrderArray(Iloop).TransMaxMinGridCol <> 0 Then
                            Dim NextColInFirst As Integer = Integer.MinValue
                            ' Scanning continues while the value found is not positive and stops
                            ' at the array's end. For example, values 5, 0 and 8 at entries 3, 4
                            ' and 5 give entry 3 the columns 5 to 7.
                            For NextColInLoop As Integer = Iloop + 1 To DisplayOrderArray.Length
                                If NextColInLoop = DisplayOrderArray.Length OrElse NextColInFirst > 0 Then Exit For
                                NextColInFirst = DisplayOrderArray(NextColInLoop).TransMaxMinGridCol
                            Next NextColInLoop
                            ' If no later entry starts a range, this entry's range runs up to
                            ' Integer.MaxValue.
                            If NextColInFirst <= 0 Then NextColInFirst = Integer.MaxValue
                            ' A hit sets ColumnNumber to the entry's own GridColumn, so the
                            ' comparison below succeeds, since AdjustForExportOnCol1 is 0 for this
                            ' type. On a miss, ColumnNumber stays Integer.MinValue and cannot
                            ' match.
                            If QuickGrid.MouseDownCol >= DispArray.TransMaxMinGridCol And _
                               QuickGrid.MouseDownCol < NextColInFirst Then ColumnNumber = DispArray.GridColumn
                        End If
                    End If

                    If DispArray.GridColumn + AdjustForExportOnCol1 = ColumnNumber Then
                        ParamID = DispArray.ParamID
                        ParamDispUnits = DispArray.OutputDisplayUnits
                        Exit For
                    End If
                Next Iloop
        End Select

        ' Rows - 1 targets the newest row. Column 5 gets the parameter's text, looked up by
        ' ParamID in TempList, and column 6 gets the display units chosen above.
        GRD_ExportObjs.TextMatrix(GRD_ExportObjs.Rows - 1, 5) = GetParameterTextFromID(ParamID, TempList)
        GRD_ExportObjs.TextMatrix(GRD_ExportObjs.Rows - 1, 6) = ParamDispUnits

    End Sub

End Class
