' Flags non-numeric constant values in GRD_Constants, both while the grid paints and as an
' explicit check. The paint handler and CheckGRD_Constants apply the same rule from row 4 down: a
' value is bad when column 0 of its row is non-empty and the value does not parse as a Double. The
' paint handler marks any column past 0, while the check reads only column 1.
#Region " Option Statements "

Option Compare Text

#End Region 'Option Statements

#Region " Imports Statements "

Imports C1.Win.C1FlexGrid

Imports EGIS.ShapeFileLib

Imports Northwoods.Go
Imports DevExpress.XtraEditors
Imports C1.Win.C1Ribbon
Imports DevExpress.XtraGrid.Views.Grid
Imports C1.Framework

#End Region 'Imports Statements

Partial Friend Class Screen_Form
    Inherits System.Windows.Forms.Form

#Region " Win Constant Grid Events "

    '*** added 12/7/10 to validate constants ***
    Private Sub GRD_Constants_Validate(ByVal sender As C1FlexGrid, ByVal E As OwnerDrawCellEventArgs) Handles GRD_Constants.OwnerDrawCell
        Dim bExists As Double
        Dim sTxt As String
        Dim szImage As Size
        Dim X, Y As Integer
        Dim rect As Rectangle

        sTxt = sender.GetData(E.Row, E.Col)
        ' Empty cells get no icon.
        If String.IsNullOrEmpty(sTxt) Then
            Exit Sub
        Else
            szImage = New Size(16, 16)
            ' The 16x16 icon sits 10 pixels inside the right edge, centred vertically; e.g. bounds
            ' right 200, top 40, height 20 give X 174 and Y 42.
            X = E.Bounds.Right - szImage.Width - 10
            Y = CInt(E.Bounds.Top + (E.Bounds.Height - szImage.Height) / 2)
            rect = New Rectangle(X, Y, szImage.Width, szImage.Height)

            If E.Row >= 4 And E.Col > 0 Then
                If GRD_Constants.GetData(E.Row, 0) IsNot Nothing AndAlso GRD_Constants.GetData(E.Row, 0).ToString <> "" AndAlso Double.TryParse(sTxt, bExists) = False Then
                    ' The cell content is drawn first so the icon lands on top of it.
                    E.DrawCell()
                    'Paste image in the cell
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, rect)
                    Exit Sub
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Only sets ErrorsExist to True and never resets it, so callers must start it False; it
    ''' reports just the first bad row.
    ''' </summary>
    Private Sub CheckGRD_Constants(ByRef ErrorsExist As Boolean)
        'check if ok in the grid
        Dim i As Integer
        Dim sTxt As String

        For i = 4 To GRD_Constants.Rows - 1
            sTxt = GRD_Constants.GetData(i, 1)
            If Not String.IsNullOrEmpty(sTxt) Then
                If GRD_Constants.GetData(i, 0) IsNot Nothing AndAlso GRD_Constants.GetData(i, 0).ToString <> "" AndAlso Double.TryParse(sTxt, 0) = False Then
                    ShowMessage("Only real numbers are allowed for constants.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    ErrorsExist = True
                    Exit Sub
                End If
            End If
        Next

    End Sub
    Private Sub GRD_Constants_LeaveCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseLeaveCell
        TTController.HideHint()
    End Sub

#End Region

End Class
