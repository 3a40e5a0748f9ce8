' Drives the results grids of the Output tab, where each row's RowData tells what the row is: "0"
' marks a group header, and any other value is "group|index", with the group taken from
' OutputParamGroupEnum. Mouse events record the cell under the pointer, the pointer position and a
' header's collapsed state. A click, or a selection in the NameText column, is then routed to
' Grid_Results_Clicked, which toggles three-state checkboxes and shows the chosen parameter's
' description. Row data becomes an OutputParameter either directly or through the OutputData
' display-order arrays, depending on OPT_FilterParams_OutputControl. Radio-button handlers expand,
' collapse or filter rows by check state, and wheel handlers scroll several grids five rows per
' event. Option Compare Text makes the string = tests here, such as RowData = "0", ignore case.
Option Compare Text

Imports System.Drawing.Imaging

Partial Friend Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

#Region "Output Tab"

#Region "Output Tab Constant/Enums"
    ''' <summary>
    ''' Group numbers stored as the first field of a parameter row's RowData. The design requirement
    ''' groups, 16 to 19, have no parameter array or display order in the lookups below, so they map
    ''' to empty arrays.
    ''' </summary>
    Friend Enum OutputParamGroupEnum
        paramGroupPipe = 0
        paramGroupPipeTransient = 1
        paramGroupPipeHT = 2
        paramGroupSlurry = 3
        paramGroupSlurryTransient = 4
        paramGroupPipeSizing = 5
        paramGroupJct = 6
        paramGroupJctTransient = 7
        paramGroupPmpSmry = 8
        paramGroupPmpTransient = 9
        paramGroupHexSmry = 10
        paramGroupHexTransient = 11
        paramGroupValveSmry = 12
        paramGroupValveTransient = 13
        paramGroupTankSmry = 14
        paramGroupTankTransient = 15
        paramGroupPipeDR = 16
        paramGroupJctDR = 17
        paramGroupPmpDR = 18
        paramGroupVlvDR = 19
        paramGroupForces = 20
    End Enum
    ''' <summary>
    ''' Column indexes shared by the results grids. CheckSelect holds the three-state check, and on
    ''' header rows it also holds the group caption that is searched for "Design Requirement".
    ''' MaxCol is one past the last listed column.
    ''' </summary>
    Friend Enum GRDDisplayColumns
        CheckSelect = 0
        NameText = 1
        CheckNumber = 2
        CheckName = 3
        CheckData = 4
        CheckIcon = 5
        MaxCol = 6
    End Enum
#End Region

