' Validates the form's pipe loss-factor grid and its two transient grids, and flags bad transient
' cells while the user edits them. Each Check routine scans data rows from row 1 and stops at the
' first bad cell. At that cell it sets the caller's ByRef flag, shows one message and returns, so
' each call reports at most one error. The owner-draw and mouse-enter handlers apply the same
' numeric test as the user works, drawing an icon and showing a tooltip, and the mouse-leave
' handler hides that tooltip. Empty cells pass every check.
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils

Partial Class Branch_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform

#Region " Verification subs "

    ''' <summary>
    ''' ErrorsExist is only ever set to True and never cleared, so the caller must start it as
    ''' False. Columns 0 and 1 are never examined.
    ''' </summary>
    Private Sub CheckGRD_PipeData(ByRef ErrorsExist As Boolean)
        Dim msg As String = ""
        Dim temptext As String = ""
        Dim row As Integer
        Dim col As Integer
        For row = 1 To GRD_PipeData.Rows - 1
            For col = 2 To GRD_PipeData.Cols - 1
                temptext = CStr(GRD_PipeData.GetData(row, col))

                If String.IsNullOrEmpty(temptext) Then
                    Continue For
                End If
                If Not IsNumeric(temptext) Then
                    msg = "Only real numbers are allowed for loss factors."
                    msg += " Please enter a new loss factor."
                    ErrorsExist = True
                    Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If

                ' The sign rule covers only columns 2 and 3, so a value such as -0.5 in column 4
                ' passes. CSingle is reached only after IsNumeric has accepted the text.
                If CSingle(temptext) < 0 And (col = 2 Or col = 3) Then
                    msg = "Loss factors cannot be negative."
                    msg += " Please enter a new loss factor."
                    ErrorsExist = True
                    Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
            Next col
        Next row

    End Sub

#End Region
#Region " Drawing & tooltiping overrides "
    Private Sub GRD_Transient_DrawCell(sender As C1FlexGrid, e As OwnerDrawCellEventArgs) Handles GRD_TransientData_FirstTransient.OwnerDrawCell, GRD_TransientData_SecondTransient.OwnerDrawCell
        ' Row 0 is the header row and gets no icon.
        If e.Row < 1 Then Exit Sub
        Dim MyText = CStr(sender.GetData(e.Row, e.Col))
        If String.IsNullOrEmpty(MyText) Then Exit Sub
        If Not IsNumeric(MyText) Then
            Dim iconSize = New Size(16, 16)
            ' The icon's right edge sits 10 pixels inside the cell's left edge. For a cell at
            ' x=100 with height 20, the icon spans x 94 to 110 and starts 2 pixels below the cell
            ' top.
            Dim iconX As Integer = e.Bounds.Left - iconSize.Width + 10
            Dim iconY As Integer = CInt(e.Bounds.Top + (e.Bounds.Height - iconSize.Height) / 2)
            Dim iconRect = New Rectangle(iconX, iconY, iconSize.Width, iconSize.Height)
            ' The cell is drawn first and the icon then goes on top of it. Setting Handled stops
            ' the grid from repainting the cell over the icon.
            e.DrawCell()
            e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconRect)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same row, empty and numeric tests as the draw handler, so the tooltip appears only
    ''' on cells that carry the icon.
    ''' </summary>
    Private Sub GRD_Transient_EnterCell(sender As C1FlexGrid, e As RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseEnterCell, GRD_TransientData_SecondTransient.MouseEnterCell
        If e.Row < 1 Then Exit Sub
        Dim MyText = CStr(sender.GetData(e.Row, e.Col))
        If String.IsNullOrEmpty(MyText) Then Exit Sub
        If Not IsNumeric(MyText) Then
            Call ShowTooltip("", "Only real numbers are allowed.")
        End If
    End Sub

    Private Sub GRD_Transient_LeaveCell(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseLeaveCell, GRD_TransientData_SecondTransient.MouseLeaveCell
        TTController.HideHint()
    End Sub
#End Region
#Region " Transient grids verification"
    ''' <summary>
    ''' Unlike the pipe check, every column from 0 is tested and negatives are allowed. The first
    ''' grid is scanned completely before the second, so an error in the first grid ends the call
    ''' without checking the second.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)
        Dim msg As String = ""
        Dim temptext As String = ""
        Dim row As Integer
        Dim col As Integer
        For row = 1 To GRD_TransientData_FirstTransient.Rows - 1
            For col = 0 To GRD_TransientData_FirstTransient.Cols - 1
                temptext = CStr(GRD_TransientData_FirstTransient.GetData(row, col))
                If Not String.IsNullOrEmpty(temptext) Then
                    If IsNumeric(temptext) = False Then
                        msg = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        Exit Sub
                    End If
                End If
            Next col
        Next row

        For row = 1 To GRD_TransientData_SecondTransient.Rows - 1
            For col = 0 To GRD_TransientData_SecondTransient.Cols - 1
                temptext = CStr(GRD_TransientData_SecondTransient.GetData(row, col))
                If Not String.IsNullOrEmpty(temptext) Then
                    If IsNumeric(temptext) = False Then
                        msg = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        Exit Sub
                    End If
                End If
            Next col
        Next row
    End Sub

#End Region

End Class
