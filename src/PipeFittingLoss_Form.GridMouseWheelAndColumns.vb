' Gives six fitting-loss grids on the form a fixed step of wheel scrolling, and names the column
' positions their rows use. Each MouseWheel handler looks only at the sign of the wheel delta and
' shifts its grid's TopRow by five rows. The handlers share no state, and each one touches only
' its own grid.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid

Partial Friend Class PipeFittingLoss_Form
    Inherits System.Windows.Forms.Form

    Private Sub GRD_AddLoss_Valves_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_AddLoss_Valves.MouseWheel
        With GRD_AddLoss_Valves
            ' Wheel up (positive delta) scrolls only when TopRow is at least 1, so a TopRow of 12
            ' becomes 7. Both sides of And are always evaluated.
            If (e.Delta > 0 And .TopRow >= 1) Then
                .TopRow = .TopRow - 5
            ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    Private Sub GRD_AddLoss_CheckValves_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_AddLoss_CheckValves.MouseWheel
        With GRD_AddLoss_CheckValves
            If (e.Delta > 0 And .TopRow >= 1) Then
                .TopRow = .TopRow - 5
            ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    Private Sub GRD_AddLoss_Orifices_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_AddLoss_Orifices.MouseWheel
        With GRD_AddLoss_Orifices
            If (e.Delta > 0 And .TopRow >= 1) Then
                .TopRow = .TopRow - 5
            ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    Private Sub GRD_AddLoss_EntranceExits_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_AddLoss_EntranceExits.MouseWheel
        With GRD_AddLoss_EntranceExits
            If (e.Delta > 0 And .TopRow >= 1) Then
                .TopRow = .TopRow - 5
            ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    Private Sub GRD_AddLoss_Others_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_AddLoss_Others.MouseWheel
        With GRD_AddLoss_Others
            If (e.Delta > 0 And .TopRow >= 1) Then
                .TopRow = .TopRow - 5
            ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    Private Sub GRD_AddLoss_Flanges_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_AddLoss_Flanges.MouseWheel
        With GRD_AddLoss_Flanges
            If (e.Delta > 0 And .TopRow >= 1) Then
                .TopRow = .TopRow - 5
            ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' These are column indices for the loss grids: type, quantity, total K and favorite sit at 0
    ''' to 3. gridcolMax repeats 3 as the highest index, so a loop from 0 to gridcolMax covers four
    ''' columns.
    ''' </summary>
    Friend Enum gridcolEnum As Integer
        gridcolType = 0
        gridcolQuantity = 1
        gridcolTotalK = 2
        gridcolFavorite = 3
        gridcolMax = 3
    End Enum

End Class