#Region "Output Tab Pipe and Node Results Grid Events"
    ''' <summary>
    ''' Moves focus to the grid as soon as the pointer enters it, so wheel events reach
    ''' GRD_JctResults_MouseWheel without a prior click.
    ''' </summary>
    Private Sub GRD_JctResults_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_JctResults.MouseEnter
        GRD_JctResults.Focus()
    End Sub
    ''' <summary>
    ''' Runs before the grid handles the press. For a header row it snapshots the collapsed state,
    ''' so the Click handler can tell whether this press expanded or collapsed the group. The row is
    ''' the one last reported by MouseEnterCell, and the pointer position is kept for
    ''' GridClickedInValidRegion.
    ''' </summary>
    Private Sub GRD_JctResults_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_JctResults.BeforeMouseDown
        If GRD_JctResults.RowData(MouseRow_JctResults) = "0" Then
            Collapsed_JctResults = GRD_JctResults.IsCollapsed(MouseRow_JctResults)
        End If
        MouseX_JctResults = e.X
        MouseY_JctResults = e.Y
    End Sub
    ''' <summary>
    ''' Keeps the tracked cell current; BeforeMouseDown, Click and SelChange all read these fields
    ''' instead of their own event args.
    ''' </summary>
    Private Sub GRD_JctResults_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_JctResults.MouseEnterCell
        MouseCol_JctResults = e.Col
        MouseRow_JctResults = e.Row
    End Sub
    ''' <summary>
    ''' A click that changed a header's collapsed state is dropped, so expanding or collapsing a
    ''' group never also flips its checks. Example: the header was collapsed at mouse down and is
    ''' expanded now, so the two states differ and the handler returns.
    ''' </summary>
    Private Sub GRD_JctResults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_JctResults.Click
        If GridClickedInValidRegion(GRD_JctResults, MouseX_JctResults, MouseY_JctResults) = False Then
            Exit Sub
        End If
        If GRD_JctResults.RowData(MouseRow_JctResults) = "0" Then
            If Collapsed_JctResults <> GRD_JctResults.IsCollapsed(MouseRow_JctResults) Then
                Exit Sub
            End If
        End If
        Grid_Results_Clicked(GRD_JctResults, MouseRow_JctResults, MouseCol_JctResults)
    End Sub
    Private Sub GRD_JctResults_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_JctResults.SelChange
        ' While LoadFlag is set, selection changes are ignored, so filling the grid does not
        ' trigger description updates.
        If LoadFlag Then Exit Sub
        ' Keyboard or programmatic selection updates the tracked cell; a negative r1 or c1 leaves
        ' the previous value in place.
        If GRD_JctResults.Selection.r1 >= 0 Then
            MouseRow_JctResults = GRD_JctResults.Selection.r1
        End If
        If GRD_JctResults.Selection.c1 >= 0 Then
            MouseCol_JctResults = GRD_JctResults.Selection.c1
        End If
        'If we are clicking on the processing description header grid, clear the parameter description list view.
        'Don't modify param selection in this case. There is no parameter.
        If GRD_JctResults.RowData(MouseRow_JctResults) = "0" Then
            LVW_OutParamDescription.Items.Clear()
        Else
            ' Only the NameText column is forwarded, which shows the description. Checks in
            ' CheckSelect change only on a real click, never on a selection move.
            If MouseCol_JctResults = GRDDisplayColumns.NameText Then
                Grid_Results_Clicked(GRD_JctResults, MouseRow_JctResults, MouseCol_JctResults)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles a click on CheckSelect or NameText, and clicks on other columns do nothing. Header
    ''' rows and parameter rows are told apart by RowData "0".
    ''' </summary>
    Private Sub Grid_Results_Clicked(ByVal GRD As RENVEVIAGrid, ByVal Row As Integer, ByVal Col As Integer)
        If Col = GRDDisplayColumns.CheckSelect Then
            Dim RowType As String = GRD.RowData(Row)
            Select Case RowType
                Case "0" 'Process Component Group
                    'Clear List View for consistency all items deselected.
                    LVW_OutParamDescription.Items.Clear()
                    Dim NewCheck As C1.Win.C1FlexGrid.CheckEnum
                    ' A checked or grayed (partly checked) header clears its whole group; only an
                    ' unchecked header checks it. Example: with two of three children checked the
                    ' header is grayed, so a click unchecks all three.
                    If GRD.GetCellCheck(Row, GRDDisplayColumns.CheckSelect) = C1.Win.C1FlexGrid.CheckEnum.TSChecked _
                        Or GRD.GetCellCheck(Row, GRDDisplayColumns.CheckSelect) = C1.Win.C1FlexGrid.CheckEnum.TSGrayed Then
                        NewCheck = C1.Win.C1FlexGrid.CheckEnum.TSUnchecked
                    Else
                        NewCheck = C1.Win.C1FlexGrid.CheckEnum.TSChecked
                    End If
                    'Set Checked for All Scenarios, Starting at this row and going until the next process component group
                    GRD.SetCellCheck(Row, GRDDisplayColumns.CheckSelect, NewCheck)
                    ' Walks the header's children until the next header or the end of the grid.
                    ' Testing Ndx = GRD.Rows first, with OrElse, keeps RowData from being read
                    ' past the last row. Example: with a header at row 4 and the next header at
                    ' row 8, rows 5 to 7 get NewCheck.
                    For Ndx As Integer = Row + 1 To GRD.Rows
                        If Ndx = GRD.Rows OrElse GRD.RowData(Ndx) = "0" Then
                            Exit For
                        End If
                        GRD.SetCellCheck(Ndx, GRDDisplayColumns.CheckSelect, NewCheck)
                    Next
                Case Else 'Process Component Param Row
                    'If this is the design requirement grid, don't add the param to the Descriptions listview
                    If GRD.TextMatrix(GetGroupHeaderRowFromChildRow(GRD, Row), GRDDisplayColumns.CheckSelect).Contains("Design Requirement") Then
                        LVW_OutParamDescription.Items.Clear()
                    Else
                        Dim NewOutputParam As OutputParameter = GetIndividualParamObjFromRowData(GRD, Row)
                        UpdateParamDescription(NewOutputParam)
                    End If
                    ' A parameter row toggles only between checked and unchecked. Afterwards the
                    ' header is recomputed so that it reflects the new mix of its children.
                    If GRD.GetCellCheck(Row, GRDDisplayColumns.CheckSelect) = C1.Win.C1FlexGrid.CheckEnum.TSChecked Then
                        GRD.SetCellCheck(Row, GRDDisplayColumns.CheckSelect, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
                    Else
                        GRD.SetCellCheck(Row, GRDDisplayColumns.CheckSelect, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
                    End If
                    SetGroupHeaderCheckBox(GRD, GetGroupHeaderRowFromChildRow(GRD, Row))
            End Select
        ElseIf Col = GRDDisplayColumns.NameText Then
            Dim RowType As String = GRD.RowData(Row)
            Select Case RowType
                Case "0" 'Process Component Group
                    'Group Header selected: clear ParamDesc list view as no individual param is selected.
                    LVW_OutParamDescription.Items.Clear()
                Case Else 'Process Component Param Row
                    'If this is the design requirement grid, don't add the param to the Descriptions listview
                    If GRD.TextMatrix(GetGroupHeaderRowFromChildRow(GRD, Row), GRDDisplayColumns.CheckSelect).Contains("Design Requirement") Then
                        LVW_OutParamDescription.Items.Clear()
                    Else
                        Dim NewOutputParam As OutputParameter = GetIndividualParamObjFromRowData(GRD, Row)
                        UpdateParamDescription(NewOutputParam)
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Scans upward from the row above ChildRow for the nearest header. If no header lies above,
    ''' the loop ends without a Return and the function yields 0, the Integer default.
    ''' </summary>
    Private Function GetGroupHeaderRowFromChildRow(ByVal GRD As RENVEVIAGrid, ByVal ChildRow As Integer) As Integer
        For Ndx As Integer = ChildRow - 1 To 0 Step -1
            If GRD.RowData(Ndx) = "0" Then
                Return Ndx
            End If
        Next
    End Function
    ''' <summary>
    ''' Sets a header's state from its children: some but not all checked gives grayed, all checked
    ''' gives checked, and none checked gives unchecked. A header with no children keeps AllChecked
    ''' True and so becomes checked. The loop bound past GRD.Rows is never reached, because Ndx =
    ''' GRD.Rows exits first.
    ''' </summary>
    Private Sub SetGroupHeaderCheckBox(ByVal GRD As RENVEVIAGrid, ByVal GroupHeaderRow As Integer)
        Dim AllChecked As Boolean = True
        Dim AnyChecked As Boolean = False
        For Ndx As Integer = GroupHeaderRow + 1 To GRD.Rows + 1
            If Ndx = GRD.Rows OrElse GRD.RowData(Ndx) = "0" Then
                Exit For
            Else
                If GRD.GetCellCheck(Ndx, GRDDisplayColumns.CheckSelect) = C1.Win.C1FlexGrid.CheckEnum.TSChecked Then
                    AnyChecked = True
                Else
                    AllChecked = False
                End If
            End If
        Next
        If AnyChecked = True And AllChecked = False Then
            GRD.SetCellCheck(GroupHeaderRow, GRDDisplayColumns.CheckSelect, C1.Win.C1FlexGrid.CheckEnum.TSGrayed)
        Else
            If AllChecked Then
                GRD.SetCellCheck(GroupHeaderRow, GRDDisplayColumns.CheckSelect, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
            Else
                GRD.SetCellCheck(GroupHeaderRow, GRDDisplayColumns.CheckSelect, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
            End If
        End If
    End Sub
#End Region

#Region "Output Tab Control Fun"
    ''' <summary>
    ''' Resolves a parameter row to its OutputParameter. The second RowData field means different
    ''' things by mode. With OPT_FilterParams_OutputControl checked, it indexes the group's
    ''' display-order array, whose ParamID then indexes the parameter array. Otherwise it indexes
    ''' the parameter array directly. Example: when filtered, RowData "6|3" reads
    ''' DisplayOrderJct(3).ParamID, say 12, and returns JctOutputParams(12).
    ''' </summary>
    Private Function GetIndividualParamObjFromRowData(ByVal GRD As RENVEVIAGrid, ByVal Row As Integer) As OutputParameter
        Dim ParamGroup As OutputParamGroupEnum = GetParamGroupEnumFromRowData(GRD, Row)
        Dim ParamObj As OutputParameter
        If OPT_FilterParams_OutputControl.Checked Then
            'Return the displayed OutputParam from the displayed arrangement
            Dim ParamArrangement As OutputParameter() = GetOutputParamGroupFromGroupNumber(ParamGroup)
            Dim DisplayOrderGroup As OutputDisplayStruct() = GetOutputDisplayOrderGroupFromGroupNumber(ParamGroup)
            ' Math.Abs lets a negative stored index select the same entry as its positive value.
            Dim ParamOrder As Integer = DisplayOrderGroup(Math.Abs(GetOutputDataDisplayOrderIndexFromRowData(GRD, Row))).ParamID
            ParamObj = ParamArrangement(ParamOrder)
        Else
            ParamObj = GetOutputParamGroupFromGroupNumber(ParamGroup)(Math.Abs(GetParamIDFromRowData(GRD, Row)))
        End If
        Return ParamObj
    End Function
    ''' <summary>
    ''' Maps a group to its parameter array. Groups without an array, including the design
    ''' requirement groups, get a new empty array, and any index into that array raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Friend Function GetOutputParamGroupFromGroupNumber(ByVal OutputParamGroup As OutputParamGroupEnum) As OutputParameter()
        Select Case OutputParamGroup
            Case OutputParamGroupEnum.paramGroupPipe
                Return PipeOutputParams
            Case OutputParamGroupEnum.paramGroupPipeTransient
                Return PipeTransOutputParams
            Case OutputParamGroupEnum.paramGroupPipeHT
                Return PipeHTOutputParams
            Case OutputParamGroupEnum.paramGroupPipeSizing
                Return PipeOptOutputParams
            Case OutputParamGroupEnum.paramGroupSlurry
                Return SlurryOutputParams
            Case OutputParamGroupEnum.paramGroupSlurryTransient
                Return SlurryTransOutputParams
            Case OutputParamGroupEnum.paramGroupForces
                Return ForceSumOutputParams
            Case OutputParamGroupEnum.paramGroupJct
                Return JctOutputParams
            Case OutputParamGroupEnum.paramGroupJctTransient
                Return JctTransOutputParams
            Case OutputParamGroupEnum.paramGroupPmpSmry
                Return PumpSumOutputParams
            Case OutputParamGroupEnum.paramGroupPmpTransient
                Return PumpTransSumOutputParams
            Case OutputParamGroupEnum.paramGroupValveSmry
                Return ValveSumOutputParams
            Case OutputParamGroupEnum.paramGroupValveTransient
                Return ValveTransSumOutputParams
            Case OutputParamGroupEnum.paramGroupHexSmry
                Return HexSumOutputParams
            Case OutputParamGroupEnum.paramGroupHexTransient
                Return HexTransSumOutputParams
            Case OutputParamGroupEnum.paramGroupTankSmry
                Return TankSumOutputParams
            Case OutputParamGroupEnum.paramGroupTankTransient
                Return TankTransSumOutputParams
            Case Else
                Return New OutputParameter() {}
        End Select
    End Function
    ''' <summary>
    ''' Mirrors GetOutputParamGroupFromGroupNumber, but returns the display-order arrays held on
    ''' OutputData. The two must stay aligned case for case, because one supplies the ParamID that
    ''' indexes the other.
    ''' </summary>
    Private Function GetOutputDisplayOrderGroupFromGroupNumber(ByVal OutputParamGroup As OutputParamGroupEnum) As OutputDisplayStruct()
        With OutputData
            Select Case OutputParamGroup
                Case OutputParamGroupEnum.paramGroupPipe
                    Return .DisplayOrderPipe
                Case OutputParamGroupEnum.paramGroupPipeTransient
                    Return .DisplayOrderPipeTrans
                Case OutputParamGroupEnum.paramGroupPipeHT
                    Return .DisplayOrderPipeHT
                Case OutputParamGroupEnum.paramGroupPipeSizing
                    Return .DisplayOrderPipeOpt
                Case OutputParamGroupEnum.paramGroupSlurry
                    Return .DisplayOrderSlurry
                Case OutputParamGroupEnum.paramGroupSlurryTransient
                    Return .DisplayOrderSlurryTrans
                Case OutputParamGroupEnum.paramGroupForces
                    Return .DisplayOrderForceSum
                Case OutputParamGroupEnum.paramGroupJct
                    Return .DisplayOrderJct
                Case OutputParamGroupEnum.paramGroupJctTransient
                    Return .DisplayOrderJctTrans
                Case OutputParamGroupEnum.paramGroupPmpSmry
                    Return .DisplayOrderPumpSum
                Case OutputParamGroupEnum.paramGroupPmpTransient
                    Return .DisplayOrderPumpTrans
                Case OutputParamGroupEnum.paramGroupValveSmry
                    Return .DisplayOrderValveSum
                Case OutputParamGroupEnum.paramGroupValveTransient
                    Return .DisplayOrderValveTrans
                Case OutputParamGroupEnum.paramGroupHexSmry
                    Return .DisplayOrderHexSum
                Case OutputParamGroupEnum.paramGroupHexTransient
                    Return .DisplayOrderHexTrans
                Case OutputParamGroupEnum.paramGroupTankSmry
                    Return .DisplayOrderTankSum
                Case OutputParamGroupEnum.paramGroupTankTransient
                    Return .DisplayOrderTankTrans
                Case Else
                    Return New OutputDisplayStruct() {}
            End Select
        End With
    End Function
    ''' <summary>
    ''' Splits "group|index" RowData and returns the first field, converted implicitly to Integer.
    ''' Row data without exactly two fields, such as a header's "0", returns Nothing, which becomes
    ''' 0 and so reads as paramGroupPipe. A non-numeric field fails the conversion at run time.
    ''' </summary>
    Private Function GetParamGroupEnumFromRowData(ByVal GRD As RENVEVIAGrid, ByVal Row As Integer) As Integer
        Dim RowData As String = GRD.RowData(Row)
        Dim TmpString() As String = RowData.Split("|")
        If TmpString.Length <> 2 Then
            Return Nothing
        End If
        Return TmpString(0)

    End Function
    ''' <summary>
    ''' Returns the second RowData field as an Integer, or 0 when the row does not have exactly two
    ''' fields.
    ''' </summary>
    Private Function GetParamIDFromRowData(ByVal GRD As RENVEVIAGrid, ByVal Row As Integer) As Integer
        Dim RowData As String = GRD.RowData(Row)
        Dim TmpString() As String = RowData.Split("|")
        If TmpString.Length <> 2 Then
            Return Nothing
        End If
        Return TmpString(1)
    End Function
    ''' <summary>
    ''' Reads the same second field as GetParamIDFromRowData. This name is the one used in filtered
    ''' mode, where the field is a display-order index instead of a parameter index.
    ''' </summary>
    Private Function GetOutputDataDisplayOrderIndexFromRowData(ByVal GRD As RENVEVIAGrid, ByVal Row As Integer) As Integer
        Dim RowData As String = GRD.RowData(Row)
        Dim TmpString() As String = RowData.Split("|")
        If TmpString.Length <> 2 Then
            Return Nothing
        End If
        Return TmpString(1)
    End Function
#End Region

#Region "Output Tab Show All/Selected Params. Show/Collapsed Groups Radio Button Events"
    ''' <summary>
    ''' Expands every header and unhides every parameter row. It runs on every CheckedChanged,
    ''' whether the button was set or cleared.
    ''' </summary>
    Private Sub OPT_ShowAllPipeResults_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_ShowAllPipeResults.CheckedChanged
        For Ndx As Integer = 0 To GRD_PipeResults.Rows - 1
            If GRD_PipeResults.RowData(Ndx) = "0" Then
                GRD_PipeResults.IsCollapsed(Ndx) = False
            Else
                GRD_PipeResults.RowHidden(Ndx) = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Expands every header, then keeps visible only the parameter rows whose CheckSelect is
    ''' checked. Unchecked rows are hidden rather than collapsed, so the headers stay visible.
    ''' </summary>
    Private Sub OPT_ShowSelectedPipeResults_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_ShowSelectedPipeResults.CheckedChanged
        For Ndx As Integer = 0 To GRD_PipeResults.Rows - 1
            If GRD_PipeResults.RowData(Ndx) = "0" Then
                GRD_PipeResults.IsCollapsed(Ndx) = False
            Else
                If GRD_PipeResults.GetCellCheck(Ndx, GRDDisplayColumns.CheckSelect) = C1.Win.C1FlexGrid.CheckEnum.TSChecked Then
                    GRD_PipeResults.RowHidden(Ndx) = False
                Else
                    GRD_PipeResults.RowHidden(Ndx) = True
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Collapses every header and clears any hidden flags left by the show-selected mode, so a
    ''' group expanded later shows all its rows.
    ''' </summary>
    Private Sub OPT_CollapsePipeResults_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_CollapsePipeResults.CheckedChanged
        For Ndx As Integer = 0 To GRD_PipeResults.Rows - 1
            If GRD_PipeResults.RowData(Ndx) = "0" Then
                GRD_PipeResults.IsCollapsed(Ndx) = True
            Else
                GRD_PipeResults.RowHidden(Ndx) = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Counterpart of the pipe show-all handler for the junction grid: it expands the headers and
    ''' unhides every parameter row.
    ''' </summary>
    Private Sub OPT_ShowAllJctResults_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_ShowAllJctResults.CheckedChanged
        For Ndx As Integer = 0 To GRD_JctResults.Rows - 1
            If GRD_JctResults.RowData(Ndx) = "0" Then
                GRD_JctResults.IsCollapsed(Ndx) = False
            Else
                GRD_JctResults.RowHidden(Ndx) = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Counterpart of show-selected for the junction grid: only checked parameter rows stay visible
    ''' under expanded headers.
    ''' </summary>
    Private Sub OPT_ShowSelectedJctResults_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_ShowSelectedJctResults.CheckedChanged
        For Ndx As Integer = 0 To GRD_JctResults.Rows - 1
            If GRD_JctResults.RowData(Ndx) = "0" Then
                GRD_JctResults.IsCollapsed(Ndx) = False
            Else
                If GRD_JctResults.GetCellCheck(Ndx, GRDDisplayColumns.CheckSelect) = C1.Win.C1FlexGrid.CheckEnum.TSChecked Then
                    GRD_JctResults.RowHidden(Ndx) = False
                Else
                    GRD_JctResults.RowHidden(Ndx) = True
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Collapses all junction groups and unhides their rows, so a group expanded by hand shows
    ''' every parameter.
    ''' </summary>
    Private Sub OPT_CollapseJctResults_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_CollapseJctResults.CheckedChanged
        For Ndx As Integer = 0 To GRD_JctResults.Rows - 1
            If GRD_JctResults.RowData(Ndx) = "0" Then
                GRD_JctResults.IsCollapsed(Ndx) = True
            Else
                GRD_JctResults.RowHidden(Ndx) = False
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Returns how many objects a group covers. Pipe groups use MaxPipeIndex and junction groups
    ''' use MaxJctIndex. Pump, valve, heat exchanger and tank groups count the JctObj entries of
    ''' matching type from index 1 to MaxJctIndex. No return type is declared, so the result is an
    ''' Object, and the forces and design requirement groups match no case and return Nothing.
    ''' </summary>
    Private Function GetNumObjType(ByVal GroupEnum As OutputParamGroupEnum)
        Select Case GroupEnum
            Case OutputParamGroupEnum.paramGroupPipe, OutputParamGroupEnum.paramGroupPipeTransient, OutputParamGroupEnum.paramGroupPipeHT, OutputParamGroupEnum.paramGroupSlurry, OutputParamGroupEnum.paramGroupSlurryTransient, OutputParamGroupEnum.paramGroupPipeSizing
                Return MaxPipeIndex
            Case OutputParamGroupEnum.paramGroupJct, OutputParamGroupEnum.paramGroupJctTransient
                Return MaxJctIndex
            Case OutputParamGroupEnum.paramGroupPmpSmry, OutputParamGroupEnum.paramGroupPmpTransient
                Dim TotalObjs As Integer = 0
                ' Example: with MaxJctIndex 5 and pumps at junctions 2 and 4, the count is 2.
                For Ndx As Integer = 1 To MaxJctIndex
                    If JctObj(Ndx).JctType = GlobalConstants.JctTypeEnum.jctPump Then
                        TotalObjs = TotalObjs + 1
                    End If
                Next
                Return TotalObjs
            Case OutputParamGroupEnum.paramGroupValveSmry, OutputParamGroupEnum.paramGroupValveTransient
                Dim TotalObjs As Integer = 0
                For Ndx As Integer = 1 To MaxJctIndex
                    ' Six junction types count toward the valve groups, the exit orifice among
                    ' them. Or evaluates every comparison even after one matches.
                    If JctObj(Ndx).JctType = GlobalConstants.JctTypeEnum.jctDumpValve Or JctObj(Ndx).JctType = GlobalConstants.JctTypeEnum.jctCvValve Or JctObj(Ndx).JctType = GlobalConstants.JctTypeEnum.jctCvpValve Or JctObj(Ndx).JctType = GlobalConstants.JctTypeEnum.jctExitOrifice Or JctObj(Ndx).JctType = GlobalConstants.JctTypeEnum.jctControlValve Or JctObj(Ndx).JctType = GlobalConstants.JctTypeEnum.jctSolenoidValve Then
                        TotalObjs = TotalObjs + 1
                    End If
                Next
                Return TotalObjs
            Case OutputParamGroupEnum.paramGroupHexSmry, OutputParamGroupEnum.paramGroupHexTransient
                Dim TotalObjs As Integer = 0
                For Ndx As Integer = 1 To MaxJctIndex
                    If JctObj(Ndx).JctType = GlobalConstants.JctTypeEnum.jctHeatExchanger Then
                        TotalObjs = TotalObjs + 1
                    End If
                Next
                Return TotalObjs
            Case OutputParamGroupEnum.paramGroupTankSmry, OutputParamGroupEnum.paramGroupTankTransient
                Dim TotalObjs As Integer = 0
                For Ndx As Integer = 1 To MaxJctIndex
                    If JctObj(Ndx).JctType = GlobalConstants.JctTypeEnum.jctTank Then
                        TotalObjs = TotalObjs + 1
                    End If
                Next
                Return TotalObjs
        End Select
    End Function
#End Region

#Region "Print"

    ''' <summary>
    ''' Widens the form by 200 pixels and keeps its height.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Size = New System.Drawing.Point(Me.Size.Width + 200, Me.Size.Height)
    End Sub

#End Region

    ''' <summary>
    ''' With no explicit numbers, the values run from 0 to 3 in declared order.
    ''' </summary>
    Friend Enum DesignRequirementTypeEnum
        DesReqsPipes
        DesReqsJcts
        DesReqsPmps
        DesReqsValves
    End Enum

