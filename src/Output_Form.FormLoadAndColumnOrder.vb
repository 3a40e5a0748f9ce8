' Sets up the output window when it loads and keeps each output grid's on-screen column order
' matched to the stored display order of output parameters. Form_Load assigns the grid caption
' tags, builds one summary grid per summary slot plus one junction output grid and one
' design-requirement grid per junction type, and wires their events. The drag handlers pick the
' display-order array that belongs to the grid and pass it to ReorderOutputColumns, which shifts
' that array's records to match the move. When the results-diagnostic column is on
' (ShowResultsDiagCol = 1), grid column 1 is pinned. The drag handlers then subtract one column
' when mapping between grid columns and the display order.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid

Partial Friend Class Output_Form
    Inherits System.Windows.Forms.Form


    Friend Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The window icon is built from the output toolbar button's image, so the icon and the
        ' toolbar button look the same.
        Dim OutputBitmap As New System.Drawing.Bitmap(FORMMenus.tb_Window_Output.Image)
        Me.Icon = CommonControls.IconFromBitmap(OutputBitmap)
        tb_ZoomGlobalTrack.EditValue = 100
        AFTBarModule.AddToolBar(StandaloneBarDockControl1, FORMMenus.tsb_Output)
        CommonControls.SetFonts(Me)
        AFTPanelXpand.SetupPanels(pnlTabs)
        AFTPanelXpand.ExpandAllPanels(pnlTabs, False)
        pnlTabs.Dock = DockStyle.Fill
        pnlTabs.BringToFront()

        ' Print options are set before SetupPrintFormatting so that it reads these defaults.
        PrintFormat.PrintReference = True
        PrintFormat.PrintIgnoreEmpty = False
        PrintFormat.PrintSectionNewPage = False
        PrintFormat.PrintModelDataExtra = False
        SetupPrintFormatting()

        ' These strings become grid tags and captions. Handlers such as
        ' SummaryGrid_AfterDragColumn compare a grid's Tag with them to decide which display-order
        ' array a grid uses.
        mvarGridTagPipe = "Pipe Output"
        mvarGridTagPipeInternal = "Axial Points"
        mvarGridTagPipeTransient = "Pipe Transient"
        mvarGridTagPipeComposition = "Pipe Composition"
        mvarGridTagPipeHeatTransfer = "Pipe Heat Transfer"
        mvarGridTagPipeOptimization = "Pipe Sizing"
        mvarGridTagPipeConstraints = "Pipe Design Requirements"
        mvarGridTagPipeDatabaseSource = "Pipe Library Source"
        mvarGridTagPipeSlurry = "Pipe Slurry"
        mvarGridTagPipeSlurryTransient = "Pipe Slurry Transient"
        mvarGridTagPipeMaxMinSummary = "Pipe Transient Max/Min Summary"
        mvarGridTagForceSummary = "Force Summary"
        mvarGridTagJct = "Junction Output"
        mvarGridTagJctTransient = "Junction Transient"
        mvarGridTagJctComposition = "Junction Composition"
        mvarGridTagJctOptimization = "Junction Sizing"
        ' Keyed by junction type number (0 generic, 17, 9). These are the same three numbers that
        ' get a JunctionConstraintsGrid in the loop near the end of this method.
        mvarGridTagJctConstraints.Add(0, "Junction Design Requirements")
        mvarGridTagJctConstraints.Add(17, "Pump Design Requirements")
        mvarGridTagJctConstraints.Add(9, "Control Valve Design Requirements")
        mvarGridTagJctDatabaseSource = "Junction Library Source"

        Dim Index As Integer
        ' Only junction types that Version accepts for this application get an output tag. Slots
        ' for other types are left unset.
        For Index = 1 To 29
            If Version.IsJctTypeValidForApp(Index) Then mvarGridTagJctAll(Index) = JunctionTypeText(Index) & " Output"
        Next Index
        mvarGridTagJctMultiLoss = "Junction Losses"
        mvarGridTagSummary(1) = "Pump Summary"
        mvarGridTagSummary(2) = "Pump Transient"
        mvarGridTagSummary(3) = "Valve Summary"
        mvarGridTagSummary(4) = "Valve Transient"
        mvarGridTagSummary(5) = "Heat Exchanger Summary"
        mvarGridTagSummary(6) = "Heat Exchanger Transient"
        mvarGridTagSummary(7) = "Tank Summary"
        mvarGridTagSummary(8) = "Tank Transient"

        ' Resets the run-position state so a freshly loaded window starts at step 0 and time 0.
        GSCWarning = False
        CurrentStep = 0
        CurrentTime = 0

        Me.Tag = PrimaryWindowEnum.OUTPUT_WINDOW
        ' Insets the window 8 pixels from the MDI client's left and top edges. It is 16 pixels
        ' narrower and 80 pixels shorter than the client area.
        Me.SetBounds(8, 8, FORMMDI.ClientRectangle.Width - 16, FORMMDI.ClientRectangle.Height - 80)

        ' set up output tab titles
        SetListTabs()

        ' Lists, trees and grids start hidden and are only shown once there is output to fill
        ' them.
        LST_GeneralOutput.Visible = False
        TREE_Warnings.Visible = False
        TREE_DesignAlerts.Visible = False
        TREE_EventsByJunction.Visible = False
        TREE_EventsByTime.Visible = False
        LST_SonicChoking.Visible = False
        LST_EventMessagesByJct.Visible = False
        LST_EventMessagesByTime.Visible = False
        LST_PFA.Visible = False
        GRD_GSCVariables.Visible = False
        GRD_GSCGoals.Visible = False
        GRD_CostReport.Visible = False

        ' A Nothing placeholder fills position 0 so that a summary grid's list position equals its
        ' number 1–11. That number is also stored in SummaryGridIndex.
        GRDLST_Summary.Add(Nothing)
        Dim NewSummaryGrid As SummaryGrid
        For Index = 1 To 11
            NewSummaryGrid = New SummaryGrid()
            AddHandler NewSummaryGrid.BeforeEdit, AddressOf SummaryGrid_BeforeEdit
            AddHandler NewSummaryGrid.CellButtonClick, AddressOf SummaryGrid_CellButtonClick
            AddHandler NewSummaryGrid.BeforeEdit, AddressOf SummaryGrid_BeforeEdit
            AddHandler NewSummaryGrid.BeforeCollapse, AddressOf SummaryGrid_BeforeCollapse
            AddHandler NewSummaryGrid.KeyDown, AddressOf SummaryGrid_KeyDown
            AddHandler NewSummaryGrid.DoubleClick, AddressOf SummaryGrid_DoubleClick
            AddHandler NewSummaryGrid.MouseDown, AddressOf SummaryGrid_MouseDown
            AddHandler NewSummaryGrid.MouseUp, AddressOf SummaryGrid_MouseUp
            AddHandler NewSummaryGrid.AfterDragColumn, AddressOf SummaryGrid_AfterDragColumn
            AddHandler NewSummaryGrid.BeforeDragColumn, AddressOf SummaryGrid_BeforeDragColumn
            ' Row 0 holds the column headers and column 0 holds the row labels. The double-click
            ' handlers tell header, label and data cells apart by these indexes.
            NewSummaryGrid.FixedCols = 1
            NewSummaryGrid.FixedRows = 1
            SetDefaultOutputGridProperties(NewSummaryGrid)
            ' Summary columns can be dragged, and SummaryGrid_AfterDragColumn then keeps the
            ' stored display order in step.
            NewSummaryGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Columns
            GRDLST_Summary.Add(NewSummaryGrid)
            GRDLST_Summary(Index).SummaryGridIndex = Index
        Next Index

        SetDefaultOutputGridProperties(GRD_CostReport)
        SetDefaultOutputGridProperties(GRD_GSCGoals)
        SetDefaultOutputGridProperties(GRD_GSCVariables)
        SetDefaultOutputGridProperties(GRD_JctComposition)
        SetDefaultOutputGridProperties(GRD_JunctionDBSource)
        SetDefaultOutputGridProperties(GRD_JunctionLoss)
        SetDefaultOutputGridProperties(GRD_JunctionTransient)
        SetDefaultOutputGridProperties(GRD_PipeComposition)
        SetDefaultOutputGridProperties(GRD_PipeConstraints)
        SetDefaultOutputGridProperties(GRD_PipeDBSource)
        SetDefaultOutputGridProperties(GRD_PipeHeatTransfer)
        SetDefaultOutputGridProperties(GRD_PipeInternal)
        SetDefaultOutputGridProperties(GRD_PipeOptOutput)
        SetDefaultOutputGridProperties(GRD_PipeOutput)
        SetDefaultOutputGridProperties(GRD_PipeSlurry)
        SetDefaultOutputGridProperties(GRD_PipeSlurryTransient)
        SetDefaultOutputGridProperties(GRD_TransientPipeMaxMin)
        SetDefaultOutputGridProperties(GRD_TransientPipeOutput)
        SetDefaultOutputGridProperties(GRD_ForceSummary)

        ' Grids that have no stored display order to keep in step have column dragging turned off.
        GRD_GSCGoals.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_GSCVariables.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_JctComposition.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_JunctionDBSource.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_PipeComposition.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_PipeConstraints.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_PipeDBSource.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_PipeHeatTransfer.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_PipeInternal.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_TransientPipeMaxMin.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        GRD_ForceSummary.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None

        GRD_PipeOutput.Visible = False
        GRD_PipeInternal.Visible = False
        GRD_TransientPipeOutput.Visible = False
        GRD_TransientPipeMaxMin.Visible = False
        GRD_PipeComposition.Visible = False
        GRD_PipeSlurry.Visible = False
        GRD_PipeConstraints.Visible = False
        GRD_PipeSlurryTransient.Visible = False
        GRD_PipeOptOutput.Visible = False
        GRD_PipeDBSource.Visible = False
        GRD_PipeHeatTransfer.Visible = False
        GRD_ForceSummary.Visible = False
        GRD_JunctionLoss.Visible = False
        GRD_JunctionTransient.Visible = False
        GRD_JctComposition.Visible = False
        GRD_JunctionDBSource.Visible = False

        Dim NewConstraintsGrid As JunctionConstraintsGrid
        Dim NewJunctionGrid As JunctionOutputGrid
        ' One slot is added per junction type 0–29 whether or not a grid is built. That keeps
        ' GRDLST_JunctionOutput(Index) and GRDLST_JunctionConstraints(Index) lined up with the
        ' junction type number. Type 0 always gets an output grid.
        For Index = 0 To 29
            If Index = 0 Or Version.IsJctTypeValidForApp(Index) Then
                NewJunctionGrid = New JunctionOutputGrid()
                AddHandler NewJunctionGrid.BeforeCollapse, AddressOf JunctionOutputGrid_BeforeCollapse
                AddHandler NewJunctionGrid.KeyDown, AddressOf JunctionOutputGrid_KeyDown
                AddHandler NewJunctionGrid.DoubleClick, AddressOf JunctionOutputGrid_DoubleClick
                AddHandler NewJunctionGrid.MouseDown, AddressOf JunctionOutputGrid_MouseDown
                AddHandler NewJunctionGrid.MouseUp, AddressOf JunctionOutputGrid_MouseUp
                AddHandler NewJunctionGrid.AfterDragColumn, AddressOf JunctionOutputGrid_AfterDragColumn
                NewJunctionGrid.FixedCols = 1
                NewJunctionGrid.FixedRows = 1
                SetDefaultOutputGridProperties(NewJunctionGrid)
                NewJunctionGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Columns
                GRDLST_JunctionOutput.Add(NewJunctionGrid)
                GRDLST_JunctionOutput(Index).OutputGridIndex = Index
                ' Output grids are tagged 300 + type and constraint grids −300 − type, so type 9
                ' gets 309 and −309 and the two ranges never overlap.
                GRDLST_JunctionOutput(Index).Tag = CommonStrings.ToSTR(300 + Index)
            Else
                GRDLST_JunctionOutput.Add(Nothing)
            End If

            ' A constraints grid is created on every pass, but only types 0, 9 and 17 keep it.
            ' These match the keys of mvarGridTagJctConstraints; every other slot holds Nothing.
            NewConstraintsGrid = New JunctionConstraintsGrid()
            Select Case Index
                Case 0, 9, 17
                    AddHandler NewConstraintsGrid.MouseDown, AddressOf JunctionConstraintsGrid_MouseDown
                    GRDLST_JunctionConstraints.Add(NewConstraintsGrid)
                    GRDLST_JunctionConstraints(Index).ConstraintsGridIndex = Index
                    GRDLST_JunctionConstraints(Index).Tag = CommonStrings.ToSTR(-300 - Index)
                Case Else
                    GRDLST_JunctionConstraints.Add(Nothing)
            End Select
        Next Index

        ' The directions label spans the full MDI client width rather than the form width.
        LBL_Directions.Width = FORMMDI.ClientRectangle.Width

        ClearFormOutputCtrls(0)

    End Sub

    ''' <summary>
    ''' Restacks the three panels only when all of them are expanded, then reapplies print
    ''' formatting every time.
    ''' </summary>
    Public Sub RefreshForm()
        ' WinForms docks controls from the back of the z-order forward. Calling BringToFront in
        ' this order puts P1 at the very top, then s1, P2 and s2 beneath it, and lets P3 fill what
        ' remains.
        If P1.IsExpanded And P2.IsExpanded And P3.IsExpanded Then
            P1.BringToFront()
            P1.Dock = DockStyle.Top
            s1.BringToFront()
            s1.Dock = DockStyle.Top

            P2.BringToFront()
            P2.Dock = DockStyle.Top
            s2.BringToFront()
            s2.Dock = DockStyle.Top

            P3.BringToFront()
            P3.Dock = DockStyle.Fill
        End If

        SetupPrintFormatting()
    End Sub

    Private Sub Form_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        Try     ' try/catch to protect against runtime error when form is being closed while minimized


            ' Panels are collapsed again on every resize so their layout is recomputed for the new
            ' size.
            AFTPanelXpand.ExpandAllPanels(pnlTabs, False)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Junction transient columns have no diagnostic column, so ReorderOutputColumns is called
    ''' without the results-diagnostic offset.
    ''' </summary>
    Private Sub GRD_JunctionTransient_AfterDragColumn(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles GRD_JunctionTransient.AfterDragColumn
        Dim Col As Integer = eventArgs.Col
        Dim Position As Integer = eventArgs.Position


        Dim grd As RENVEVIAGrid = CType(eventSender, RENVEVIAGrid)

        Dim LocalNumParams As Integer
        LocalNumParams = OutputData.NumJctTransParamsUsed
        Dim LocalOutputParams(LocalNumParams) As OutputDisplayStruct
        ' The array from OutputData.DisplayOrderJctTrans is the one ReorderOutputColumns
        ' rearranges to record the new column order.
        LocalOutputParams = OutputData.DisplayOrderJctTrans
        ReorderOutputColumns(grd, Col, Position, LocalNumParams, LocalOutputParams)

    End Sub

    ''' <summary>
    ''' Shared AfterDragColumn handler for every junction output grid. It updates the junction
    ''' display order once, then repeats the same column move on the other junction tabs so all of
    ''' them keep one column order.
    ''' </summary>
    Private Sub JunctionOutputGrid_AfterDragColumn(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.DragRowColEventArgs)
        Dim Col As Integer = eventArgs.Col
        Dim Position As Integer = eventArgs.Position
        Dim grd As RENVEVIAGrid = CType(eventSender, RENVEVIAGrid)
        Dim tabparent As String

        tabparent = grd.Parent.Tag

        Dim LocalNumParams As Integer
        Dim LocalOutputParams() As OutputDisplayStruct
        Dim Index, TabIndex As Integer
        Dim ParentIsMainJct, ParentIsJunctionLoss As Boolean

        ' The parent tab's Tag decides the case. Zero is the main junction tab; positive values
        ' also use the junction display order; a negative tag leaves the sub before anything is
        ' reordered.
        ParentIsMainJct = CommonNumbers.CInteger(tabparent) = 0
        If ParentIsMainJct Then
            LocalNumParams = OutputData.NumJctParamsUsed
            ReDim LocalOutputParams(LocalNumParams)
            LocalOutputParams = OutputData.DisplayOrderJct
        Else
            ParentIsJunctionLoss = CommonNumbers.CInteger(tabparent) > 0

            If ParentIsJunctionLoss Then
                LocalNumParams = OutputData.NumJctParamsUsed
                ReDim LocalOutputParams(LocalNumParams)
                LocalOutputParams = OutputData.DisplayOrderJct
            Else
                Exit Sub
            End If
        End If

        ReorderOutputColumns(grd, Col, Position, LocalNumParams, LocalOutputParams)

        ' Each tab's Tag is used as an index into GRDLST_JunctionOutput. Negative tags and the tab
        ' that was dragged are skipped, so the column is moved only once on each other grid.
        For TabIndex = 0 To FORMOutput.TAB_JunctionOutput.TabPages.Count - 1
            Index = CommonNumbers.CInteger(FORMOutput.TAB_JunctionOutput.TabPages(TabIndex).Tag)
            If Index >= 0 And Index <> CommonNumbers.CInteger(grd.Parent.Tag) Then
                ' ColPosition(Col) = Position repeats the user's drag on this grid. Row, Col and
                ' ColSel are then reset to cell (0,0) so no stale selection stays on the shifted
                ' column.
                FORMOutput.GRDLST_JunctionOutput(Index).ColPosition(Col) = Position
                FORMOutput.GRDLST_JunctionOutput(Index).Row = 0
                FORMOutput.GRDLST_JunctionOutput(Index).Col = 0
                FORMOutput.GRDLST_JunctionOutput(Index).ColSel = 0
            End If
        Next TabIndex
    End Sub

    ''' <summary>
    ''' Only the pump summary grid carries the results-diagnostic column. When that column is shown,
    ''' dragging column 1 is cancelled so it stays pinned.
    ''' </summary>
    Private Sub SummaryGrid_BeforeDragColumn(ByVal eventSender As System.Object, ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs)
        Dim grd As RENVEVIAGrid = CType(eventSender, RENVEVIAGrid)


        Select Case grd.Tag
            Case FORMOutput.GridTagSummary(1)
                If e.Col = 1 And OutputData.ShowResultsDiagCol = 1 Then
                    e.Cancel = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Picks the display-order array and its used-parameter count from the grid's Tag: odd summary
    ''' numbers 1/3/5/7 are pump, valve, heat exchanger and tank summaries, and even numbers 2/4/6/8
    ''' are their transient grids. A grid with any other Tag leaves the sub without reordering.
    ''' </summary>
    Private Sub SummaryGrid_AfterDragColumn(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.DragRowColEventArgs)
        Dim Col As Integer = eventArgs.Col
        Dim Position As Integer = eventArgs.Position

        Dim grd As RENVEVIAGrid = CType(eventSender, RENVEVIAGrid)

        Dim LocalNumParams As Integer
        Dim LocalOutputParams() As OutputDisplayStruct

        Dim ResultsDiagShown As Boolean = False
        Select Case grd.Tag
            Case FORMOutput.GridTagSummary(1)
                LocalNumParams = OutputData.NumPumpSumParamsUsed
                ReDim LocalOutputParams(LocalNumParams)
                LocalOutputParams = OutputData.DisplayOrderPumpSum
                If OutputData.ShowResultsDiagCol = 1 Then
                    ResultsDiagShown = True
                    ' A column dropped onto or before the pinned diagnostic column is moved to
                    ' position 2, and Position is updated to 2 so the display order records the
                    ' column's final place.
                    If Position <= 1 Then
                        grd.ColPosition(Position) = 2
                        Position = 2
                    End If
                End If
            Case FORMOutput.GridTagSummary(3)
                LocalNumParams = OutputData.NumValveSumParamsUsed
                ReDim LocalOutputParams(LocalNumParams)
                LocalOutputParams = OutputData.DisplayOrderValveSum
            Case FORMOutput.GridTagSummary(5)
                LocalNumParams = OutputData.NumHexSumParamsUsed
                ReDim LocalOutputParams(LocalNumParams)
                LocalOutputParams = OutputData.DisplayOrderHexSum
            Case FORMOutput.GridTagSummary(7)
                LocalNumParams = OutputData.NumTankSumParamsUsed
                ReDim LocalOutputParams(LocalNumParams)
                LocalOutputParams = OutputData.DisplayOrderTankSum
            Case FORMOutput.GridTagSummary(2)
                LocalNumParams = OutputData.NumPumpTransSumParamsUsed
                ReDim LocalOutputParams(LocalNumParams)
                LocalOutputParams = OutputData.DisplayOrderPumpTrans
            Case FORMOutput.GridTagSummary(4)
                LocalNumParams = OutputData.NumValveTransSumParamsUsed
                ReDim LocalOutputParams(LocalNumParams)
                LocalOutputParams = OutputData.DisplayOrderValveTrans
            Case FORMOutput.GridTagSummary(6)
                LocalNumParams = OutputData.NumHexTransSumParamsUsed
                ReDim LocalOutputParams(LocalNumParams)
                LocalOutputParams = OutputData.DisplayOrderHexTrans
            Case FORMOutput.GridTagSummary(8)
                LocalNumParams = OutputData.NumTankTransSumParamsUsed
                ReDim LocalOutputParams(LocalNumParams)
                LocalOutputParams = OutputData.DisplayOrderTankTrans
            Case Else
                Exit Sub
        End Select

        ReorderOutputColumns(grd, Col, Position, LocalNumParams, LocalOutputParams, ResultsDiagShown)
    End Sub

    ''' <summary>
    ''' Moves one record in LocalDisplayOrderStruct from grid column OldCol to NewCol, shifting the
    ''' records in between by one. For OldCol=2, NewCol=4 with no diagnostic column, the step is +1.
    ''' The record for column 2 is saved, the records shown in columns 3 and 4 each move down one
    ''' slot with GridColumn reduced by 1, and the saved record goes into the freed slot with
    ''' GridColumn 4.
    ''' </summary>
    Private Sub ReorderOutputColumns(ByRef LocalGrid As RENVEVIAGrid, ByRef OldCol As Integer, ByVal NewCol As Integer, ByVal LocalNumParams As Integer, ByRef LocalDisplayOrderStruct() As OutputDisplayStruct, Optional ByVal IsResultsDiagShown As Boolean = False)
        Dim TempNumParams As Integer
        Dim LocalDisplayRecord As OutputDisplayStruct = New OutputDisplayStruct()

        Try
            ' When the column did not move, the sub exits from inside Try. The selection reset
            ' after End Try is then skipped as well.
            If OldCol = NewCol Then Exit Sub

            If OldCol > NewCol Then
                TempNumParams = -1
            Else
                TempNumParams = 1
            End If

            ' With the diagnostic column shown, grid column n corresponds to GridColumn n−1 in the
            ' display order, so one is subtracted when looking up and when storing.
            Dim ResultsDiagAdjustment As Integer = If(IsResultsDiagShown, 1, 0)

            Dim LocalDisplayIndex = Output_Mod.GetDisplayIndexFromColumn(LocalNumParams,
                                                                         LocalDisplayOrderStruct,
                                                                         OldCol - ResultsDiagAdjustment)

            LocalDisplayRecord = LocalDisplayOrderStruct(LocalDisplayIndex)
            Dim SkipCount = 0

            Dim Index = LocalDisplayIndex
            Dim i = OldCol
            LocalDisplayIndex = LocalDisplayIndex + ResultsDiagAdjustment
            Do
                LocalDisplayOrderStruct(Index) = LocalDisplayOrderStruct(Index + TempNumParams)
                ' Only records with GridColumn > 0 are shifted in column number. Records at 0 or
                ' below move one slot in the array but keep their GridColumn.
                If LocalDisplayOrderStruct(Index).GridColumn > 0 Then
                    SkipCount -= TempNumParams
                    LocalDisplayOrderStruct(Index).GridColumn = LocalDisplayOrderStruct(Index).GridColumn - TempNumParams
                End If
                Index += TempNumParams
                i += TempNumParams
            Loop Until _
               i = NewCol _
               Or i = ResultsDiagAdjustment _
               Or i = LocalGrid.Cols - 1 + ResultsDiagAdjustment _
               Or Index + TempNumParams = 0 _
               Or Index + TempNumParams = LocalGrid.Cols - ResultsDiagAdjustment

            LocalDisplayOrderStruct(Index) = LocalDisplayRecord

            LocalDisplayOrderStruct(Index).GridColumn = NewCol - ResultsDiagAdjustment

        Catch ex As Exception

        End Try

        ' Selection is parked on the header corner after a reorder so it does not point at a
        ' column that has moved.
        LocalGrid.Row = 0
        LocalGrid.Col = 0
        LocalGrid.ColSel = 0
    End Sub

    ''' <summary>
    ''' Data cells (row &gt; 0, col &gt; 0) are ignored. The corner cell toggles the whole grid
    ''' between collapsed and expanded. A row label opens the junction spec form for that row. A
    ''' column header opens the units dialog for that column.
    ''' </summary>
    Private Sub GRD_JunctionTransient_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRD_JunctionTransient.DoubleClick
        '***** get row and column of mouse down event
        Dim FORMTran As Workspace_Form
        Dim mousecol, mouserow, tag, Index As Integer
        Dim ModalForm As Boolean
        Dim LocalUsage As specwinUsageEnum
        Dim DataItem As Integer


        With GRD_JunctionTransient
            If .MouseDownRow > 0 And .MouseDownCol > 0 Then Exit Sub
            If .MouseDownRow = 0 And .MouseDownCol = 0 Then
                '**** show all columns wider than label column, collapse grid
                If .GridCollapsed Then
                    ' GridCollapsed tracks the current state, so each corner double-click reverses
                    ' it.
                    CommonControls.ExpandEntireGrid(GRD_JunctionTransient)
                    .GridCollapsed = False
                Else
                    CommonControls.CollapseEntireGrid(GRD_JunctionTransient)
                    .GridCollapsed = True
                End If
                .Select(0, 0)
            ElseIf .MouseDownRow > 0 And .MouseDownCol = 0 Then
                '**** Launch specifcation form associated with row
                mouserow = .MouseDownRow
                mousecol = .MouseDownCol


                With GRD_JunctionTransient
                    ' RowData holds the junction index for the row. Its sign is dropped, and a
                    ' value of 0 means the row has no junction, so no form opens.
                    Index = Math.Abs(.RowData(mouserow))
                End With
                If Index > 0 Then
                    FORMTran = FORMWorkspace

                    FORMTran.WorkspaceJctIndex = Index
                    FORMTran.WorkspacePipeIndex = 0

                    ModalForm = True

                    ' The junction spec form is opened modally in data-review mode with data item
                    ' 1, after pointing the workspace at this junction and clearing its pipe
                    ' index.
                    DataItem = 1

                    LocalUsage = specwinUsageEnum.specwinUsageDataReview
                    Call ShowJctSpecForm(DataItem, ModalForm, LocalUsage, Index)
                End If
                FORMTran = Nothing

            ElseIf .MouseDownRow > 0 And .MouseDownCol = 0 Then
                mouserow = .MouseDownRow
                mousecol = .MouseDownCol

                With GRD_JunctionTransient
                    Index = Math.Abs(.RowData(mouserow))
                End With

                If Index > 0 Then
                    FORMTran = FORMWorkspace

                    FORMTran.WorkspaceJctIndex = Index
                    FORMTran.WorkspacePipeIndex = 0

                    ModalForm = True

                    DataItem = 1

                    LocalUsage = specwinUsageEnum.specwinUsageDataReview
                    Call ShowJctSpecForm(DataItem, ModalForm, LocalUsage, Index)
                End If
                FORMTran = Nothing

            Else
                '**** Show user defined data form
                mouserow = .MouseDownRow
                mousecol = .MouseDownCol
                ' A negative MouseDownRow means the double-click was not on a cell, so nothing is
                ' opened.
                If mouserow < 0 Then Exit Sub


                ' GetOutputParameterIndex maps the clicked grid column to an output parameter; −1
                ' means the column has none and no dialog opens.
                Dim ColIndex = FORMOutput.GetOutputParameterIndex(objtypesEnum.objtypeJct, mousecol)


                If ColIndex = -1 Then Exit Sub

                Dim ChangeUnitsForm = New ChangeUnits_Form()
                With ChangeUnitsForm
                    .ObjType = objtypesEnum.objtypeTran
                    .UsesUnits = JctTransOutputParams(ColIndex).UsesUnits
                    .OutputParameter = ColIndex
                    .DisplayOrderIndex = Output_Mod.GetDisplayIndexFromColumn(
                       OutputData.NumJctParamsUsed,
                       OutputData.DisplayOrderJct,
                       mousecol)
                    .LocalTabIndex = FORMOutput.TAB_JunctionOutput.SelectedIndex
                    .ChangeColumn = mousecol
                End With
                ' Row is reset to 0 before the modal dialog opens, so the selection sits on the
                ' header row while the dialog is up.
                GRD_JunctionTransient.Row = 0

                ChangeUnitsForm.ShowDialog(Me)
            End If
        End With

    End Sub

    Private Sub GRD_JunctionTransient_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_JunctionTransient.MouseUp
        ' The mouse Y position is kept in JctTopShow for code elsewhere that reads it.
        JctTopShow = eventArgs.Y

        ' A right-click release on a row label hides the shared tooltip.
        If GRD_JunctionTransient.MouseDownCol = 0 And GRD_JunctionTransient.MouseDownRow > 0 Then
            If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                globalToolTip.Hide()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Column 1 of the heat transfer grid is pinned while the results-diagnostic column is shown,
    ''' the same rule as for the pump summary grid.
    ''' </summary>
    Private Sub GRD_PipeHeatTransfer_BeforeDragColumn(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles GRD_PipeHeatTransfer.BeforeDragColumn
        If e.Col = 1 And OutputData.ShowResultsDiagCol = 1 Then
            e.Cancel = True
        End If
    End Sub


    Private Sub GRD_PipeHeatTransfer_AfterDragColumn(ByVal eventSender As System.Object, ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles GRD_PipeHeatTransfer.AfterDragColumn
        Dim Col As Integer = e.Col
        Dim Position As Integer = e.Position

        Dim grd As RENVEVIAGrid = CType(eventSender, RENVEVIAGrid)

        Dim LocalNumParams As Integer
        Dim LocalOutputParams() As OutputDisplayStruct

        LocalNumParams = OutputData.NumPipeHTParamsUsed
        ReDim LocalOutputParams(LocalNumParams)
        LocalOutputParams = OutputData.DisplayOrderPipeHT

        Dim ResultsDiagShownU As Boolean = False
        If OutputData.ShowResultsDiagCol = 1 Then
            ResultsDiagShownU = True
            ' A drop onto or before the pinned column 1 is pushed back to position 2 before the
            ' display order is updated.
            If Position <= 1 Then
                grd.ColPosition(Position) = 2
                Position = 2
            End If
        End If
        ReorderOutputColumns(grd, Col, Position, LocalNumParams, LocalOutputParams, ResultsDiagShownU)
    End Sub

    ''' <summary>
    ''' Only data cells in column 1 can be edited, and only while the diagnostic column is shown.
    ''' ComboList "..." makes C1FlexGrid show an ellipsis button there, and every other edit is
    ''' cancelled.
    ''' </summary>
    Private Sub GRD_PipeHeatTransfer_BeforeEdit(ByVal sender As System.Object, ByVal e As RowColEventArgs) Handles GRD_PipeHeatTransfer.BeforeEdit

        If e.Col = 1 And e.Row > 0 And OutputData.ShowResultsDiagCol = 1 Then
            GRD_PipeHeatTransfer.ComboList = "..."
        Else
            GRD_PipeHeatTransfer.ComboList = ""
            e.Cancel = True
        End If

    End Sub

    Private Sub GRD_PipeHeatTransfer_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeHeatTransfer.CellButtonClick

        With GRD_PipeHeatTransfer
            ' The clicked cell is copied into MouseDownRow/MouseDownCol so the double-click
            ' handler acts on it just as after a real double-click.
            .MouseDownRow = e.Row
            .MouseDownCol = e.Col
        End With

        ' Only the button in column 1 is passed on to GRD_PipeHeatTransfer_DoubleClick.
        If e.Col = 1 Then
            GRD_PipeHeatTransfer_DoubleClick(sender, New System.EventArgs())
        End If

    End Sub


End Class
