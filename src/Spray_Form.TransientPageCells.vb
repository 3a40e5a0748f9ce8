' Marks non-numeric entries in the two transient data grids and fills the first data row of the
' first grid. The draw and mouse-enter handlers use the same row filter and the same test on cell
' text, so a cell that gets the warning icon also gets the "Only real numbers" tooltip.
' LoadTransientFirstRow writes row 1 of the first grid from the loss option, the absolute option
' and the loss, flow-area and restricted-area text boxes. Both handlers skip that row, so its
' "Undefined" text gets no icon.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Class Spray_Form
    Inherits Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iCommonJunctionTransientform, Junction_Mod.iFillingDraining

#Region " DECLARATIONS FOR INTERFACES ************************************************************************** "
#Region " . iCommonJunctionTransientform "
    Public WithEvents TXT_Loss As TextBox
    Public WithEvents TXT_FlowArea As TextBox
    Public WithEvents OPT_Loss_ResistanceCurve As RadioButton
#End Region
#End Region

#Region " TRANSIENT PAGE "

    Private Sub GRD_Transient_DrawCell(sender As C1FlexGrid, e As OwnerDrawCellEventArgs) _
        Handles GRD_TransientData_FirstTransient.OwnerDrawCell, GRD_TransientData_SecondTransient.OwnerDrawCell

        ' Row 0 is skipped in both grids, and row 1 is also skipped in the first grid, which is
        ' the row LoadTransientFirstRow fills.
        If e.Row < 1 OrElse (sender Is GRD_TransientData_FirstTransient AndAlso e.Row < 2) Then Return

        Dim stringSpeed As String = sender.GetData(e.Row, e.Col)
        If String.IsNullOrEmpty(stringSpeed) OrElse IsNumeric(stringSpeed) Then Return

        Dim iconSize As New Size(16, 16)
        ' For a cell whose left edge is at 100, the icon spans x 94 to 110, starting 6 pixels left
        ' of the cell. In a 20-pixel-high cell at top 40, it is centred at y 42.
        Dim ha As Integer = e.Bounds.Left - iconSize.Width + 10
        Dim va As Integer = e.Bounds.Top + (e.Bounds.Height - iconSize.Height) / 2
        Dim iconRect As New Rectangle(ha, va, iconSize.Width, iconSize.Height)
        ' The cell is drawn first so the icon paints over it, and Handled stops the grid from
        ' drawing the cell again.
        e.DrawCell()
        e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconRect)
        e.Handled = True
    End Sub
    Private Sub GRD_Transient_EnterCell(sender As C1FlexGrid, e As RowColEventArgs) _
        Handles GRD_TransientData_SecondTransient.MouseEnterCell, GRD_TransientData_FirstTransient.MouseEnterCell

        If e.Row < 1 OrElse (sender Is GRD_TransientData_FirstTransient AndAlso e.Row < 2) Then Return

        Dim stringSpeed As String = sender.GetData(e.Row, e.Col)
        If String.IsNullOrEmpty(stringSpeed) OrElse IsNumeric(stringSpeed) Then Return

        ShowTooltip("", "Only real numbers are allowed.", Nothing)
    End Sub

    Private Sub LoadTransientFirstRow()
        With GRD_TransientData_FirstTransient
            If OPT_Loss_ResistanceCurve.Checked Then
                .Cell(CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = Color.White
                .TextMatrix(1, 1) = ""
                .TextMatrix(1, 2) = ""
                .TextMatrix(1, 3) = ""
            Else
                .Cell(CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = SystemColors.Control
                .TextMatrix(1, 1) = "0"
                If OPT_AbsoluteTransient_Absolute.Checked Then
                    Dim loss As Double
                    Dim area As Double
                    ' Both boxes must parse, or the cell shows "Undefined". For example, a loss of
                    ' 2 and an area of 0.5 give "1".
                    If Double.TryParse(TXT_Loss.Text, loss) AndAlso Double.TryParse(TXT_FlowArea.Text, area) Then
                        .TextMatrix(1, 2) = CStr(loss * area)
                    Else
                        .TextMatrix(1, 2) = "Undefined"
                    End If
                    If IsNumeric(TXT_RestrictedArea.Text) Then .TextMatrix(1, 3) = TXT_RestrictedArea.Text Else .TextMatrix(1, 3) = "Undefined"
                Else
                    .TextMatrix(1, 2) = "100"
                    .TextMatrix(1, 3) = "100"
                End If
            End If
        End With
    End Sub

#End Region

End Class
