' Handles mouse and keyboard events for the output form's pipe grids, force summary grid, general
' output list and warnings tree. Most grid double-click handlers branch on the cell hit at
' mouse-down. The top-left corner toggles the whole grid between collapsed and expanded. A row
' header opens the workspace data-review window for the pipe stored in that row's RowData. A
' column header opens ChangeUnits_Form for the output parameter in that column. Column drags pass
' a grid's parameter count and display-order array to ReorderOutputColumns, and the MouseUp and
' BeforeCollapse handlers all write the shared form field PipeTopShow.
#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraTreeList
#End Region

Partial Friend Class Output_Form
    Inherits Form

#Region "Pipe Heat Transfer Outputs"
    ''' <summary>
    ''' Only this grid acts on a double-click in a data cell, where it opens a modal results diagram
    ''' for that row's pipe. Its column headers are shifted by ShowResultsDiagCol before the
    ''' parameter lookup, so grid columns and parameter columns can differ by that offset.
    ''' </summary>
    Private Sub GRD_PipeHeatTransfer_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles GRD_PipeHeatTransfer.DoubleClick
        Dim Row As Integer, Col As Integer, OutputParameterIndex As Integer, PipeIndex As Integer, ColOffset As Integer

        With GRD_PipeHeatTransfer
            ' A negative row or column means the mouse-down fell outside the cells. Exiting here
            ' keeps such hits out of every branch below, since those branches test only for zero
            ' and positive values.
            If (.MouseDownRow < 0) Or (.MouseDownCol < 0) Then Exit Sub
            ' The offset is subtracted from the grid column to get the parameter column. For
            ' example, with an offset of 1, a double-click on header column 3 looks up parameter
            ' column 2.
            ColOffset = ComponentData.OutputData.ShowResultsDiagCol
            If (.MouseDownRow > 0) And (.MouseDownCol > 0) Then
                'cell click, display results diagram
                PipeIndex = .RowData(.MouseDownRow)
                ' Rows whose RowData is zero or negative carry no pipe index, so nothing is opened
                ' for them.
                If PipeIndex <= 0 Then Exit Sub
                Dim ResultsDiagram As New ResultsDiagram_Form
                ' The diagram is set up for the pipe before it is shown, and ShowDialog blocks
                ' this handler until the diagram closes.
                ResultsDiagram.SetupPipeHeatTransfer(PipeIndex)
                ResultsDiagram.ShowDialog(FORMOutput)
            ElseIf (.MouseDownRow = 0) And (.MouseDownCol = 0) Then
                ' GridCollapsed records the current state and is flipped right after each call, so
                ' the next corner double-click does the opposite.
                If .GridCollapsed Then
                    CommonControls.ExpandEntireGrid(GRD_PipeHeatTransfer)
                    .GridCollapsed = False
                Else
                    CommonControls.CollapseEntireGrid(GRD_PipeHeatTransfer)
                    .GridCollapsed = True
                End If
                ' Leaves the corner cell selected after the toggle.
                .Select(0, 0)
            ElseIf (.MouseDownRow > 0) And (.MouseDownCol = 0) Then
                'row header click, display data view
                Row = .MouseDownRow : Col = .MouseDownCol
                PipeIndex = .RowData(Row)
                If PipeIndex > 0 Then
                    ' The workspace's junction index is cleared and its pipe index is set before
                    ' OpenSpecWindow is called for data review.
                    With FORMWorkspace
                        .WorkspaceJctIndex = 0 : .WorkspacePipeIndex = PipeIndex
                    End With
                    Dim dat1 As Single = -1
                    Dim dat2 As Single = -1
                    Workspace_Mod.OpenSpecWindow(dat1, dat2,
                                  GlobalDeclarations.specwinUsageEnum.specwinUsageDataReview)
                End If
            ElseIf (.MouseDownRow = 0) And (.MouseDownCol > 0) Then
                'column header
                Col = .MouseDownCol
                ' With an offset of 1, header column 1 maps to parameter column 0, which holds no
                ' parameter, so the handler exits before the lookup.
                If (Col = 1) And (ColOffset = 1) Then Exit Sub
                ' GetOutputParameterIndex returns -1 when the column has no parameter, and the
                ' next line stops on that value.
                OutputParameterIndex = GetOutputParameterIndex(ComponentData.objtypesEnum.objtypePipeHTOutput, Col - ColOffset)
                If OutputParameterIndex = -1 Then Exit Sub

                ' The dialog receives the grid's type code, whether the parameter uses units, its
                ' display-order slot, the parameter index, the current pipe tab and the grid
                ' column. ChangeColumn keeps the raw grid column, while the display-order lookup
                ' uses the offset column.
                Dim ChangeUnits As New ChangeUnits_Form
                With ChangeUnits
                    .ObjType = 30
                    .UsesUnits = ComponentData.PipeHTOutputParams(OutputParameterIndex).UsesUnits
                    .DisplayOrderIndex = Output_Mod.GetDisplayIndexFromColumn(ComponentData.OutputData.NumPipeHTParamsUsed,
                                                                              ComponentData.OutputData.DisplayOrderPipeHT, Col - ColOffset)
                    .OutputParameter = OutputParameterIndex
                    .LocalTabIndex = TAB_PipeOutput.SelectedIndex
                    .ChangeColumn = Col
                End With
                ' Moves the grid's current row to the header row before the modal dialog opens.
                .Row = 0
                ChangeUnits.ShowDialog(Me)
            End If
        End With
    End Sub
#End Region

#Region "Pipe Internal Outputs"
    ''' <summary>
    ''' Same dispatch as the other pipe grids, with no column offset and no early exit. A negative
    ''' row or column matches none of the four branches, so such hits do nothing.
    ''' </summary>
    Private Sub GRD_PipeInternal_DoubleClick(sender As Object, e As EventArgs) Handles GRD_PipeInternal.DoubleClick
        Dim Row As Integer, Col As Integer

        With GRD_PipeInternal
            ' The empty branch makes a double-click on a data cell do nothing.
            If (.MouseDownRow > 0) And (.MouseDownCol > 0) Then  'do nothing
            ElseIf (.MouseDownRow = 0) And (.MouseDownCol = 0) Then
                If .GridCollapsed Then
                    CommonControls.ExpandEntireGrid(GRD_PipeInternal)
                    .GridCollapsed = False
                Else
                    CommonControls.CollapseEntireGrid(GRD_PipeInternal)
                    .GridCollapsed = True
                End If
                .Select(0, 0)
            ElseIf (.MouseDownRow > 0) And (.MouseDownCol = 0) Then
                'row header click, display data view
                Row = .MouseDownRow : Col = .MouseDownCol
                Dim PipeIndex As Integer = .RowData(Row)
                If PipeIndex > 0 Then
                    With FORMWorkspace
                        .WorkspaceJctIndex = 0 : .WorkspacePipeIndex = PipeIndex
                    End With
                    Dim dat1 As Single = -1
                    Dim dat2 As Single = -1
                    Workspace_Mod.OpenSpecWindow(dat1, dat2,
                                  GlobalDeclarations.specwinUsageEnum.specwinUsageDataReview)
                End If
            ElseIf (.MouseDownRow = 0) And (.MouseDownCol > 0) Then
                'column header
                Col = .MouseDownCol
                Dim OutputParameterIndex As Integer = GetOutputParameterIndex(ComponentData.objtypesEnum.objtypePipeInternal, Col)
                If OutputParameterIndex = -1 Then Exit Sub

                Dim ChangeUnits As New ChangeUnits_Form
                With ChangeUnits
                    .ObjType = 11
                    .UsesUnits = ComponentData.PipeInternalParams(OutputParameterIndex).UsesUnits
                    .DisplayOrderIndex = Output_Mod.GetDisplayIndexFromColumn(ComponentData.OutputData.NumPipeInternalParamsUsed,
                                                                              ComponentData.OutputData.DisplayOrderPipeInternal, Col)
                    .OutputParameter = OutputParameterIndex
                    .LocalTabIndex = TAB_PipeOutput.SelectedIndex
                    .ChangeColumn = Col
                End With
                .Row = 0
                ChangeUnits.ShowDialog(Me)
            End If
        End With
    End Sub

    ''' <summary>
    ''' PipeTopShow takes the Y position of every mouse-up. On a right-button release over a row
    ''' header, the shared Workspace_Mod tooltip is hidden.
    ''' </summary>
    Private Sub GRD_PipeInternal_MouseUp(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeInternal.MouseUp
        PipeTopShow = eventArgs.Y
        If (GRD_PipeInternal.MouseDownCol = 0) And (GRD_PipeInternal.MouseDownRow > 0) Then
            If (eventArgs.Button = MouseButtons.Right) Then Workspace_Mod.globalToolTip.Hide()
        End If
    End Sub
#End Region

#Region "Pipe Opt Outputs"
    ''' <summary>
    ''' After the user drops column Col at Position, the grid, the count of optimization parameters
    ''' in use and their display order are passed to ReorderOutputColumns with its last flag set to
    ''' False.
    ''' </summary>
    Private Sub GRD_PipeOptOutput_AfterDragColumn(eventSender As Object, eventArgs As DragRowColEventArgs) Handles GRD_PipeOptOutput.AfterDragColumn
        Dim Col As Integer = eventArgs.Col
        Dim Position As Integer = eventArgs.Position
        Dim Grid As RENVEVIAGrid = eventSender
        Dim NumColumns As Integer = OutputData.NumPipeOptParamsUsed
        Dim ColumnOrder(NumColumns) As OutputDisplayStruct : ColumnOrder = OutputData.DisplayOrderPipeOpt
        ReorderOutputColumns(Grid, Col, Position, NumColumns, ColumnOrder, False)
    End Sub
    ''' <summary>
    ''' This grid has no corner toggle. A double-click at row 0, column 0 matches no branch and does
    ''' nothing, and so does a negative row or column.
    ''' </summary>
    Private Sub GRD_PipeOptOutput_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles GRD_PipeOptOutput.DoubleClick
        Dim Row As Integer, Col As Integer
        With GRD_PipeOptOutput
            If (.MouseDownRow > 0) And (.MouseDownCol > 0) Then  'do nothing
            ElseIf (.MouseDownRow > 0) And (.MouseDownCol = 0) Then
                'row header click, display data view
                Row = .MouseDownRow : Col = .MouseDownCol
                Dim PipeIndex As Integer = .RowData(Row)
                If PipeIndex > 0 Then
                    With FORMWorkspace
                        .WorkspaceJctIndex = 0 : .WorkspacePipeIndex = PipeIndex
                    End With
                    Dim dat1 As Single = -1
                    Dim dat2 As Single = -1
                    Workspace_Mod.OpenSpecWindow(dat1, dat2,
                                  GlobalDeclarations.specwinUsageEnum.specwinUsageDataReview)
                End If
            ElseIf (.MouseDownRow = 0) And (.MouseDownCol > 0) Then
                'column header
                Row = .MouseDownRow : Col = .MouseDownCol
                If Col = 0 Then Exit Sub
                ' A column with no optimization parameter gives -1, which ends the handler on the
                ' next line.
                Dim OutputParameterIndex As Integer = GetOutputParameterIndex(ComponentData.objtypesEnum.objtypePipeOptOutput, Col)
                If OutputParameterIndex = -1 Then Exit Sub
                Dim ChangeUnits As New ChangeUnits_Form
                With ChangeUnits
                    .ObjType = 12
                    .UsesUnits = ComponentData.PipeOptOutputParams(OutputParameterIndex).UsesUnits
                    .DisplayOrderIndex = Output_Mod.GetDisplayIndexFromColumn(ComponentData.OutputData.NumPipeOptParamsUsed,
                                                                              ComponentData.OutputData.DisplayOrderPipeOpt, Col)
                    .OutputParameter = OutputParameterIndex
                    .LocalTabIndex = TAB_PipeOutput.SelectedIndex
                    .ChangeColumn = Col
                End With
                ' Moves the current row to the header row before the units dialog opens, as the
                ' other grids do.
                .Row = 0
                ChangeUnits.ShowDialog(Me)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same mouse-up handling as the other pipe grids. It writes the same PipeTopShow field, so the
    ''' last grid released sets its value.
    ''' </summary>
    Private Sub GRD_PipeOptOutput_MouseUp(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeOptOutput.MouseUp
        PipeTopShow = eventArgs.Y
        If (GRD_PipeOptOutput.MouseDownCol = 0) And (GRD_PipeOptOutput.MouseDownRow > 0) Then
            If (eventArgs.Button = MouseButtons.Right) Then Workspace_Mod.globalToolTip.Hide()
        End If
    End Sub
#End Region

#Region "Pipe Outputs"
    ''' <summary>
    ''' Same reordering path as the optimization grid, using the count and display order of the main
    ''' pipe parameters.
    ''' </summary>
    Private Sub GRD_PipeOutput_AfterDragColumn(eventSender As Object, eventArgs As DragRowColEventArgs) Handles GRD_PipeOutput.AfterDragColumn
        Dim Col As Integer = eventArgs.Col
        Dim Position As Integer = eventArgs.Position
        Dim Grid As RENVEVIAGrid = eventSender
        Dim NumColumns As Integer = OutputData.NumPipeParamsUsed
        Dim ColumnOrder(NumColumns) As OutputDisplayStruct : ColumnOrder = OutputData.DisplayOrderPipe
        ReorderOutputColumns(Grid, Col, Position, NumColumns, ColumnOrder, False)
    End Sub


    ''' <summary>
    ''' Before rows collapse, PipeTopShow is reset to 0 and the current column is moved to 0.
    ''' </summary>
    Private Sub GRD_PipeOutput_BeforeCollapse(eventSender As Object, eventArgs As RowColEventArgs) Handles GRD_PipeOutput.BeforeCollapse
        PipeTopShow = 0 : GRD_PipeOutput.Col = 0
    End Sub

    Private Sub GRD_PipeOutput_DataBindingComplete(sender As Object, e As EventArgs) Handles GRD_PipeOutput.DataBindingComplete

    End Sub

    ''' <summary>
    ''' The main pipe grid adds a diagnostic query to the corner double-click when not in EXE_Mode.
    ''' That query is followed by the usual collapse toggle. Every hit that is not a data cell, the
    ''' corner or a row header falls to the final branch.
    ''' </summary>
    Private Sub GRD_PipeOutput_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles GRD_PipeOutput.DoubleClick
        Dim Row As Integer, Col As Integer
        With GRD_PipeOutput
            If (.MouseDownRow > 0) And (.MouseDownCol > 0) Then  'do nothing
            ElseIf (.MouseDownRow = 0) And (.MouseDownCol = 0) Then
                ' In this mode two prompts ask for a pipe number and a parameter number, and one
                ' computed value is shown. Cancelling either prompt exits before the collapse
                ' toggle runs.
                If (Not GlobalDeclarations.EXE_Mode) Then
                    Dim genTextBoxForm As New General_Textbox_Form
                    genTextBoxForm.LBL_Header.Text = "Enter Pipe Number"
                    genTextBoxForm.ShowDialog()
                    ' The dialog result is read after ShowDialog returns. Any result other than
                    ' Cancel continues with the text typed into TXT_Name.
                    If genTextBoxForm.DialogResult = DialogResult.Cancel Then Exit Sub

                    'use the name to parse the tag
                    Dim NewPipeIndex As Integer = Workspace_Mod.PipeIndexFromTag(CommonNumbers.CInteger(genTextBoxForm.TXT_Name.Text, False))
                    ' The typed number is parsed with CInteger and mapped through
                    ' PipeIndexFromTag. Any result outside 1 to MaxPipeIndex ends the handler
                    ' without a message.
                    If (NewPipeIndex <= 0) Or (NewPipeIndex > GlobalDeclarations.MaxPipeIndex) Then Exit Sub

                    Dim genTextBoxForm2 As New General_Textbox_Form
                    genTextBoxForm2.LBL_Header.Text = "Enter Pipe Output Parameter Number"
                    genTextBoxForm2.ShowDialog()
                    If genTextBoxForm2.DialogResult = DialogResult.Cancel Then Exit Sub

                    ' The typed parameter number is taken as a PipeOutputParameters value as it
                    ' stands, with no range check in this handler.
                    Dim OuputParameter As GlobalDeclarations.PipeOutputParameters = CommonNumbers.CInteger(genTextBoxForm2.TXT_Name.Text, False)
                    ' The array is sized 0 to MaxPipeIndex so it can be indexed by pipe index. The
                    ' value shown later is read at NewPipeIndex.
                    Dim VARIABLE_POINTER(GlobalDeclarations.MaxPipeIndex) As Double

                    Dim Units As String = ""
                    ' Units are chosen here only for a few parameter ranges. Parameters 1 to 3 use
                    ' PreferredUnits(4), 8 to 10 use PreferredUnits(6), and 24 to 25 use "psi/ft".
                    ' Every other number, including 65 to 67 and 99 to 101, keeps an empty string.
                    ' For example, parameter 9 picks PreferredUnits(6).
                    Select Case OuputParameter
                        Case 1 To 3
                            Units = ParameterData.PreferredUnits(4)
                        Case 8 To 10
                            Units = ParameterData.PreferredUnits(6)
                        Case 24 To 25
                            Units = "psi/ft"
                        Case 65 To 67
                        Case 99 To 101
                    End Select

                    ' The parameter goes through an Integer variable for the call. Its value after
                    ' the call is copied back, so the header lookup below uses whatever
                    ' GetPipeOutputVars leaves in it.
                    Dim ReturnOutputParameter As Integer = OuputParameter
                    Dim BlankArray As Boolean = False, ForceOutput As Boolean = True
                    ' This call gets the array, the parameter, the chosen units and the pipe
                    ' index, with BlankArray False, ForceOutput True, -1 and False as its
                    ' remaining arguments.
                    GetPipeOutputVars(VARIABLE_POINTER, ReturnOutputParameter, Units, NewPipeIndex, BlankArray, ForceOutput, -1, False)
                    OuputParameter = ReturnOutputParameter

                    ' The message joins the pipe's number and name, the parameter header without
                    ' units, the value at NewPipeIndex and Units. When Units is empty, the line
                    ' ends in a space.
                    MsgBox("Pipe " & GlobalDeclarations.PipeObj(NewPipeIndex).NumberAndName(True, 1, False) & " " & ComponentData.PipeOutputParams(OuputParameter).HeaderNoUnits _
                   & " = " & VARIABLE_POINTER(NewPipeIndex).ToString & " " & Units)
                End If

                ' The collapse toggle runs in both modes, and in this mode it comes after the
                ' query completes.
                If .GridCollapsed Then
                    CommonControls.ExpandEntireGrid(GRD_PipeOutput)
                    .GridCollapsed = False
                Else
                    CommonControls.CollapseEntireGrid(GRD_PipeOutput)
                    .GridCollapsed = True
                End If
                .Select(0, 0)
            ElseIf (.MouseDownRow > 0) And (.MouseDownCol = 0) Then
                'row header click, display data view
                Row = .MouseDownRow : Col = .MouseDownCol
                Dim PipeIndex As Integer = .RowData(Row)
                If PipeIndex > 0 Then
                    With FORMWorkspace
                        .WorkspaceJctIndex = 0 : .WorkspacePipeIndex = PipeIndex
                    End With
                    Dim dat1 As Single = -1
                    Dim dat2 As Single = -1
                    Workspace_Mod.OpenSpecWindow(dat1, dat2,
                                  GlobalDeclarations.specwinUsageEnum.specwinUsageDataReview)
                End If
            Else
                ' Any other hit, including a column header, goes to the units dialog. Column 0, hits
                ' outside the rows and columns without a parameter exit first.
                Row = .MouseDownRow : Col = .MouseDownCol
                If (Col = 0) Or (Row < 0) Then Exit Sub
                ' The main pipe parameters are looked up with objtypePipe. A column with no
                ' parameter gives -1 and exits silently.
                Dim OutputParameterIndex As Integer = GetOutputParameterIndex(ComponentData.objtypesEnum.objtypePipe, Col)
                If OutputParameterIndex = -1 Then Exit Sub
                Dim ChangeUnits As New ChangeUnits_Form
                With ChangeUnits
                    .ObjType = 2
                    .UsesUnits = ComponentData.PipeOutputParams(OutputParameterIndex).UsesUnits
                    .DisplayOrderIndex = Output_Mod.GetDisplayIndexFromColumn(ComponentData.OutputData.NumPipeParamsUsed,
                                                                              ComponentData.OutputData.DisplayOrderPipe, Col)
                    .OutputParameter = OutputParameterIndex
                    .LocalTabIndex = TAB_PipeOutput.SelectedIndex
                    .ChangeColumn = Col
                End With
                .Row = 0
                ChangeUnits.ShowDialog(Me)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Same mouse-up handling as the other pipe grids, including the write to PipeTopShow.
    ''' </summary>
    Private Sub GRD_PipeOutput_MouseUp(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeOutput.MouseUp
        PipeTopShow = eventArgs.Y
        If (GRD_PipeOutput.MouseDownCol = 0) And (GRD_PipeOutput.MouseDownRow > 0) Then
            If (eventArgs.Button = MouseButtons.Right) Then Workspace_Mod.globalToolTip.Hide()
        End If
    End Sub
#End Region

#Region "Pipe Max Min"

    Private Sub GRD_TransientPipeMaxMin_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles GRD_TransientPipeMaxMin.DoubleClick

    End Sub
    ''' <summary>
    ''' The max/min grid does nothing on double-click, but its mouse-up still updates PipeTopShow
    ''' and hides the tooltip after a right-click on a row header.
    ''' </summary>
    Private Sub GRD_TransientPipeMaxMin_MouseUp(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientPipeMaxMin.MouseUp
        PipeTopShow = eventArgs.Y
        If (GRD_TransientPipeMaxMin.MouseDownCol = 0) And (GRD_TransientPipeMaxMin.MouseDownRow > 0) Then
            If (eventArgs.Button = MouseButtons.Right) Then Workspace_Mod.globalToolTip.Hide()
        End If
    End Sub
#End Region

#Region "Pipe Transient Outputs"
    ''' <summary>
    ''' Same reordering path, using the transient parameter count and the transient display order.
    ''' </summary>
    Private Sub GRD_TransientPipeOutput_AfterDragColumn(eventSender As Object, EventArgs As DragRowColEventArgs) Handles GRD_TransientPipeOutput.AfterDragColumn
        Dim Col As Integer = EventArgs.Col
        Dim Position As Integer = EventArgs.Position
        Dim Grid As RENVEVIAGrid = eventSender
        Dim NumColumns As Integer = OutputData.NumPipeTransParamsUsed
        Dim ColumnOrder(NumColumns) As OutputDisplayStruct : ColumnOrder = OutputData.DisplayOrderPipeTrans
        ReorderOutputColumns(Grid, Col, Position, NumColumns, ColumnOrder, False)
    End Sub
    ''' <summary>
    ''' Same reset as the main pipe grid before its rows collapse.
    ''' </summary>
    Private Sub GRD_TransientPipeOutput_BeforeCollapse(eventSender As Object, eventArgs As RowColEventArgs) Handles GRD_TransientPipeOutput.BeforeCollapse
        PipeTopShow = 0 : GRD_TransientPipeOutput.Col = 0
    End Sub
    ''' <summary>
    ''' The final branch here does not exclude column 0 the way the main pipe grid does. Column 0
    ''' with row 0 is already taken by the corner branch, though, so a header hit at column 0 never
    ''' gets here.
    ''' </summary>
    Private Sub GRD_TransientPipeOutput_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles GRD_TransientPipeOutput.DoubleClick
        Dim Row As Integer, Col As Integer
        With GRD_TransientPipeOutput
            If (.MouseDownRow > 0) And (.MouseDownCol > 0) Then  'do nothing
            ElseIf (.MouseDownRow = 0) And (.MouseDownCol = 0) Then
                If .GridCollapsed Then
                    CommonControls.ExpandEntireGrid(GRD_TransientPipeOutput)
                    .GridCollapsed = False
                Else
                    CommonControls.CollapseEntireGrid(GRD_TransientPipeOutput)
                    .GridCollapsed = True
                End If
                .Select(0, 0)
            ElseIf (.MouseDownRow > 0) And (.MouseDownCol = 0) Then
                'row header click, display data view
                Row = .MouseDownRow : Col = .MouseDownCol
                Dim PipeIndex As Integer = .RowData(Row)
                If PipeIndex > 0 Then
                    With FORMWorkspace
                        .WorkspaceJctIndex = 0 : .WorkspacePipeIndex = PipeIndex
                    End With
                    Dim dat1 As Single = -1
                    Dim dat2 As Single = -1
                    Workspace_Mod.OpenSpecWindow(dat1, dat2,
                                  GlobalDeclarations.specwinUsageEnum.specwinUsageDataReview)
                End If
            Else
                ' Every hit not handled above, except one outside the rows, is treated as a column
                ' header. A column with no parameter exits through the -1 check.
                Row = .MouseDownRow : Col = .MouseDownCol
                ' Only hits above the rows are stopped here. Negative columns go on to the
                ' parameter lookup.
                If Row < 0 Then Exit Sub
                Dim OutputParameterIndex As Integer = GetOutputParameterIndex(ComponentData.objtypesEnum.objtypePipeTransient, Col)
                If OutputParameterIndex = -1 Then Exit Sub
                Dim ChangeUnits As New ChangeUnits_Form
                With ChangeUnits
                    .ObjType = 31
                    .UsesUnits = ComponentData.PipeTransOutputParams(OutputParameterIndex).UsesUnits
                    .OutputParameter = OutputParameterIndex
                    .DisplayOrderIndex = Output_Mod.GetDisplayIndexFromColumn(ComponentData.OutputData.NumPipeTransParamsUsed,
                                                                              ComponentData.OutputData.DisplayOrderPipeTrans, Col)
                    .LocalTabIndex = TAB_PipeOutput.SelectedIndex
                    .ChangeColumn = Col
                End With
                ' Same header-row reset as the other grids, written here with the grid's full
                ' name.
                GRD_TransientPipeOutput.Row = 0
                ChangeUnits.ShowDialog(Me)
            End If
        End With

    End Sub

    Private Sub GRD_TransientPipeOutput_MouseUp(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientPipeOutput.MouseUp
        PipeTopShow = eventArgs.Y
        If (GRD_TransientPipeOutput.MouseDownCol = 0) And (GRD_TransientPipeOutput.MouseDownRow > 0) Then
            If (eventArgs.Button = MouseButtons.Right) Then Workspace_Mod.globalToolTip.Hide()
        End If
    End Sub
#End Region

#Region "Forces Summary"

    ''' <summary>
    ''' The force summary grid toggles collapse from the corner and opens the units dialog from a
    ''' header column. A row-header double-click ends the handler without opening a data view.
    ''' </summary>
    Private Sub GRD_ForceSummary_DoubleClick(sender As Object, e As EventArgs) Handles GRD_ForceSummary.DoubleClick
        Dim Row As Integer, Col As Integer, OutputParameter As Integer
        With GRD_ForceSummary
            If (.MouseDownRow > 0 And .MouseDownCol > 0) Then  'do nothing
            ElseIf (.MouseDownRow = 0 And .MouseDownCol = 0) Then
                'expand or collapse entire grid
                If .GridCollapsed Then
                    CommonControls.ExpandEntireGrid(GRD_ForceSummary)
                    .GridCollapsed = False
                Else
                    CommonControls.CollapseEntireGrid(GRD_ForceSummary)
                    .GridCollapsed = True
                End If
                .Select(0, 0)
            ElseIf (.MouseDownRow > 0) And (.MouseDownCol = 0) Then
                ' Row headers in this grid open nothing.
                Exit Sub

            Else
                Row = .MouseDownRow : Col = .MouseDownCol
                ' Column 0 and hits above the rows end the handler before the lookup.
                If (Col = 0) Or (Row < 0) Then Exit Sub
                OutputParameter = GetOutputParameterIndex(ComponentData.objtypesEnum.objtypeForceSet, Col)
                ' Here -1 leads to an explanatory message instead of a silent exit, so a header
                ' with no parameter still gets a response.
                If OutputParameter = -1 Then
                    'first two columns
                    Common_Mod.ShowMessage( _
    "Max and min time units are the same as the units on the Simulation Duration panel in Analysis Setup and cannot be changed here.",
    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                Else
                    Dim ChangeUnits As New ChangeUnits_Form
                    With ChangeUnits
                        .ObjType = 39
                        .UsesUnits = ComponentData.ForceSumOutputParams(OutputParameter).UsesUnits
                        .DisplayOrderIndex = Output_Mod.GetDisplayIndexFromColumn(ComponentData.OutputData.NumForceSumParamsUsed,
                                                                                  ComponentData.OutputData.DisplayOrderForceSum, Col)
                        .OutputParameter = OutputParameter
                        .LocalTabIndex = TAB_PipeOutput.SelectedIndex
                        .ChangeColumn = Col
                    End With
                    ' Moves the current row to the header row before the modal units dialog, as
                    ' the pipe grids do.
                    .Row = 0
                    ChangeUnits.ShowDialog(Me)

                End If
            End If
        End With
    End Sub
#End Region

#Region "General"
    ''' <summary>
    ''' When focus leaves the list, SelectedIndex is set to -1 and then each item is explicitly
    ''' deselected. On an empty list the loop runs zero times.
    ''' </summary>
    Private Sub LST_GeneralOutput_Leave(eventSender As Object, eventArgs As EventArgs) Handles LST_GeneralOutput.Leave
        Dim i As Integer
        LST_GeneralOutput.SelectedIndex = -1
        For i = 0 To LST_GeneralOutput.Items.Count - 1
            LST_GeneralOutput.SetSelected(i, False)
        Next i
    End Sub

    ''' <summary>
    ''' Builds ten tab stops for the general output list: the first at 10 and each next one 55
    ''' further along. That gives 10, 65, 120 and so on up to 505.
    ''' </summary>
    Private Sub SetListTabs()
        Dim NumTabs As Integer = 10
        Dim Width As Integer
        Dim TotalTabWidth As Integer = 55
        Dim i As Integer
        Dim TabStops(NumTabs - 1) As Integer
        TabStops(0) = 10
        For i = 1 To NumTabs - 1
            TabStops(i) = TabStops(i - 1) + TotalTabWidth
        Next i
        ' The tab stop array is passed to SetTabStopsInListBox, and the width it returns is kept
        ' in a local variable.
        Width = CommonControls.SetTabStopsInListBox(LST_GeneralOutput, TabStops)
    End Sub
#End Region

#Region "Warnings Tree"
    ''' <summary>
    ''' A right-click selects only the node under the pointer. If no node is selected after that,
    ''' the first root node is selected, which needs the tree to have at least one node. A new
    ''' context menu is then built on each right-click and assigned to the tree.
    ''' </summary>
    Private Sub TREE_Warnings_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            'check to see if we clicked on a node
            Dim MouseDownNode As TreeListHitInfo = TREE_Warnings.CalcHitInfo(e.Location)
            If MouseDownNode.Node IsNot Nothing Then
                TREE_Warnings.Selection.UnselectAll()
                TREE_Warnings.Selection.SelectNode(MouseDownNode.Node)
            End If
            'make sure something is selected
            If TREE_Warnings.Selection.Count = 0 Then TREE_Warnings.Selection.SelectNode(TREE_Warnings.Nodes(0))
            Dim CopyMessage As MenuItem, CopyAll As MenuItem
            Dim theContextMenu As New ContextMenu
            ' The loop counts down from warninglevelError to 1. Each level with messages gets its
            ' own copy item, listed highest level first.
            For ErrorLevelIndex As Output_Mod.warninglevelEnum = Output_Mod.warninglevelEnum.warninglevelError To 1 Step -1
                If MessageManager.NumMessagesOfLevel(ErrorLevelIndex) > 0 Then
                    CopyAll = New MenuItem
                    ' The label text comes from LanguageObj in the general group, keyed by the
                    ' level's text in upper case.
                    CopyAll.Text = "Copy All " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL,
                                                                           GetWarningLevelText(ErrorLevelIndex).ToUpper, "", "", "", "", "", "") & " Messages"
                    ' All menu items call CopyWarningsTree and are told apart by Tag. A positive
                    ' Tag is a warning level, -1 means all messages and 0 means the selected
                    ' message.
                    CopyAll.Tag = ErrorLevelIndex
                    AddHandler CopyAll.Click, AddressOf CopyWarningsTree
                    theContextMenu.MenuItems.Add(CopyAll)
                End If
            Next ErrorLevelIndex
            ' The separator and the two general copy items appear only when at least one message
            ' exists.
            If MessageManager.NumMessages > 0 Then
                theContextMenu.MenuItems.Add("-")
                CopyAll = New MenuItem
                CopyAll.Text = "Copy All Messages"
                CopyAll.Tag = -1
                AddHandler CopyAll.Click, AddressOf CopyWarningsTree
                theContextMenu.MenuItems.Add(CopyAll)

                CopyMessage = New MenuItem
                CopyMessage.Text = "Copy Selected Message"
                CopyMessage.Tag = 0
                AddHandler CopyMessage.Click, AddressOf CopyWarningsTree
                theContextMenu.MenuItems.Add(CopyMessage)
            End If
            TREE_Warnings.ContextMenu = theContextMenu
        End If

    End Sub

    ''' <summary>
    ''' F1 opens the Warnings help topic. Shift is the key data divided by &amp;H10000, which moves
    ''' the Shift, Control and Alt flags down to 1, 2 and 4. For example, Ctrl+F1 gives 2.
    ''' </summary>
    Private Sub TREE_Warnings_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs)
        With eventArgs
            Dim KeyCode As Integer = .KeyCode
            Dim Shift As Integer = (.KeyData \ &H10000)
            'Get help key
            If KeyCode = Keys.F1 Then HelpSource.HelpLinks(HelpSource.HelpEnum.Warnings).OpenHelpFile()
        End With
    End Sub

    ''' <summary>
    ''' Same F1 handling as the tree handler, attached here to the warnings tab control.
    ''' </summary>
    Private Sub TAB_Warnings_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TAB_Warnings.KeyDown
        With e
            Dim KeyCode As Integer = e.KeyCode
            Dim Shift As Integer = (.KeyData \ &H10000)
            'Get help key
            If KeyCode = Keys.F1 Then HelpSource.HelpLinks(HelpSource.HelpEnum.Warnings).OpenHelpFile()
        End With
    End Sub
#End Region
End Class