#Region "Generic Grid Events"
    ''' <summary>
    ''' Scrolls five rows per wheel event: up only while TopRow is at least 1, and down only while
    ''' BottomRow is below Rows. Example: with TopRow 12 a wheel-up sets it to 7, and with TopRow 0
    ''' nothing happens.
    ''' </summary>
    Private Sub GRD_ColorMap_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_ColorMap.MouseWheel
        With GRD_ColorMap
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same five-row wheel scrolling as the color map grid, applied to the junction display grid.
    ''' </summary>
    Private Sub GRD_DisplayJunctions_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_DisplayJunctions.MouseWheel
        With GRD_DisplayJunctions
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same five-row wheel scrolling, applied to the pipe display grid.
    ''' </summary>
    Private Sub GRD_DisplayPipes_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_DisplayPipes.MouseWheel
        With GRD_DisplayPipes
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    ''' <summary>
    ''' Wheel scrolling for the junction results grid, which gets focus on MouseEnter so that these
    ''' events arrive.
    ''' </summary>
    Private Sub GRD_JctResults_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_JctResults.MouseWheel
        With GRD_JctResults
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same five-row wheel scrolling, applied to the pipe results grid.
    ''' </summary>
    Private Sub GRD_PipeResults_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeResults.MouseWheel
        With GRD_PipeResults
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Twelve text option identifiers, numbered 0 to 11 in declared order because no explicit
    ''' values are given.
    ''' </summary>
    Private Enum textoptEnum
        textoptTitle
        textoptFileName
        textoptComment
        textoptLegendUnits
        textoptScenarioName
        textoptGrid
        textoptBackPicture
        textoptClosedSymbols
        textoptClosedStyle
        textoptXTSTime
        textoptLinkedPipes
        textoptWkspcSymbols
    End Enum
End Class
