' Lets the user pick which series of several scenario graphs to display and, optionally, write
' their point data into an Excel workbook. Before the form loads, the caller fills SeriesList. On
' Load, LoadAll turns that list into a two-level tree in grdMulti: one row per scenario, with one
' child row per series. The check boxes, toolbar buttons and menus then change the check states
' and the sheet and cell text. UpdateGraphs copies those choices back into the series objects and
' the selected CGraphGroup, and Export reads the tree directly to fill worksheets. ShowColors and
' ShowScenarioFullPath are read by LoadAll, so each toggle rebuilds the whole tree.
Option Explicit On
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns

Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraCharts.Designer.Native
Imports DevExpress.Utils.Menu
Imports Microsoft.Office.Interop

Friend Class GraphMultiScenarioPumpVsSys_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source of every tree row. LoadAll reads it on Load, so it must be filled before the form is
    ''' shown. Each Graph_Cls becomes a scenario row whose Tag is that graph.
    ''' </summary>
    Friend Property SeriesList() As New List(Of Graph_Cls)

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Any exception raised while disposing child controls is swallowed, so closing always
            ' finishes.
            Call CommonControls.DisposeControls(Me)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' When EnableMisaVoFeatures is off, every Excel-related control is hidden and only graph
    ''' generation remains.
    ''' </summary>
    Private Sub GraphMultiScenario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tree is built before the popup handler is attached and before controls are hidden,
        ' so hiding clSheet and clCell only affects their visibility, not the values LoadAll
        ' writes into them.
        Call Me.LoadAll()
        AddHandler grdMulti.PopupMenuShowing, AddressOf popupmenu
        If (EnableMisaVoFeatures) Then
            'Do nothing
        Else
            'Hide optional export controls
            pnlChecks.Visible = False
            pnlExcel.Visible = False
            mnuGenerateExcel.Visible = False
            mnuGenerateAndExcel.Visible = False
            mnuSeparator.Visible = False
            tbShowColors.Visible = False
            clSheet.Visible = False
            clCell.Visible = False


        End If

    End Sub
    ''' <summary>
    ''' Replaces the grid's context menu with two items. Each item's Tag ("SHEETS" or "CELLS") is
    ''' what MenuClick uses to choose its action.
    ''' </summary>
    Public Sub popupmenu(ByVal o As Object, ByVal e As PopupMenuShowingEventArgs)
        'Clear the menu, no default items available in this case

        DirectCast(e.Menu, DXSubMenuItem).Items.Clear()

        Dim mySheet As New DXMenuItem("Reset Sheets...")
        Dim myCell As New DXMenuItem("Reset Cells...")
        AddHandler mySheet.Click, AddressOf MenuClick
        AddHandler myCell.Click, AddressOf MenuClick

        mySheet.Tag = "SHEETS"
        myCell.Tag = "CELLS"

        DirectCast(e.Menu, DXSubMenuItem).Items.Add(mySheet)
        DirectCast(e.Menu, DXSubMenuItem).Items.Add(myCell)

    End Sub
    Public Sub MenuClick(ByVal o As Object, ByVal e As EventArgs)
        ' The Tag is compared as a string through late binding. Only the two tags set in popupmenu
        ' are handled.
        If DirectCast(o, DXMenuItem).Tag = "SHEETS" Then

            Dim sSheet As String = InputBox("Enter Sheet Name:", "Reset Sheets", "Sheet1")
            Try
                ' InputBox returns an empty string when cancelled, so a cancel or an empty entry
                ' leaves the rows unchanged.
                If sSheet = "" Then 'Do nothing
                Else
                    SetSheetValues(sSheet)
                End If
            Catch ex As Exception

            End Try

        ElseIf DirectCast(o, DXMenuItem).Tag = "CELLS" Then

            ' The entry is upper-cased and trimmed before parsing, so " c5" is handled the same as
            ' "C5".
            Dim sCell As String = InputBox("Enter Start Cell:", "Reset Cells", "A1").ToUpper.Trim
            Try
                If sCell = "" Then 'Do nothing
                Else
                    SetCellValues(sCell)
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Writes the same sheet name into every series row and skips the scenario rows. Export later
    ''' groups series by this text, so all series end up on one worksheet.
    ''' </summary>
    Sub SetSheetValues(ByVal sSheet As String)


        For Each CurveNode As TreeListNode In grdMulti.Nodes


            For Each TheNode As TreeListNode In CurveNode.Nodes
                TheNode.SetValue(clSheet, sSheet)
            Next

        Next
    End Sub
    ''' <summary>
    ''' Splits a start cell such as "C5" at its first digit into column "C" and row 5. Each series
    ''' row then gets its own cell on that row, two columns apart. Example: with two scenarios of
    ''' two series each, "C5" gives C5, E5, G5 and I5. The column counter is not reset between
    ''' scenarios.
    ''' </summary>
    Sub SetCellValues(ByVal sCell As String)
        ' These defaults are kept when the text has no digit at all, so "B" lays series out from
        ' A1.
        Dim iStartRow As Integer = 1
        Dim sStartCol As String = "A"
        Try
            For index As Integer = 0 To sCell.Length - 1
                If IsNumeric(sCell(index)) Then
                    sStartCol = sCell.Substring(0, index)
                    iStartRow = CInt(sCell.Substring(index))
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        Dim iStartCol As Integer = CInt(GetExcelColumnNumber(sStartCol))

        For Each CurveNode As TreeListNode In grdMulti.Nodes
            For Each TheNode As TreeListNode In CurveNode.Nodes
                TheNode.SetValue(clCell, GetExcelColumnName(iStartCol) & iStartRow)
                ' Two columns per series, because Export writes X into the start column and Y into
                ' the next one.
                iStartCol += 2
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from SeriesList. Any edits in the tree that were not written back by
    ''' UpdateGraphs are lost each time it runs.
    ''' </summary>
    Sub LoadAll()
        Dim bCellNotSet As Boolean = True
        ' Each check box's Tag holds its column, so chk_CheckedChanged can find the column to act
        ' on from the sender alone.
        chkAor.Tag = clAOR
        chkComposite.Tag = clComp
        chkCorrected.Tag = clCorrected
        chkFull.Tag = clFull
        chkMin.Tag = clMin
        chkPor.Tag = clPOR
        chkPump.Tag = clPump
        chkSystem.Tag = clSystem
        ' The column text colours are copied from the check boxes. CreatePlotTypeImage paints its
        ' colour boxes with these same colours, so the swatches match the check-box captions.
        clAOR.AppearanceCell.ForeColor = chkAor.ForeColor
        clComp.AppearanceCell.ForeColor = chkComposite.ForeColor
        clCorrected.AppearanceCell.ForeColor = chkCorrected.ForeColor
        clFull.AppearanceCell.ForeColor = chkFull.ForeColor
        clMin.AppearanceCell.ForeColor = chkFull.ForeColor
        clPOR.AppearanceCell.ForeColor = chkPor.ForeColor
        clPump.AppearanceCell.ForeColor = chkPump.ForeColor
        clSystem.AppearanceCell.ForeColor = chkSystem.ForeColor
        grdMulti.Nodes.Clear()
        For Each TheGraph As Graph_Cls In SeriesList
            Dim CurveNode As TreeListNode = grdMulti.Nodes.Add(TheGraph.ScenarioData.ScenarioFullPath)
            CurveNode.SetValue(clScenario, TheGraph.ScenarioData.ScenarioFullPath)
            CurveNode.SetValue(clSheet, "")
            CurveNode.SetValue(clCell, "")
            ' The caption depends on ShowScenarioFullPath; the clScenario cell always holds the
            ' full path.
            If ShowScenarioFullPath Then
                CurveNode.SetValue(clPlottype, CreatePlotTypeImage(CGraphDataSeries.PlotTypeEnum.none, TheGraph.ScenarioData.ScenarioFullPath, TheGraph.ScenarioData.UpToDateStatus))
            Else
                CurveNode.SetValue(clPlottype, CreatePlotTypeImage(CGraphDataSeries.PlotTypeEnum.none, TheGraph.ScenarioData.ScenarioName, TheGraph.ScenarioData.UpToDateStatus))

            End If
            CurveNode.ImageIndex = 0
            ' Checked is set here before Tag is assigned on the next line; grdMulti_NodeChanged
            ' skips nodes whose Tag is still Nothing.
            CurveNode.Checked = True
            CurveNode.Tag = TheGraph

            For Each GraphSeries As CGraphDataSeries In TheGraph.ScenarioData.Series

                Dim TheNode As TreeListNode = CurveNode.Nodes.Add(GraphSeries.LegendText)
                TheNode.SetValue(clScenario, GraphSeries.LegendText)
                TheNode.SetValue(clPlottype, CreatePlotTypeImage(GraphSeries.PlotType, GraphSeries.LegendText, CGraphScenario.UpToDateStatusEnum.Unknown))

                ' A series with no stored sheet is shown on "Sheet1".
                If GraphSeries.Sheet = "" Then
                    TheNode.SetValue(clSheet, "Sheet1")
                Else
                    TheNode.SetValue(clSheet, GraphSeries.Sheet)
                End If

                If GraphSeries.Cell = "" Then
                    TheNode.SetValue(clCell, "")
                Else
                    TheNode.SetValue(clCell, GraphSeries.Cell)
                    ' A single series with a stored cell is enough to stop the automatic A1 layout
                    ' below, so the other series keep blank cells.
                    bCellNotSet = False
                End If

                ' Each plot-type flag is recorded as "n" in its own column. CheckTag and
                ' chk_CheckedChanged select rows only by this "n" marker.
                If GraphSeries.PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Composite) Then
                    TheNode.SetValue(clComp, "n")
                Else
                    TheNode.SetValue(clComp, "")
                End If
                If GraphSeries.PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Corrected) Then
                    TheNode.SetValue(clCorrected, "n")
                Else
                    TheNode.SetValue(clCorrected, "")
                End If
                If GraphSeries.PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Full) Then
                    TheNode.SetValue(clFull, "n")
                Else
                    TheNode.SetValue(clFull, "")
                End If
                If GraphSeries.PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Min) Then
                    TheNode.SetValue(clMin, "n")
                Else
                    TheNode.SetValue(clMin, "")
                End If
                If GraphSeries.PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Pump) Then
                    TheNode.SetValue(clPump, "n")
                Else
                    TheNode.SetValue(clPump, "")
                End If
                If GraphSeries.PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.System) Then
                    TheNode.SetValue(clSystem, "n")
                Else
                    TheNode.SetValue(clSystem, "")
                End If
                If GraphSeries.PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.AOR) Then
                    TheNode.SetValue(clAOR, "n")
                Else
                    TheNode.SetValue(clAOR, "")
                End If
                If GraphSeries.PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.POR) Then
                    TheNode.SetValue(clPOR, "n")
                Else
                    TheNode.SetValue(clPOR, "")
                End If
                TheNode.Tag = GraphSeries
                ' Unlike the scenario row, the series Tag is set before Checked, so the check
                ' event can already write Display back to the series.
                TheNode.Checked = GraphSeries.Display
            Next
            CurveNode.ExpandAll()
        Next

        ' Lays out cells from A1 only when no series had a stored cell.
        If bCellNotSet Then
            SetCellValues("A1")
        End If


        StatusMessage("Data Loaded")

    End Sub
    ''' <summary>
    ''' Draws the picture shown in the plot-type column. The bitmap is 1064 by 16 pixels: eight
    ''' slots of 8 pixels plus 1000 pixels for text. A scenario row (PlotType none) gets a
    ''' Control-coloured background, the caption and a coloured up-to-date status. A series row gets
    ''' a white background, and, when ShowColors is on, a filled box for each set flag before the
    ''' caption.
    ''' </summary>
    Friend Function CreatePlotTypeImage(ByVal PlotType As CGraphDataSeries.PlotTypeEnum, ByVal Caption As String, ByVal ScenarioDataStatus As CGraphScenario.UpToDateStatusEnum) As Bitmap

        Dim border As Integer = 1
        Dim boxwidth As Integer = 6

        Dim figurewidth As Integer = border + boxwidth + border

        Dim bmp As New Bitmap(8 * figurewidth + 1000, 16)
        For x As Integer = 0 To bmp.Width - 1
            For y As Integer = 0 To bmp.Height - 1
                If (PlotType = CGraphDataSeries.PlotTypeEnum.none) Then
                    bmp.SetPixel(x, y, SystemColors.Control)
                Else
                    bmp.SetPixel(x, y, Color.White)
                End If
            Next
        Next

        Dim BoxStart As Integer = 0

        ' And does not short-circuit here, so both sides are evaluated. Colour boxes are drawn
        ' only for series rows while ShowColors is True.
        If (Not PlotType = CGraphDataSeries.PlotTypeEnum.none) And (ShowColors = True) Then

            If PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Composite) Then

                '   Comparative DP scenario related change
                For dx As Integer = border + BoxStart To boxwidth + border + BoxStart
                    For dy As Integer = 4 To 11 + 1
                        bmp.SetPixel(dx, dy, clComp.AppearanceCell.ForeColor)
                    Next

                Next

            End If
            BoxStart = 1 * figurewidth - 1
            If PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.System) Then

                '   Comparative DP scenario related change
                For dx As Integer = border + BoxStart To boxwidth + border + BoxStart
                    For dy As Integer = 4 To 11 + 1
                        bmp.SetPixel(dx, dy, clSystem.AppearanceCell.ForeColor)
                    Next

                Next

            End If
            BoxStart = 2 * figurewidth - 1
            If PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Corrected) Then

                '   Comparative DP scenario related change
                For dx As Integer = border + BoxStart To boxwidth + border + BoxStart
                    For dy As Integer = 4 To 11 + 1
                        bmp.SetPixel(dx, dy, clCorrected.AppearanceCell.ForeColor)
                    Next

                Next

            End If
            BoxStart = 3 * figurewidth - 1
            If PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Pump) Then
                '   Comparative DP scenario related change
                For dx As Integer = border + BoxStart To boxwidth + border + BoxStart
                    For dy As Integer = 4 To 11 + 1
                        bmp.SetPixel(dx, dy, clPump.AppearanceCell.ForeColor)
                    Next

                Next
            End If
            BoxStart = 4 * figurewidth - 1
            If PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Full) Then

                '   Comparative DP scenario related change
                For dx As Integer = border + BoxStart To boxwidth + border + BoxStart
                    For dy As Integer = 4 To 11 + 1
                        bmp.SetPixel(dx, dy, clFull.AppearanceCell.ForeColor)
                    Next

                Next

            End If
            BoxStart = 4 * figurewidth - 1
            If PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.Min) Then

                '   Comparative DP scenario related change
                For dx As Integer = border + BoxStart To boxwidth + border + BoxStart
                    For dy As Integer = 4 To 11 + 1
                        bmp.SetPixel(dx, dy, clMin.AppearanceCell.ForeColor)
                    Next

                Next

            End If
            BoxStart = 5 * figurewidth - 1
            If PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.AOR) Then
                '   Comparative DP scenario related change
                For dx As Integer = border + BoxStart To boxwidth + border + BoxStart
                    For dy As Integer = 4 To 11 + 1
                        bmp.SetPixel(dx, dy, clAOR.AppearanceCell.ForeColor)
                    Next

                Next


            End If
            BoxStart = 6 * figurewidth - 1
            If PlotType.HasFlag(CGraphDataSeries.PlotTypeEnum.POR) Then
                '   Comparative DP scenario related change
                For dx As Integer = border + BoxStart To boxwidth + border + BoxStart
                    For dy As Integer = 4 To 11 + 1
                        bmp.SetPixel(dx, dy, clPOR.AppearanceCell.ForeColor)
                    Next

                Next


            End If


            Dim gr As System.Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            ' The caption starts at x = 7 * 8 - 1 = 55, to the right of the colour slots.
            gr.DrawString(Caption, grdMulti.Font, Brushes.Black, 7 * figurewidth - 1, 2)
            gr.Dispose()
        Else
            If PlotType = CGraphDataSeries.PlotTypeEnum.none Then
                Dim gr As System.Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                gr.DrawString(Caption, grdMulti.Font, Brushes.Black, 2, 2)

                ' The measured caption width places the status text 10 pixels after the caption.
                Dim sz As SizeF = gr.MeasureString(Caption, grdMulti.Font)

                Select Case ScenarioDataStatus
                    Case CGraphScenario.UpToDateStatusEnum.UpToDate
                        gr.DrawString("(Up-to-Date)", grdMulti.Font, Brushes.Green, sz.Width + 10, 2)
                    Case CGraphScenario.UpToDateStatusEnum.OutOfDate
                        gr.DrawString("(Out-of-Date)", grdMulti.Font, Brushes.Red, sz.Width + 10, 2)
                    Case Else
                        gr.DrawString("(Unknown)", grdMulti.Font, Brushes.Black, sz.Width + 10, 2)
                End Select
                gr.Dispose()

            Else
                ' When colours are off, the series caption starts at the left edge, as a scenario
                ' caption does.
                Dim gr As System.Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                gr.DrawString(Caption, grdMulti.Font, Brushes.Black, 2, 2)
                gr.Dispose()
            End If

        End If
        Return bmp
    End Function

    ''' <summary>
    ''' Keeps check states consistent. Checking a scenario row pushes its state to all of its
    ''' series. Checking a series row copies the state into its Display flag and then recounts its
    ''' parent.
    ''' </summary>
    Private Sub grdMulti_NodeChanged(sender As Object, e As DevExpress.XtraTreeList.NodeChangedEventArgs) Handles grdMulti.NodeChanged

        If e.ChangeType = NodeChangeTypeEnum.CheckedState Then
            ' The scenario row is checked in LoadAll before its Tag is set, and this test covers
            ' that moment.
            If (e.Node.Tag Is Nothing) Then 'Some times check box is called before tags are added.
            Else
                ' Indeterminate is set only by Checkindeterminate on scenario rows. Ignoring it
                ' stops a mixed parent from overwriting its children.
                If Not e.Node.CheckState = CheckState.Indeterminate Then
                    If TypeOf e.Node.Tag Is Graph_Cls Then
                        ' The flag stays set while the children change, so their branch skips
                        ' Checkindeterminate until the loop ends.
                        checkingChecks = True
                        For Each ChildNode As TreeListNode In e.Node.Nodes
                            ChildNode.Checked = e.Node.Checked
                        Next
                        checkingChecks = False
                    Else
                        If TypeOf e.Node.Tag Is CGraphDataSeries Then DirectCast(e.Node.Tag, CGraphDataSeries).Display = e.Node.Checked
                        If Not checkingChecks Then Checkindeterminate()
                    End If

                End If
            End If
        End If
        ' Commits any value still being edited in the grid.
        grdMulti.PostEditor()

    End Sub
    ''' <summary>
    ''' Set only in the scenario branch above; true only while children are being set from their
    ''' parent.
    ''' </summary>
    Dim checkingChecks As Boolean
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Acts on series rows only: Checked and Unchecked set every row, and Indeterminate is used to
    ''' mean invert each row. Parent states are recounted afterwards.
    ''' </summary>
    Public Sub CheckAll(ByVal check As CheckState)
        Try


            For Each CurveNode As TreeListNode In grdMulti.Nodes
                For Each theNode As TreeListNode In CurveNode.Nodes

                    If check = CheckState.Checked Then
                        theNode.Checked = True
                    ElseIf check = CheckState.Unchecked Then
                        theNode.Checked = False
                    ElseIf check = CheckState.Indeterminate Then
                        theNode.Checked = Not (theNode.Checked)
                    End If
                Next

            Next
            Checkindeterminate()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets each scenario row from its children. No checked child gives Unchecked, no unchecked
    ''' child gives Checked, and a mix gives Indeterminate. Example: two of three checked gives
    ''' Indeterminate. A scenario with no series counts as none checked and becomes Unchecked.
    ''' </summary>
    Public Sub Checkindeterminate()


        Try
            For Each CurveNode As TreeListNode In grdMulti.Nodes
                Dim CntOn As Integer = 0
                Dim cntOff As Integer = 0
                For Each theNode As TreeListNode In CurveNode.Nodes
                    If theNode.Checked Then
                        CntOn += 1
                    Else
                        cntOff += 1
                    End If
                Next
                If CntOn = 0 Then
                    CurveNode.CheckState = CheckState.Unchecked
                ElseIf cntOff = 0 Then
                    CurveNode.CheckState = CheckState.Checked
                Else
                    CurveNode.CheckState = CheckState.Indeterminate

                End If

            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Checks or unchecks only the series rows marked "n" in col; other rows keep their state. An
    ''' indeterminate button state does nothing.
    ''' </summary>
    Friend Sub CheckTag(ByVal col As TreeListColumn, ByVal check As CheckState)
        If check = CheckState.Indeterminate Then Exit Sub
        Try
            For Each CurveNode As TreeListNode In grdMulti.Nodes
                For Each theNode As TreeListNode In CurveNode.Nodes

                    If theNode.GetValue(col) = "n" Then
                        If check = CheckState.Checked Then
                            theNode.Checked = True
                        Else
                            theNode.Checked = False
                        End If
                    End If

                Next

            Next
            Checkindeterminate()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub tbCheckALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCheckALL.Click
        Call CheckAll(CheckState.Checked)
    End Sub
    Private Sub tbCheckNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCheckNone.Click
        Call CheckAll(CheckState.Unchecked)
    End Sub
    Private Sub tbInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbInvert.Click
        ' CheckAll reads Indeterminate as an invert request.
        Call CheckAll(CheckState.Indeterminate)
    End Sub
    Private Sub tbCompo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCompo.Click
        Call CheckTag(clComp, tbCompo.CheckState)
    End Sub
    Private Sub tbSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSystem.Click
        Call CheckTag(clSystem, tbSystem.CheckState)
    End Sub
    Private Sub tbCorrected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCorrected.Click
        Call CheckTag(clCorrected, tbCorrected.CheckState)
    End Sub
    Private Sub tbIndividual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbIndividual.Click
        Call CheckTag(clPump, tbIndividual.CheckState)
    End Sub
    Private Sub tbFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFull.Click
        Call CheckTag(clFull, tbFull.CheckState)
    End Sub
    Private Sub tbAOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAOR.Click
        Call CheckTag(clAOR, tbAOR.CheckState)
    End Sub
    Private Sub tbPOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPOR.Click
        Call CheckTag(clPOR, tbPOR.CheckState)
    End Sub
    Private Sub tbEff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbEff.Click
        Call CheckTag(clEfficiency, tbEff.CheckState)
    End Sub


    ''' <summary>
    ''' Works like CheckTag but takes its column from the sender's Tag, which LoadAll set.
    ''' checkstate and tag are resolved through late binding on the sender.
    ''' </summary>
    Private Sub chk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAor.CheckedChanged, chkComposite.CheckedChanged, chkCorrected.CheckedChanged, chkFull.CheckedChanged, chkPor.CheckedChanged, chkPump.CheckedChanged, chkSystem.CheckedChanged, chkMin.CheckedChanged, chkComposite.CheckedChanged
        Dim check As CheckState = CType(sender.checkstate, CheckState)
        If check = CheckState.Indeterminate Then Exit Sub
        Try
            Dim ThisColumn As TreeListColumn = CType(sender.tag, TreeListColumn)

            For Each CurveNode As TreeListNode In grdMulti.Nodes
                For Each theNode As TreeListNode In CurveNode.Nodes

                    If theNode.GetValue(ThisColumn) = "n" Then
                        If check = CheckState.Checked Then
                            theNode.Checked = True
                        Else
                            theNode.Checked = False
                        End If
                    End If

                Next

            Next
            Checkindeterminate()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tbCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCollapse.Click
        For Each CurveNode As TreeListNode In grdMulti.Nodes
            CurveNode.Expanded = False
        Next
    End Sub

    Private Sub tbExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbExpand.Click
        For Each CurveNode As TreeListNode In grdMulti.Nodes
            CurveNode.Expanded = True
        Next
    End Sub
    ''' <summary>
    ''' Read by CreatePlotTypeImage; changing it needs a LoadAll to redraw the images.
    ''' </summary>
    Friend Property ShowColors As Boolean = True
    Private Sub tbShowColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbShowColors.Click
        ShowColors = tbShowColors.Checked
        ' Rebuilds the tree so every image is redrawn with the new setting.
        Call LoadAll()

    End Sub
    ''' <summary>
    ''' Writes the tree back into the model. Each series row copies its check into Display and its
    ''' sheet and cell text, trimmed (cell also upper-cased). The form's options are then stored on
    ''' the CGraphGroup selected in FORMMDI's graph list. Each half swallows its own exceptions, so
    ''' a failure in one does not stop the other.
    ''' </summary>
    Public Sub UpdateGraphs()

        ' Commits the grid's pending edit first so the values read below include it.
        grdMulti.PostEditor()

        Try
            For Each CurveNode As TreeListNode In grdMulti.Nodes
                For Each theNode As TreeListNode In CurveNode.Nodes
                    Dim theGraphSeries As CGraphDataSeries = CType(theNode.Tag, CGraphDataSeries)
                    theGraphSeries.Display = theNode.Checked
                    theGraphSeries.Sheet = theNode.GetValue(clSheet).ToString.Trim
                    theGraphSeries.Cell = theNode.GetValue(clCell).ToString.ToUpper.Trim
                Next
            Next
        Catch ex As Exception

        End Try

        Try
            DirectCast(FORMMDI.GraphList.lst_Current.SelectedNode.Tag, CGraphGroup).ShowHeaders = chkHeaders.Checked
            DirectCast(FORMMDI.GraphList.lst_Current.SelectedNode.Tag, CGraphGroup).ExcelPath = txtWorkbook.Text
            DirectCast(FORMMDI.GraphList.lst_Current.SelectedNode.Tag, CGraphGroup).ShowColorChecks = ShowColors
            DirectCast(FORMMDI.GraphList.lst_Current.SelectedNode.Tag, CGraphGroup).ShowScenarioFullPath = ShowScenarioFullPath
            DirectCast(FORMMDI.GraphList.lst_Current.SelectedNode.Tag, CGraphGroup).SortPlotsbyCurveType = SortPlotsbyCurveType

        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Returns OK so the caller can tell an applied close from the plain Close button.
    ''' </summary>
    Private Sub btn_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Apply.Click

        Call UpdateGraphs()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows the save dialog and, on OK, puts the chosen path into txtWorkbook. The path is read
    ''' from FORMMDI.CMDialogSave; the helper's return value only reports OK or cancel.
    ''' </summary>
    Public Function GetFileName() As Boolean
        Dim FileSuccess As Boolean = False
        Dim DlgTitle As String = "Save to Excel"
        Dim Filter As String = "Excel Workbook (*.xlsx)|*.xlsx|All (*.*)|*.*"
        Dim DefaultExt As String = ".xlsx"
        Dim DefaultFileName As String = "*.xlsx"
        Dim Res As DialogResult
        Res = Common_Mod.DisplaySaveFileDialog(DlgTitle, Filter, DefaultExt, DefaultFileName, Me, Nothing, True)

        If Res = System.Windows.Forms.DialogResult.OK Then
            txtWorkbook.Text = FORMMDI.CMDialogSave.FileName
            FileSuccess = True
        Else
            FileSuccess = False
        End If


        Return FileSuccess
    End Function


    Private Sub btnGetWorkbookName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetWorkbookName.Click
        GetFileName()
    End Sub

    ''' <summary>
    ''' DoEvents lets the label repaint while the long export loop runs on the UI thread.
    ''' </summary>
    Sub StatusMessage(ByVal txt As String)
        lblStatus.Text = txt
        My.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Converts a 1-based column number to letters in base 26 with no zero digit. Example: 28 gives
    ''' modulo 1 and "B", dividend CInt(27 / 26) = 1, then modulo 0 and "A", so "AB". Zero or less
    ''' returns an empty string.
    ''' </summary>
    Private Function GetExcelColumnName(columnNumber As Integer) As String
        Dim dividend As Integer = columnNumber
        Dim columnName As [String] = [String].Empty
        Dim modulo As Integer

        While dividend > 0
            modulo = (dividend - 1) Mod 26
            columnName = Convert.ToChar(65 + modulo).ToString() + columnName
            dividend = CInt((dividend - modulo) / 26)
        End While

        Return columnName
    End Function
    ''' <summary>
    ''' Inverse of GetExcelColumnName. The first letter is weighted by 26 to the power of (length -
    ''' 1), and the rest is added by recursion. Example: "AB" = 26 * 1 + 2 = 28, and "ABC" = 676 * 1
    ''' + 28 * 0 + GetExcelColumnNumber("BC") = 676 + 55 = 731.
    ''' </summary>
    Friend Function GetExcelColumnNumber(columnName As String) As Long
        Dim arr As Char() = columnName.ToUpper.ToCharArray()

        Return CLng(Math.Pow(26, arr.Length - 1)) * (Convert.ToInt32(arr(0)) - 64) + If(arr.Length > 2, GetExcelColumnNumber(columnName.Substring(1, columnName.Length - 1)), If(arr.Length = 2, Convert.ToInt32(arr(arr.Length - 1)) - 64, 0))


    End Function

    ''' <summary>
    ''' Writes the points of every checked series into the workbook named in txtWorkbook, opening it
    ''' if the file exists and creating a new one otherwise. Worksheets are looked up by the sheet
    ''' text of each row, are created when missing, and are cached in ht. An error on one series
    ''' skips just that series. An error outside that loop is shown to the user and returns False.
    ''' The Finally block saves and closes the workbook and releases the COM objects in every case.
    ''' </summary>
    Public Function Export() As Boolean

        'Doesn't include Multi-Y or HGL.

        Dim ht As New Hashtable
        Dim xlApp As New Excel.Application
        Dim OpenSuccess As Boolean = False
        Dim xlBooktarget As Excel.Workbook
        Dim xlSheet As Excel.Worksheet
        Dim sFileName As Object = txtWorkbook.Text

        Call StatusMessage("Opening/Creating Excel File...")

        Try
            Me.Cursor = Cursors.WaitCursor

            If System.IO.File.Exists(CType(sFileName, String)) Then
                xlBooktarget = xlApp.Workbooks.Open(CType(sFileName, String))
            Else
                xlBooktarget = xlApp.Workbooks.Add()
                ' Only a newly created workbook is marked here, so the Finally block uses SaveAs
                ' for it. An opened workbook is saved by Close(True) instead.
                OpenSuccess = True
            End If

            For Each CurveNode As TreeListNode In grdMulti.Nodes


                Dim TheGraph As Graph_Cls = DirectCast(CurveNode.Tag, Graph_Cls)
                For Each TheNode As TreeListNode In CurveNode.Nodes
                    If TheNode.Checked Then
                        Try
                            '5) Locate row and column and store values apprpriaietly





                            Dim ExcelSheetName As String = CType(TheNode.GetValue(clSheet), String)
                            Dim ExcelCell As String = CType(TheNode.GetValue(clCell), String)

                            Call StatusMessage("Opening/Creating Worksheet: " & ExcelSheetName & "...")
                            ' The cache avoids scanning Sheets again when later series use the
                            ' same sheet name, and it also reuses sheets this export created.
                            If ht.Contains(ExcelSheetName) Then
                                xlSheet = CType(ht(ExcelSheetName), Excel.Worksheet)
                            Else

                                ' A series that failed after its lookup left xlSheet set; clear it.
                                xlSheet = Nothing
                                For Each sheet As Excel.Worksheet In xlBooktarget.Sheets
                                    If sheet.Name = ExcelSheetName Then
                                        xlSheet = sheet
                                    End If
                                Next
                                If xlSheet Is Nothing Then
                                    xlSheet = DirectCast(xlBooktarget.Worksheets.Add(), Microsoft.Office.Interop.Excel.Worksheet)
                                    xlSheet.Name = (ExcelSheetName)
                                End If
                                ht.Add(ExcelSheetName, xlSheet)
                            End If
                            '6) with cell location output X and Y values for every point of the graph


                            Call StatusMessage("Setting Values: " & ExcelSheetName & ", " & ExcelCell & "...")
                            Dim ThisGraphSeries As CGraphDataSeries = DirectCast(TheNode.Tag, CGraphDataSeries)
                            Dim c As Integer
                            Dim r As Integer
                            ' The cell text is resolved by Excel, so any address Range accepts
                            ' works. A blank or invalid cell throws, and only this series is
                            ' skipped.
                            c = xlSheet.Range(ExcelCell).Column
                            r = xlSheet.Range(ExcelCell).Row

                            ' With headers, three rows come before the data: the scenario path,
                            ' the legend text, then the X and Y axis labels in columns c and c +
                            ' 1. Example: start A1 puts the data from A4.
                            If chkHeaders.Checked Then
                                xlSheet.Range(xlSheet.Cells(r, c), xlSheet.Cells(r, c)).Value2 = TheGraph.ScenarioData.ScenarioFullPath
                                r += 1
                                xlSheet.Range(xlSheet.Cells(r, c), xlSheet.Cells(r, c)).Value2 = ThisGraphSeries.LegendText
                                r += 1
                                xlSheet.Range(xlSheet.Cells(r, c), xlSheet.Cells(r, c)).Value2 = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO,
                                                                                                  Junction_Mod.FlowParameterText(TheGraph.FlowType, Nothing)) & " (" & TheGraph.XUnits & ")"
                                xlSheet.Range(xlSheet.Cells(r, c + 1), xlSheet.Cells(r, c + 1)).Value2 = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO,
                                                    Junction_Mod.PressureParameterText(TheGraph.PressureType, 2, Nothing)) & " (" & TheGraph.YUnits & ")"
                                r += 1
                            End If


                            ' The data block spans Points.Count rows and two columns from (r, c),
                            ' and it is filled in one assignment from GetPointArray.
                            xlSheet.Range(xlSheet.Cells(r, c), xlSheet.Cells(r + ThisGraphSeries.Points.Count - 1, c + 1)).Value2 = ThisGraphSeries.GetPointArray()

                            xlSheet = Nothing

                        Catch ex As Exception

                        End Try
                    End If
                Next
            Next

            Call StatusMessage("Export Succeded")
            Return True

        Catch ex As Exception
            Call ShowMessage(ex, Me)
            Call StatusMessage("Export Failed")
            Return False
        Finally

            Try
                If OpenSuccess Then
                    ' The new workbook is saved in xlsx (Open XML) format under the chosen path.
                    Call xlBooktarget.SaveAs(CType(sFileName, String), Microsoft.Office.Interop.Excel.XlFileFormat.xlOpenXMLWorkbook)
                End If
            Catch ex As Exception
                Call ShowMessage(ex, Me)
            End Try


            ' Close(True) saves changes, so an opened workbook keeps the values written above.
            Call xlBooktarget.Close(True)
            Call xlApp.Quit()

            Call ReleaseObject(xlSheet)
            Call ReleaseObject(xlBooktarget)
            Call ReleaseObject(xlApp)
            Me.Cursor = Cursors.Default
        End Try


    End Function

    ''' <summary>
    ''' Calls ReleaseComObject until the runtime reference count reaches zero, then forces a
    ''' collection so Excel can exit. Any error, including one on a Nothing argument, is swallowed.
    ''' </summary>
    Private Sub ReleaseObject(obj As Object)
        Try
            Dim res As Integer
            Do
                res = System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            Loop While res > 0
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub mnuGenerateExcel_Click(sender As Object, e As EventArgs) Handles mnuGenerateExcel.Click
        ' The same folder test that tints txtWorkbook guards the export. A missing folder only
        ' shows a message and leaves the form open.
        If System.IO.Directory.Exists(GetFolderPathOnly(txtWorkbook.Text)) Then
            Call UpdateGraphs()
            Export()
            ' Collecting and waiting for finalizers after Export helps release any remaining Excel
            ' COM references before the message is shown.
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()
            Call ShowMessage("Export Complete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Me.Close()
        Else
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("Excel Folder Does Not Exist:")
            sb.AppendLine()
            sb.AppendLine(GetFolderPathOnly(txtWorkbook.Text))

            Call ShowMessage(sb.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
        End If

    End Sub

    Private Sub mnuGenerate_Click(sender As Object, e As EventArgs) Handles mnuGenerate.Click
        UpdateGraphs()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub mnuGenerateReset_Click(sender As System.Object, e As System.EventArgs) Handles mnuGenResetFormat.Click
        Me.UpdateGraphs()
        ' Yes rather than OK, so a caller reading DialogResult can tell this choice from plain
        ' Generate.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub mnuGenerateAndExcel_Click(sender As Object, e As EventArgs) Handles mnuGenerateAndExcel.Click
        UpdateGraphs()
        ' Unlike mnuGenerateExcel, this path does not check that the workbook folder exists first;
        ' Export reports its own errors.
        Export()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        Call ShowMessage("Operations Complete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub



    ''' <summary>
    ''' Chooses whether LoadAll captions scenario rows with the full path or only the scenario name.
    ''' </summary>
    Friend Property ShowScenarioFullPath As Boolean = True

    Private Sub tbShowScenarioFullPath_Click(sender As Object, e As EventArgs) Handles tbShowScenarioFullPath.Click
        ShowScenarioFullPath = tbShowScenarioFullPath.Checked
        Call LoadAll()
    End Sub

    Private Sub ToolStripButton1_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("This action will reset the Multi-scenario Graph Settings to the default values.")
        sb.AppendLine()
        sb.AppendLine("Do you want to proceed?")
        ' Nothing changes unless the user answers Yes.
        If Common_Mod.ShowMessage(sb.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me) = DialogResult.Yes Then
            Dim theContainer As CGraphGroup = CType(FORMMDI.GraphList.lst_Current.SelectedNode.Tag, CGraphGroup)
            theContainer.Format.SetProperties("")
            For Each CurveNode As TreeListNode In grdMulti.Nodes
                CurveNode.CheckAll()
            Next
            SetSheetValues("Sheet1")
            SetCellValues("A1")
            ' The toolbar states and the properties are both reset, because LoadAll reads only the
            ' properties.
            tbShowColors.Checked = False
            ShowColors = False
            tbShowScenarioFullPath.Checked = True
            ShowScenarioFullPath = True
            chkHeaders.Checked = True
            chkSingleXColumn.Checked = False
            tbSortPlotsByCurveType.Checked = False
            ' Runs last so the rebuilt rows use the restored ShowColors and ShowScenarioFullPath.
            LoadAll()
        End If
    End Sub

    ''' <summary>
    ''' Tints the box when the folder part of the path does not exist. This is the same test
    ''' mnuGenerateExcel uses before exporting.
    ''' </summary>
    Private Sub txtWorkbook_TextChanged(sender As Object, e As EventArgs) Handles txtWorkbook.TextChanged
        If System.IO.Directory.Exists(GetFolderPathOnly(txtWorkbook.Text)) Then
            txtWorkbook.BackColor = SystemColors.Control
        Else
            txtWorkbook.BackColor = Color.MistyRose
        End If
    End Sub

    ''' <summary>
    ''' Only stored on the CGraphGroup by UpdateGraphs; nothing else in this form reads it.
    ''' </summary>
    Friend Property SortPlotsbyCurveType As Boolean = True

    Private Sub tbSortPlotsByCurveType_Click(sender As Object, e As EventArgs) Handles tbSortPlotsByCurveType.Click
        SortPlotsbyCurveType = tbSortPlotsByCurveType.Checked
    End Sub
End Class
