' Belongs to the output form and covers three things: forwarding mouse-down events from several
' grids to one shared handler, sorting a classic FlexGrid by one column, and building the warnings
' tree. SortGrid uses the grid's Tag to find the column's output parameter, which decides whether
' rows sort as text or as numbers. It then copies every data row (clip text, RowData and per-cell
' data) into arrays and sorts an index array. Next it rebuilds the grid in index order and, for
' the pipe and junction output grids, passes that index to ReOrderMSOutputObj so the object order
' follows the rows. SetUpWarningsTree must run before warnings are added; its hypertext editor
' relays link clicks, mouse-ups and double-clicks to the form's handlers.
Option Explicit On

Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Xml.Serialization
Imports System.Text.Json
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.Utils.VisualEffects
Imports C1.Win.C1FlexGrid.Classic
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid.Drawing
Imports DevExpress.XtraEditors.Repository

Partial Friend Class Output_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of these grid MouseDown handlers only forwards to Global_MouseDown, so shared mouse
    ''' behaviour lives there; another grid joins it by getting its own Handles clause.
    ''' </summary>
    Private Sub GRD_GSCVariables_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_GSCVariables.MouseDown
        Global_MouseDown(sender, e)
    End Sub
    Private Sub GRD_JctComposition_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_JctComposition.MouseDown
        Global_MouseDown(sender, e)
    End Sub
    Private Sub GRD_JunctionDBSource_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_JunctionDBSource.MouseDown
        Global_MouseDown(sender, e)
    End Sub
    Private Sub GRD_JunctionLoss_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_JunctionLoss.MouseDown
        Global_MouseDown(sender, e)
    End Sub
    Private Sub GRD_PipeComposition_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeComposition.MouseDown
        Global_MouseDown(sender, e)
    End Sub
    Private Sub GRD_PipeConstraints_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeConstraints.MouseDown
        Global_MouseDown(sender, e)
    End Sub
    Private Sub GRD_PipeDBSource_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeDBSource.MouseDown
        Global_MouseDown(sender, e)
    End Sub
    ''' <summary>
    ''' SortCol is the grid column to sort on. SortOrder 0 sorts ascending and any other value
    ''' descending. Absolute is compared with True, which as an Integer is -1, so only -1 sorts by
    ''' magnitude. GridType 0 marks a pipe grid and any other value a junction grid.
    ''' </summary>
    Private Sub SortGrid(ByRef GridData As C1FlexGridClassic, ByVal SortCol As Integer, ByVal SortOrder As Integer, ByVal Absolute As Integer, ByVal GridType As Integer)

        Dim i As Integer
        Dim j As Integer
        ' These arrays are sized to Rows so a grid row number indexes them directly; slot 0 is the
        ' fixed header row and is never filled or read.
        Dim SortVar(GridData.Rows - 1) As Single
        Dim SortIndex(GridData.Rows - 1) As Integer
        Dim SortString(GridData.Rows - 1) As String
        Dim ClipString(GridData.Rows - 1) As String
        Dim RowDataValue(GridData.Rows - 1) As Integer
        Dim ArrayCount As Integer
        Dim DataRow(GridData.Rows - 1, GridData.Cols - 1) As RENVEVIAGrid.RENVEVIACellDataStruct
        Dim SortForm As Cancel_Form
        Dim StringNeeded As Boolean

        ' The cancel form is always created but shown only for grids over 100 rows; its
        ' DialogResult is polled for cancellation and it is closed on every exit path.
        SortForm = New Cancel_Form
        StringNeeded = False

        ' Each case maps SortCol through the grid's DisplayOrder table to a ParamID; that
        ' parameter gives the progress-label header and its TextOnlyOutput flag switches the sort
        ' to trimmed strings.
        Select Case GridData.Tag
            Case GridTagPipe
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Pipe Table by " & PipeOutputParams(OutputData.DisplayOrderPipe(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If PipeOutputParams(OutputData.DisplayOrderPipe(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case GridTagPipeTransient
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Pipe Transient Table by " & PipeTransOutputParams(OutputData.DisplayOrderPipeTrans(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If PipeTransOutputParams(OutputData.DisplayOrderPipeTrans(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case GridTagJctTransient
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Junction Transient Table by " & JctTransOutputParams(OutputData.DisplayOrderJctTrans(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If JctTransOutputParams(OutputData.DisplayOrderJctTrans(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case GridTagPipeHeatTransfer
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Pipe Heat Transfer Table by " & PipeHTOutputParams(OutputData.DisplayOrderPipeHT(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If PipeHTOutputParams(OutputData.DisplayOrderPipeHT(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case GridTagForceSummary
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Force Summary Table by " & ForceSumOutputParams(GetOutputParameterIndex(objtypesEnum.objtypeForceSet, SortCol)).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If ForceSumOutputParams(OutputData.DisplayOrderForceSum(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case GridTagPipeSlurry 'pipe slurry
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Slurry Table by " & SlurryOutputParams(OutputData.DisplayOrderSlurry(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If SlurryOutputParams(OutputData.DisplayOrderSlurry(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case GridTagPipeSlurryTransient 'slurry transient
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Slurry Transient Table by " & SlurryTransOutputParams(OutputData.DisplayOrderSlurryTrans(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If SlurryTransOutputParams(OutputData.DisplayOrderSlurryTrans(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case GridTagPipeMaxMinSummary
                If GridData.Rows > 100 Then
                    ' The max/min grid gives each parameter six adjacent columns, so
                    ' Ceiling(SortCol / 6) finds the parameter: columns 1 to 6 give 1 and column 7
                    ' gives Ceiling(7 / 6) = 2.
                    SortForm.LBL_Info.Text = "Sorting Pipe Transient Max/Min Table by " & PipeTransOutputParams(OutputData.DisplayOrderPipeTrans(CInt((Math.Ceiling(SortCol / 6)))).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If PipeTransOutputParams(OutputData.DisplayOrderPipeTrans(CInt(Math.Ceiling(SortCol / 6))).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case GridTagPipeOptimization
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Pipe Optimization Table by " & PipeOptOutputParams(OutputData.DisplayOrderPipeOpt(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If PipeOptOutputParams(OutputData.DisplayOrderPipeOpt(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case GridTagJct
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Junction Table by " & JctOutputParams(OutputData.DisplayOrderJct(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If JctOutputParams(OutputData.DisplayOrderJct(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            ' Summary and transient grids are matched on literal tag text; tank and reservoir tags
            ' share the tank parameter list.
            Case "Pump Summary"
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Pump Summary Table by " & PumpSumOutputParams(OutputData.DisplayOrderPumpSum(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If PumpSumOutputParams(OutputData.DisplayOrderPumpSum(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case "Valve Summary"
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Valve Summary Table by " & ValveSumOutputParams(OutputData.DisplayOrderValveSum(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If ValveSumOutputParams(OutputData.DisplayOrderValveSum(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case "Tank Summary", "Reservoir Summary"
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Tank Summary Table by " & TankSumOutputParams(OutputData.DisplayOrderTankSum(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If TankSumOutputParams(OutputData.DisplayOrderTankSum(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case "Heat Exchanger Summary"
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Heat Exchanger Summary Table by " & HexSumOutputParams(OutputData.DisplayOrderHexSum(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If HexSumOutputParams(OutputData.DisplayOrderHexSum(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

                'Transients Grid Types
            Case "Pump Transient"
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Pump Transient Table by " & PumpTransSumOutputParams(OutputData.DisplayOrderPumpTrans(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If PumpTransSumOutputParams(OutputData.DisplayOrderPumpTrans(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case "Valve Transient"
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Valve Transient Table by " & ValveTransSumOutputParams(OutputData.DisplayOrderValveTrans(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If ValveTransSumOutputParams(OutputData.DisplayOrderValveTrans(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            Case "Tank Transient", "Reservoir Transient"
                If GridData.Rows > 100 Then
                    SortForm.LBL_Info.Text = "Sorting Tank Transient Table by " & TankTransSumOutputParams(OutputData.DisplayOrderTankTrans(SortCol).ParamID).HeaderNoUnits
                    SortForm.Show()
                    SortForm.Refresh()
                End If
                If TankTransSumOutputParams(OutputData.DisplayOrderTankTrans(SortCol).ParamID).TextOnlyOutput = True Then
                    StringNeeded = True
                End If

            ' Remaining tags are treated as junction grids. GridType 0 and the optimization,
            ' database-source and NONE, PUMP and CONTROL_VALVE constraint tags leave without
            ' sorting. A tag missing from GridTagJctAll(1 to 29) still sorts, numerically and with
            ' no progress text.
            Case Else
                If GridType <> 0 Then
                    If GridData.Tag <> GridTagJctOptimization And GridData.Tag <> GridTagJctDatabaseSource And GridData.Tag <> GridTagJctConstraints(JunctionTypeEnum.NONE) And GridData.Tag <> GridTagJctConstraints(JunctionTypeEnum.PUMP) And GridData.Tag <> GridTagJctConstraints(JunctionTypeEnum.CONTROL_VALVE) Then
                        For i = 1 To 29
                            If GridTagJctAll(i) = GridData.Tag Then
                                If GridData.Rows > 100 Then
                                    SortForm.LBL_Info.Text = "Sorting Junction Table by " & JctOutputParams(OutputData.DisplayOrderJct(SortCol).ParamID).HeaderNoUnits
                                    SortForm.Show()
                                    SortForm.Refresh()
                                End If
                                If JctOutputParams(OutputData.DisplayOrderJct(SortCol).ParamID).TextOnlyOutput = True Then
                                    StringNeeded = True
                                End If
                                Exit For
                            End If
                        Next
                    Else
                        SortForm.Close()
                        Exit Sub
                    End If
                Else
                    SortForm.Close()
                    Exit Sub
                End If

        End Select

        ' Hiding the grid stops it repainting while every row is selected in turn below.
        GridData.Visible = False

        ' Saved now because Rows is cut to 1 and regrown during the rebuild.
        ArrayCount = GridData.Rows
        ' Selecting columns 0 to Cols - 1 of row i makes Clip return the whole row's text, which
        ' AddItem later re-creates; SortIndex starts as the identity so each key keeps its
        ' original row.
        For i = 1 To GridData.Rows - 1
            SortIndex(i) = i
            GridData.Row = i
            GridData.RowSel = i
            GridData.Col = 0
            GridData.ColSel = GridData.Cols - 1
            RowDataValue(i) = CInt(GridData.RowData(i))
            ClipString(i) = GridData.Clip

            GridData.Col = SortCol
            If StringNeeded = True Then
                SortString(i) = GridData.Text.Trim
            Else
                SortVar(i) = CommonNumbers.CSingle(GridData.Text, False, False)
                If Absolute = True Then
                    SortVar(i) = Math.Abs(SortVar(i))
                End If
            End If

            ' The per-cell data objects are copied separately because the clip text carries only
            ' the displayed strings.
            For j = 0 To GridData.Cols - 1
                DataRow(i, j) = CType(GridData.Cell(CellPropertySettings.flexcpData, i, j), RENVEVIAGrid.RENVEVIACellDataStruct)
            Next
        Next

        ' DoEvents lets a pending Cancel click be processed; nothing in the grid has changed yet,
        ' so restoring visibility is enough.
        System.Windows.Forms.Application.DoEvents()
        If SortForm.DialogResult = DialogResult.Cancel Then
            GridData.Visible = True
            SortForm.Close()
            Return
        End If
        ' The sort helpers reorder the keys up to index Rows - 1 and move SortIndex with them. The
        ' rebuild reads SortIndex(i) as the original row for new position i. For example,
        ' ascending keys 5, 2, 9 in rows 1 to 3 give SortIndex 2, 1, 3.
        If StringNeeded = True Then
            If SortOrder = 0 Then
                SortStringArrayWithIntegerAscending(SortString, SortIndex, GridData.Rows - 1)
            Else
                SortStringArrayWithIntegerDescending(SortString, SortIndex, GridData.Rows - 1)
            End If
        Else
            If SortOrder = 0 Then
                SortSingleArrayWithIntegerAscending(SortVar, SortIndex, GridData.Rows - 1)
            Else
                SortSingleArrayWithIntegerDescending(SortVar, SortIndex, GridData.Rows - 1)
            End If
        End If

        ' This is the last point where cancelling leaves the grid as it was; once rows are cleared
        ' below the rebuild runs to the end.
        System.Windows.Forms.Application.DoEvents()
        If SortForm.DialogResult = DialogResult.Cancel Then
            GridData.Visible = True
            SortForm.Close()
            Return
        End If

        ' Cutting Rows to 1 keeps only the header; each AddItem appends row i, whose RowData and
        ' cell data come from the saved original row SortIndex(i).
        GridData.Rows = 1
        For i = 1 To ArrayCount - 1
            GridData.AddItem(ClipString(SortIndex(i)))
            GridData.RowData(i) = RowDataValue(SortIndex(i))
            For j = 0 To GridData.Cols - 1
                GridData.Cell(CellPropertySettings.flexcpData, i, j) = DataRow(SortIndex(i), j)
            Next
        Next
        GridData.Visible = True

        ' A Nothing Tag is checked first so ToString is never called on it. Only the pipe output
        ' grid, found by name, and the junction output grid, found by tag text, have their object
        ' order realigned with the new row order.
        If GridData.Tag Is Nothing Then
        ElseIf GridData.Name = GRD_PipeOutput.Name Or GridData.Tag.ToString = "Junction Output" Then
            If GridType = 0 Then
                ReOrderMSOutputObj(objtypesEnum.objtypePipe, SortIndex)
            Else
                ReOrderMSOutputObj(objtypesEnum.objtypeJct, SortIndex)
            End If
        End If

        SortForm.Close()
    End Sub
    ''' <summary>
    ''' The export manager is shown modally, owned by this form, and its controls are disposed once
    ''' it closes.
    ''' </summary>
    Private Sub mExcelManage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mExcelManage.Click

        Dim xModify As New ExcelExportManager_Form

        xModify.SetInitialInfo()
        xModify.StartPosition = FormStartPosition.CenterScreen
        xModify.ShowDialog(Me)
        DisposeControls(xModify)
    End Sub
    Private Sub tb_Zoom100_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tb_Zoom100.ItemClick
        ' The ValueChanged handler is called directly with Nothing for sender and args, so it must
        ' not depend on either.
        tb_ZoomGlobalTrack.EditValue = 100
        tb_ZoomGlobalTrack_ValueChanged(Nothing, Nothing)

    End Sub

    Private Sub RenveviaLabelPoweredBy1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles RenveviaLabelPoweredBy1.ItemClick
        ' Opens a fixed web address through Process.Start.
        Process.Start("https://www.vendor.example/products/fathom")

    End Sub
    ''' <summary>
    ''' Column setup sits between BeginInit and EndInit so the tree applies the changes together.
    ''' Type, ID and Scenario are hidden but stay in the column collection, so nodes can hold values
    ''' in them.
    ''' </summary>
    Friend Sub SetUpWarningsTree()

        TREE_Warnings.BeginInit()
        Dim colMsg As TreeListColumn = TREE_Warnings.Columns.AddVisible("Messages")
        Dim colType As TreeListColumn = TREE_Warnings.Columns.AddVisible("Type")
        Dim colID As TreeListColumn = TREE_Warnings.Columns.AddVisible("ID")
        Dim colScenario As TreeListColumn = TREE_Warnings.Columns.AddVisible("Scenario")

        ' With AutoWidth off, only the Messages column stretches to fill the remaining width.
        TREE_Warnings.AutoFillColumn = colMsg
        TREE_Warnings.OptionsSelection.UseIndicatorForSelection = False
        TREE_Warnings.OptionsSelection.EnableAppearanceFocusedRow = False
        TREE_Warnings.OptionsView.ShowIndicator = False
        TREE_Warnings.OptionsView.AutoWidth = False
        TREE_Warnings.OptionsMenu.EnableColumnMenu = False
        TREE_Warnings.OptionsView.ShowHorzLines = False
        TREE_Warnings.OptionsView.ShowVertLines = False

        ' The hypertext label renders HTML markup in message text and raises OpenHyperlink for
        ' embedded links. Because this editor receives mouse events inside the cell, MouseUp and
        ' DoubleClick are relayed back to the tree's own handlers.
        Dim hl As New DevExpress.XtraEditors.Repository.RepositoryItemHypertextLabel()
        colMsg.ColumnEdit = hl
        colMsg.ColumnEdit.AllowHtmlDraw = DefaultBoolean.True

        AddHandler hl.OpenHyperlink, AddressOf TreeHyperLinkClick

        AddHandler hl.MouseUp, AddressOf WarningMouseUp
        AddHandler hl.DoubleClick, AddressOf WarningDoubleClick

        ' Every column is locked against sorting, editing, moving and filtering, so warnings keep
        ' the order in which they are added.
        For Each col As TreeListColumn In TREE_Warnings.Columns
            col.OptionsColumn.AllowSort = False
            col.OptionsColumn.ReadOnly = True
            col.OptionsColumn.AllowMove = False
            col.OptionsColumn.AllowMoveToCustomizationForm = False
            col.OptionsFilter.AllowFilter = False
        Next

        colType.Visible = False
        colID.Visible = False
        colScenario.Visible = False

        TREE_Warnings.EndInit()

    End Sub
    Private Sub TreeHyperLinkClick(sender As Object, e As DevExpress.Utils.OpenHyperlinkEventArgs)

        ' The clicked link's value is the key into HelpLinks; the matching entry opens its help
        ' file.
        HelpLinks(e.Link).OpenHelpFile()

    End Sub

    Private Sub WarningMouseUp(sender As Object, e As MouseEventArgs)

        ' A mouse-up in the message editor is passed to the tree's MouseDown handler, since the
        ' editor receives the click; clearing FocusedNode afterwards means no row is left focused.
        TREE_Warnings_MouseDown(sender, e)
        TREE_Warnings.FocusedNode = Nothing


    End Sub

    Private Sub WarningDoubleClick(sender As Object, e As MouseEventArgs)

        ' Relays the editor's double-click to the tree handler, with the editor rather than the
        ' tree as sender.
        TREE_Warnings_DoubleClick(sender, e)

    End Sub


End Class
