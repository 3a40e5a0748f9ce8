#Region "Imports"
Imports System.IO
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid
#End Region

Partial Friend Class Output_Form
	Inherits System.Windows.Forms.Form
#Region "Friend"
#End Region
#Region "Private"
#End Region

    Private Sub mCreateDesignAlert_Click(sender As Object, e As EventArgs) Handles mCreateDesignAlert.Click
        ' Nothing happens when no grid has been recorded for the quick actions.
        If Not QuickGrid Is Nothing Then

            PipeTopShow = 0
            JctTopShow = 0
            PipeTopShow = 0
            SummaryTopShow = 0

            With QuickGrid
                Dim ColNum As Integer

                'Find the maximum number in the selected rows
                Dim RowDatas As Integer()
                Dim TotalRows = 0
                ' Start far below any real result so the first numeric cell always replaces it.
                ' The TotalRows check below guarantees at least one cell was compared before
                ' MaxNum is used.
                Dim MaxNum As Single = -9.0E+30
                Dim SelUnits As String = "None"
                Dim SelUnitsType As Integer = -1

                'Only 1 column selected
                With QuickGrid.Selection
                    ' One column maps to one output parameter, and the parameter index and units
                    ' are both taken from ColNum. A selection spanning several columns is rejected
                    ' with a message.
                    If Not .LeftCol = .RightCol Then
                        ShowMessage("Design Alerts can only be created for one column (or output parameter type) at a time.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        Exit Sub
                    End If
                    ColNum = .LeftCol

                    Dim Row As Integer
                    For Row = .TopRow To .BottomRow
                        ' Blank or text cells in the selection are skipped. They add nothing to
                        ' the row count or the maximum.
                        If IsNumeric(QuickGrid.TextMatrix(Row, ColNum)) Then
                            TotalRows = TotalRows + 1
                            ' The array grows by one per numeric row and Preserve keeps the
                            ' entries already stored. Entries 0 to TotalRows-1 hold the collected
                            ' rows, and TotalRows is passed to the dialog with the array.
                            ReDim Preserve RowDatas(TotalRows)
                            ' The value stored in the row's RowData is collected, not the grid row
                            ' number.
                            RowDatas(TotalRows - 1) = CInt(QuickGrid.RowData(Row))
                            If CSingle(QuickGrid.TextMatrix(Row, ColNum), False, False) > MaxNum Then
                                MaxNum = CSingle(QuickGrid.TextMatrix(Row, ColNum), False, False)
                            End If
                        End If
                    Next Row
                End With

                ' Every selected cell was non-numeric, so no dialog is shown and no message is
                ' given.
                If TotalRows = 0 Then
                    Exit Sub 'No rows selected
                End If
                
                Select Case QuickGrid.Tag
                    Case GridTagPipe
                        'Get the output params index for this pipe data; exit sub - the object may be being edited - can't create a design alert at this time
                        Dim outputparamIDX = GetOutputParameterIndex(objtypesEnum.objtypePipe, ColNum)
                        If outputparamIDX = -1 Then Exit Sub 'object may be being edited - don't create a design alert at this time

                        ' If the parameter has no units, SelUnits stays "None" and SelUnitsType
                        ' stays -1 for the dialog.
                        If PipeOutputParams(outputparamIDX).UsesUnits Then
                            ' The grid column is mapped through the display order to find the
                            ' units the column is currently shown in.
                            Dim iDisplayIdx = GetDisplayIndexFromColumn(OutputData.NumPipeParamsUsed, OutputData.DisplayOrderPipe, ColNum)
                            SelUnits = OutputData.DisplayOrderPipe(iDisplayIdx).OutputDisplayUnits
                            SelUnitsType = PipeOutputParams(outputparamIDX).UnitType
                        End If
                        ' The alert ID comes from the output parameter index, and the alert name
                        ' below is looked up with that ID.
                        Dim DAID = DesignAlertMgr.GetDAIDFromOutputParam(objtypesEnum.objtypePipe, outputparamIDX, False)
                        Dim DesignAlertName = StripAvg(PipeOutputParams(DAID).OutputCtrlName)
                        Dim DesignAlertForm As DesignAlertMgr_Form = New DesignAlertMgr_Form
                        DesignAlertForm.ShowDAFromOutputWindow(objtypesEnum.objtypePipe, DAID, DesignAlertName, MaxNum, SelUnits, SelUnitsType, RowDatas, TotalRows)
                        ' Modal, owned by the output form, so the results cannot change while the
                        ' alert is being set up.
                        DesignAlertForm.ShowDialog(FORMOutput)
                    Case GridTagPipeTransient

                        'Get the output params index for this pipe data; exit sub - the object may be being edited - can't create a design alert at this time
                        Dim outputparamIDX = GetOutputParameterIndex(objtypesEnum.objtypePipeTransient, ColNum)
                        If outputparamIDX = -1 Then Exit Sub 'object may be being edited - don't create a design alert at this time

                        If PipeTransOutputParams(outputparamIDX).UsesUnits Then
                            Dim iDisplayIdx = GetDisplayIndexFromColumn(OutputData.NumPipeTransParamsUsed, OutputData.DisplayOrderPipeTrans, ColNum)
                            SelUnits = OutputData.DisplayOrderPipeTrans(iDisplayIdx).OutputDisplayUnits
                            SelUnitsType = PipeTransOutputParams(outputparamIDX).UnitType
                        End If
                        Dim DAID = DesignAlertMgr.GetDAIDFromOutputParam(objtypesEnum.objtypePipe, outputparamIDX, True)
                        Dim DesignAlertName = StripAvg(PipeOutputParams(DAID).OutputCtrlName)
                        Dim DesignAlertForm As DesignAlertMgr_Form = New DesignAlertMgr_Form
                        DesignAlertForm.ShowDAFromOutputWindow(objtypesEnum.objtypePipe, DAID, DesignAlertName, MaxNum, SelUnits, SelUnitsType, RowDatas, TotalRows)
                        DesignAlertForm.ShowDialog(FORMOutput)
                    Case GridTagJctTransient

                        'Get the output params index for this junction data; exit sub - the object may be being edited - can't create a design alert at this time
                        Dim outputparamIDX = GetOutputParameterIndex(objtypesEnum.objtypeJctTransient, ColNum)
                        If outputparamIDX = -1 Then Exit Sub 'object may be being edited - don't create a design alert at this time

                        If JctTransOutputParams(outputparamIDX).UsesUnits Then
                            Dim iDisplayIdx = GetDisplayIndexFromColumn(OutputData.NumJctTransParamsUsed, OutputData.DisplayOrderJctTrans, ColNum)
                            SelUnits = OutputData.DisplayOrderJctTrans(iDisplayIdx).OutputDisplayUnits
                            SelUnitsType = JctTransOutputParams(outputparamIDX).UnitType
                        End If
                        Dim DAID = DesignAlertMgr.GetDAIDFromOutputParam(objtypesEnum.objtypeJct, outputparamIDX, True)
                        Dim DesignAlertName = StripAvg(JctOutputParams(DAID).OutputCtrlName)
                        Dim DesignAlertForm As DesignAlertMgr_Form = New DesignAlertMgr_Form
                        DesignAlertForm.ShowDAFromOutputWindow(objtypesEnum.objtypeJct, DAID, DesignAlertName, MaxNum, SelUnits, SelUnitsType, RowDatas, TotalRows)
                        DesignAlertForm.ShowDialog(FORMOutput)
                    ' These grid types have empty cases so they never reach Case Else; selecting a
                    ' column in them does nothing.
                    Case GridTagPipeHeatTransfer
                    Case GridTagForceSummary 'no design alert required (summary of forces at pumps)
                    Case GridTagPipeSlurry 'no desing alert required (output summary for individual pipes, only shown in slurry mode)
                    Case GridTagPipeSlurryTransient 'no desing alert required (output summary for individual pipes, only shown in slurry mode)
                    Case GridTagPipeMaxMinSummary 'no design alert required (alert generated from individual columns)
                    Case GridTagPipeInternal 'No design alert required
                    Case GridTagPipeOptimization 'No design alert required
                    Case GridTagPipeConstraints
                    Case GridTagPipeDatabaseSource 'no design alert required (database source conditions for types and wall thicknesses)
                    Case GridTagJctOptimization 'No design alert required (computed from demand file)
                    Case GridTagJctConstraints(JunctionTypeEnum.NONE), GridTagJctConstraints(JunctionTypeEnum.PUMP), GridTagJctConstraints(JunctionTypeEnum.CONTROL_VALVE)
                    Case GridTagJctDatabaseSource 'no design alert required (database source conditions for types and wall thicknesses)
                    Case GridTagJct

                        'Get the output params index for this junction data; exit sub - the object may be being edited - can't create a design alert at this time
                        Dim outputparamIDX = GetOutputParameterIndex(objtypesEnum.objtypeJct, ColNum)
                        If outputparamIDX = -1 Then Exit Sub 'object may be being edited - don't create a design alert at this time

                        If JctOutputParams(outputparamIDX).UsesUnits Then
                            Dim iDisplayIdx = GetDisplayIndexFromColumn(OutputData.NumJctParamsUsed, OutputData.DisplayOrderJct, ColNum)
                            SelUnits = OutputData.DisplayOrderJct(iDisplayIdx).OutputDisplayUnits
                            SelUnitsType = JctOutputParams(outputparamIDX).UnitType
                        End If
                        Dim DAID = DesignAlertMgr.GetDAIDFromOutputParam(objtypesEnum.objtypeJct, outputparamIDX, False)
                        Dim DesignAlertName = StripAvg(JctOutputParams(DAID).OutputCtrlName)
                        Dim DesignAlertForm As DesignAlertMgr_Form = New DesignAlertMgr_Form
                        DesignAlertForm.ShowDAFromOutputWindow(objtypesEnum.objtypeJct, DAID, DesignAlertName, MaxNum, SelUnits, SelUnitsType, RowDatas, TotalRows)
                        DesignAlertForm.ShowDialog(FORMOutput)
                    Case Else
                        Dim intPumpGrid, intSummaryGrid As Integer
                        ' Grids not matched above are compared against positions 1 to 29 of Me.
                        ' The first match opens a junction alert, then the loop stops.
                        For intPumpGrid = 1 To 29
                            If GridTagJctAll(intPumpGrid) = QuickGrid.Tag Then

                                'Get the output params index for this pump data; exit sub - the object may be being edited - can't create a design alert at this time
                                Dim outputparamIDX = GetOutputParameterIndex(objtypesEnum.objtypeJct, ColNum)
                                If outputparamIDX = -1 Then Exit Sub 'object may be being edited - don't create a design alert at this time

                                If JctOutputParams(outputparamIDX).UsesUnits Then
                                    Dim iDisplayIdx = GetDisplayIndexFromColumn(OutputData.NumJctParamsUsed, OutputData.DisplayOrderJct, ColNum)
                                    SelUnits = OutputData.DisplayOrderJct(iDisplayIdx).OutputDisplayUnits
                                    SelUnitsType = JctOutputParams(outputparamIDX).UnitType
                                End If
                                Dim DAID = DesignAlertMgr.GetDAIDFromOutputParam(objtypesEnum.objtypeJct, outputparamIDX, False)
                                Dim DesignAlertName = StripAvg(JctOutputParams(DAID).OutputCtrlName)
                                Dim DesignAlertForm As DesignAlertMgr_Form = New DesignAlertMgr_Form
                                DesignAlertForm.ShowDAFromOutputWindow(objtypesEnum.objtypeJct, DAID, DesignAlertName, MaxNum, SelUnits, SelUnitsType, RowDatas, TotalRows)
                                Dim DesignAlertDialogResult As System.Windows.Forms.DialogResult = DesignAlertForm.ShowDialog(FORMOutput)
                                Exit For
                            End If
                        Next intPumpGrid

                        ' The summary grid check runs whether or not the loop above found a match.
                        For intSummaryGrid = 1 To 11
                            If GridTagSummary(intSummaryGrid) = QuickGrid.Tag Then

                                'Get the object type, which is also used to tell the design alert manager which grid to show on the dialog
                                Dim ObjType As ComponentData.objtypesEnum
                                Dim DAID As Integer
                                Dim DesignAlertName As String
                                ' Each summary type uses its own parameter table and display order
                                ' for the index, units and name.
                                Select Case intSummaryGrid
                                    Case 1 'Pump
                                        ObjType = objtypesEnum.objtypePumpSummary
                                        'Adjust the column index by one if the results column should be shown
                                        If OutputData.ShowResultsDiagCol <> 0 Then
                                            ' When the results diagram column is shown it comes
                                            ' before the parameter columns, so the grid column is
                                            ' one higher than the parameter column. For example,
                                            ' selected column 5 is looked up as column 4. ColNum
                                            ' is changed in place, so the units lookup below uses
                                            ' the shifted value.
                                            ColNum = ColNum - 1
                                        End If
                                        'Get the output params index for this pump data
                                        Dim outputparamIDX = GetOutputParameterIndex(objtypesEnum.objtypePumpSummary, ColNum)
                                        If outputparamIDX = -1 Then Exit Sub 'object may be being edited - don't create a design alert at this time

                                        If PumpSumOutputParams(outputparamIDX).UsesUnits Then
                                            Dim iDisplayIdx = GetDisplayIndexFromColumn(OutputData.NumPumpSumParamsUsed, OutputData.DisplayOrderPumpSum, ColNum)
                                            SelUnits = OutputData.DisplayOrderPumpSum(iDisplayIdx).OutputDisplayUnits
                                            SelUnitsType = PumpSumOutputParams(outputparamIDX).UnitType
                                        End If
                                        DAID = DesignAlertMgr.GetDAIDFromOutputParam(ObjType, outputparamIDX, False)
                                        DesignAlertName = StripAvg(PumpSumOutputParams(DAID).OutputCtrlName)
                                    Case 3 'Valve
                                        ObjType = objtypesEnum.objtypeValveSummary
                                        'Get the output params index for this valve data
                                        Dim outputparamIDX = GetOutputParameterIndex(objtypesEnum.objtypeValveSummary, ColNum)
                                        If outputparamIDX = -1 Then Exit Sub 'object may be being edited - don't create a design alert at this time

                                        If ValveSumOutputParams(outputparamIDX).UsesUnits Then
                                            Dim iDisplayIdx = GetDisplayIndexFromColumn(OutputData.NumValveSumParamsUsed, OutputData.DisplayOrderValveSum, ColNum)
                                            SelUnits = OutputData.DisplayOrderValveSum(iDisplayIdx).OutputDisplayUnits
                                            SelUnitsType = ValveSumOutputParams(outputparamIDX).UnitType
                                        End If
                                        DAID = DesignAlertMgr.GetDAIDFromOutputParam(ObjType, outputparamIDX, False)
                                        DesignAlertName = StripAvg(ValveSumOutputParams(DAID).OutputCtrlName)
                                    Case 5 'Heat Exchanger
                                        ObjType = objtypesEnum.objtypeHexSummary
                                        'Get the output params index for this heat exchanger data
                                        Dim outputparamIDX = GetOutputParameterIndex(objtypesEnum.objtypeHexSummary, ColNum)
                                        If outputparamIDX = -1 Then Exit Sub 'object may be being edited - don't create a design alert at this time

                                        If HexSumOutputParams(outputparamIDX).UsesUnits Then
                                            Dim iDisplayIdx = GetDisplayIndexFromColumn(OutputData.NumHexSumParamsUsed, OutputData.DisplayOrderHexSum, ColNum)
                                            SelUnits = OutputData.DisplayOrderHexSum(iDisplayIdx).OutputDisplayUnits
                                            SelUnitsType = HexSumOutputParams(outputparamIDX).UnitType
                                        End If
                                        DAID = DesignAlertMgr.GetDAIDFromOutputParam(ObjType, outputparamIDX, False)
                                        DesignAlertName = StripAvg(HexSumOutputParams(DAID).OutputCtrlName)
                                    Case 7 'Tank
                                        ObjType = objtypesEnum.objtypeTankSummary
                                        'Get the output params index for this tank data
                                        Dim outputparamIDX = GetOutputParameterIndex(objtypesEnum.objtypeTankSummary, ColNum)
                                        If outputparamIDX = -1 Then Exit Sub 'object may be being edited - don't create a design alert at this time

                                        If TankSumOutputParams(outputparamIDX).UsesUnits Then
                                            Dim iDisplayIdx = GetDisplayIndexFromColumn(OutputData.NumTankSumParamsUsed, OutputData.DisplayOrderTankSum, ColNum)
                                            SelUnits = OutputData.DisplayOrderTankSum(iDisplayIdx).OutputDisplayUnits
                                            SelUnitsType = TankSumOutputParams(outputparamIDX).UnitType
                                        End If
                                        DAID = DesignAlertMgr.GetDAIDFromOutputParam(ObjType, outputparamIDX, False)
                                        DesignAlertName = StripAvg(TankSumOutputParams(DAID).OutputCtrlName)
                                End Select
                                'create the design alert window
                                Dim DesignAlertForm As DesignAlertMgr_Form = New DesignAlertMgr_Form
                                DesignAlertForm.ShowDAFromOutputWindow(ObjType, DAID, DesignAlertName, MaxNum, SelUnits, SelUnitsType, RowDatas, TotalRows)
                                Dim DesignAlertDialogResult As System.Windows.Forms.DialogResult = DesignAlertForm.ShowDialog(FORMOutput)
                                Exit For
                            End If
                        Next intSummaryGrid
                End Select
            End With
        End If
    End Sub

    ''' <summary>
    ''' Only works when the focused control is a results grid; any other active control is ignored.
    ''' </summary>
    Private Sub mFindOnWorkspace_Click(sender As Object, e As EventArgs) Handles mFindOnWorkspace.Click
        ' Get the grid associated with the active control.
        If TypeOf ActiveControl Is RENVEVIAGrid Then
            Dim Grid = CType(ActiveControl, RENVEVIAGrid)

            'Get the saved object type and tag for the current cell in the grid.
            Dim ObjTypeAndTag = Grid.GetObjectTypeAndTag(Grid.Row, Grid.Col)
            Dim ObjType = ObjTypeAndTag.Item1
            Dim Tag = ObjTypeAndTag.Item2

            ' Exit if the grid cell does not contain the object type and tag information
            If ObjType = -1 Or Tag = -1 Then
                Exit Sub
            End If

            FindObjectOnWorkspace(ObjType, Tag)
        End If
    End Sub

    ''' <summary>
    ''' Shared so other forms can find an object on the workspace without an output form instance.
    ''' </summary>
    Friend Shared Sub FindObjectOnWorkspace(ByVal OBJType As objtypesEnum, ByVal tag As Integer)
        'Select the object on the workspace, save the last view for possible restoration after center on selection, and bring it into the centre of the view
        If EXE_Mode Then On Error Resume Next
        ' Object types other than pipe and junction select nothing here, but the view is still
        ' centred on whatever the workspace selection already is.
        Select Case OBJType
            Case objtypesEnum.objtypePipe
                ' The pipe index is passed negated and the junction index is passed as is; keep
                ' this sign convention when adding object types.
                Call SelectObjectGraphics(-PipeIndexFromTag(tag), False)
            Case objtypesEnum.objtypeJct
                Call SelectObjectGraphics(JctIndexFromTag(tag), False)
        End Select

        'Bring the workspace form to the front if necessary, then save the last view (just in case the user wants to reset it) then center on the object found
        FORMMDI.SetActiveForm(FORMWorkspace)
        ' Save the current view before centring, so the user can go back to the view they had
        ' before the find.
        FORMWorkspace.SaveLastWorkspaceView(False)
        ' Keep this flag False only around the centring call. The view was already saved above, so
        ' centring on the selection is not recorded as a new user view.
        FORMWorkspace.SaveLastViewFlag = False 'Don't save this view, as centering on the selection doesn't 'change' the user's view
        ChangeWorkspaceCenter(ObjSelectEnum.ObjSelectWorkspaceSelected)
        ' This must be set back to True afterwards, or later view changes would stop being saved.
        FORMWorkspace.SaveLastViewFlag = True 'Any further views should be saved
    End Sub

#Region "Graph Results"
    ''' <summary>
    ''' x and y are relative to grd, as ContextMenuStrip.Show(Control, x, y) expects.
    ''' </summary>
    Public Sub ShowQuickGraph(ByVal grd As RENVEVIAGrid, ByVal ObjType As objtypesEnum, ByVal x As Integer, ByVal y As Integer)
        'This subroutine shows the context menu strip control mQuickGraphUnits.
        'The control is delivered based on the grid that is passed and input control the x and y
        'positions.
        'Get the current cols index and the output params index for this pump data
        Dim intCol, intOutputParameterIDX As Integer
        With grd
            ' Col is written back with the value read before the lookup, so the grid is left on
            ' the column it had on entry.
            intCol = .Col
            intOutputParameterIDX = GetOutputParameterIndex(ObjType, intCol)
            .Col = intCol
        End With

        'First check with ouputparamIDX for both object type as string function (That check made using ColumnText, this is unidirectional check.)
        Select Case intOutputParameterIDX
            ' With no parameter for this column the menu is not shown.
            Case -1 'object may be being edited - don't create a design alert at this time
                Exit Sub
            Case Else

                ' The graph menu is only offered for parameters that carry numeric values. Columns
                ' with no units or text-only output return without a menu.
                Select Case ObjType
                    Case objtypesEnum.objtypeSlurryOutput, objtypesEnum.objtypeSlurryTransient
                        If Not SlurryOutputParams(intOutputParameterIDX).UsesUnits Then Exit Sub
                    Case objtypesEnum.objtypeJct
                        If JctOutputParams(intOutputParameterIDX).TextOnlyOutput = True Then Exit Sub
                    Case objtypesEnum.objtypeJctTransient
                        If JctTransOutputParams(intOutputParameterIDX).TextOnlyOutput = True Then Exit Sub
                    Case objtypesEnum.objtypePipe
                        If Not PipeOutputParams(intOutputParameterIDX).UsesUnits Then Exit Sub
                    Case objtypesEnum.objtypePipeHTOutput
                        If Not PipeHTOutputParams(intOutputParameterIDX).UsesUnits Then Exit Sub
                    Case objtypesEnum.objtypePipeInternal
                        If PipeInternalParams(intOutputParameterIDX).TextOnlyOutput = True Then Exit Sub
                    Case objtypesEnum.objtypePipeTransient
                        If PipeTransOutputParams(intOutputParameterIDX).TextOnlyOutput = True Then Exit Sub
                    Case Else
                        Stop
                End Select
        End Select

        'Enable the graph menu items (ShowQuickGraph is being called)
        mQuickGraph.Visible = True
        mPipeHxResultsDiagram.Visible = True
        mPumpResultsDiagram.Visible = True

        'Show the context menu strip (mQuickGraphUnits) at the appropriate position (x,y).
        'All the QuickGraph menu items will be handled by the mQuickGraphUnits control.
        mQuickGraphUnits.Show(grd, x, y)
    End Sub

#End Region

End Class
