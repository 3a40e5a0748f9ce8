' Validates the valve form's data grids and reports bad entries, both when the form's checks run
' and while the user looks at the grids. The three Check routines walk a grid's cells. At the
' first bad cell they show a message box, set the ByRef ErrorsExist flag to True and stop. They
' never set the flag back to False, so a caller can run several in turn and test it once. The
' OwnerDrawCell handlers paint a warning icon on cells that break the same rules, the
' MouseEnterCell handlers show the matching tooltip, and the shared MouseLeaveCell handler hides
' it.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.XtraVerticalGrid
Imports EGIS.ShapeFileLib

Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iSpecWinOptimization
    Implements Junction_Mod.iFillingDraining

    ''' <summary>
    ''' Member values are set explicitly starting at 1, so an Integer field left at its default of 0
    ''' matches none of them.
    ''' </summary>
    Private Enum OptLossViewEnum
        RestrictedOnly = 1
        RestrictedAndBasis = 2
        FlFdID = 3
    End Enum

    ''' <summary>
    ''' As with the enum above, numbering starts at 1, so 0 is not a member.
    ''' </summary>
    Enum LossSourceEnum
        UserSpecified = 1
        Characteristic = 2
        Handbook = 3
    End Enum
    ''' <summary>
    ''' Values run from 1 to 7 with no gaps, so 0 is not a member.
    ''' </summary>
    Enum LocalLossModelEnum
        CV = 1
        KV = 2
        KFactor = 3
        ResistanceCurve = 4
        EquivLength = 5
        Darby3K = 6
        ReducedPort = 7

    End Enum

    ''' <summary>
    ''' Checks every non-empty cell of GRD_PctOpen below header row 0 and right of column 0, and
    ''' skips empty cells. Text that Double.TryParse rejects fails first. Each of columns 1 to 4
    ''' then gets its own limits through ValidateParameterMagnitude, and any result other than
    ''' Nothing counts as an error.
    ''' </summary>
    Private Sub CheckGRDPctOpen(ByRef ErrorsExist As Boolean)
        Dim ErrorMessage As String = Nothing

        Dim Value As String
        Dim I As Integer
        Dim J As Integer
        Dim valueToCheck As Double
        Dim txt As System.Windows.Forms.TextBox

        For I = 1 To GRD_PctOpen.Rows - 1
            For J = 1 To GRD_PctOpen.Cols - 1
                Value = GRD_PctOpen.GetData(I, J)
                If String.IsNullOrEmpty(Value) = False Then
                    If Double.TryParse(Value, valueToCheck) = False Then
                        ErrorMessage = "Only real numbers are allowed for characteristic data."
                        Call ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        ErrorsExist = True
                        Exit Sub
                    Else
                        ' ValidateParameterMagnitude reads its value from a TextBox, so a
                        ' throwaway one is created to carry the cell text.
                        txt = New System.Windows.Forms.TextBox()
                        txt.Text = Value
                        Select Case J
                            Case 1
                                ' Column 1 passes 0 and 100 as limits. Column 4 passes
                                ' magnitudeGreaterThan with 0 and then 1.
                                ErrorMessage = ValidateParameterMagnitude(txt, "Open Percentage", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                            Case 2
                                ' The label comes from header row 0 of column 2, so the message
                                ' names that column by whatever caption it currently shows.
                                ErrorMessage = ValidateParameterMagnitude(txt, GRD_PctOpen.TextMatrix(0, 2), 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                            Case 3
                                ErrorMessage = ValidateParameterMagnitude(txt, "Flow Area", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                            Case 4
                                ErrorMessage = ValidateParameterMagnitude(txt, "xT", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                        End Select
                        If ErrorMessage IsNot Nothing Then
                            Call ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            ErrorsExist = True
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Only column 1 of rows 4 onward is checked, and only for rows whose column 0 holds text. A
    ''' named row with no usable value fails because Double.TryParse rejects it, while unnamed rows
    ''' are ignored whatever they hold.
    ''' </summary>
    Private Sub CheckGRD_Constants(ByRef ErrorsExist As Boolean)

        Dim Value2Check As String
        Dim I As Integer
        Dim ErrorMessage As String
        Dim txt As System.Windows.Forms.TextBox

        For I = 4 To GRD_Constants.Rows - 1
            Value2Check = GRD_Constants.GetData(I, 1)

            ' The name cell is tested for Nothing before ToString is called on it. Under Option
            ' Compare Text the <> "" test is a text comparison.
            If (GRD_Constants.GetData(I, 0) IsNot Nothing AndAlso GRD_Constants.GetData(I, 0).ToString <> "") AndAlso Not Double.TryParse(Value2Check, Nothing) Then
                ErrorMessage = "Only real numbers are allowed for constants."
                Call ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                ErrorsExist = True
                Exit Sub
            End If

        Next
    End Sub

    ''' <summary>
    ''' Checks both transient grids with IsNumeric, skipping empty cells and stopping at the first
    ''' bad one. Unlike the other checks, every column from 0 is scanned, starting at the row that
    ''' FirstRowToValidate gives for each grid.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)
        Dim ErrorMessage As String = ""
        Dim Value2Check As String
        Dim I As Integer
        Dim J As Integer
        ' When the closed option is set and the grid has at least four columns, cell (1,3) is
        ' checked on its own. This matters because the loop below starts at row 2 when the time
        ' start option is checked and would otherwise skip that cell. The column count guard keeps
        ' column 3 inside the grid.
        If OPT_SpecialCondition_Closed.Checked = True And GRD_TransientData_FirstTransient.Cols >= 4 Then
            Value2Check = GRD_TransientData_FirstTransient.GetData(1, 3)
            If String.IsNullOrEmpty(Value2Check) = False AndAlso Not IsNumeric(Value2Check) Then
                ErrorMessage = "Only real numbers are allowed for transient data fields."
                ErrorsExist = True
                Call ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If
        End If
        ' Example: with OPT_StartTransient_Time checked this grid is scanned from row 2, otherwise
        ' from row 1. CInt turns the Single returned by FirstRowToValidate into the loop's Integer
        ' start.
        For I = CInt(FirstRowToValidate(GRD_TransientData_FirstTransient)) To GRD_TransientData_FirstTransient.Rows - 1
            For J = 0 To GRD_TransientData_FirstTransient.Cols - 1
                Value2Check = GRD_TransientData_FirstTransient.GetData(I, J)
                If String.IsNullOrEmpty(Value2Check) = False AndAlso Not IsNumeric(Value2Check) Then
                    ErrorMessage = "Only real numbers are allowed for transient data fields."
                    ErrorsExist = True
                    Call ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
            Next
        Next


        ' FirstRowToValidate always returns 1 for this grid, so the scan starts at row 1 whichever
        ' start option is checked.
        For I = CInt(FirstRowToValidate(GRD_TransientData_SecondTransient)) To GRD_TransientData_SecondTransient.Rows - 1
            For J = 0 To GRD_TransientData_SecondTransient.Cols - 1
                Value2Check = GRD_TransientData_SecondTransient.GetData(I, J)
                If String.IsNullOrEmpty(Value2Check) = False AndAlso Not IsNumeric(Value2Check) Then
                    ErrorMessage = "Only real numbers are allowed for transient data fields."
                    ErrorsExist = True
                    Call ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Paints a 16x16 warning icon on constants cells that break the same rule as
    ''' CheckGRD_Constants, a named row whose value is not a number. The icon applies to every
    ''' column above 0 of rows 4 onward, not only column 1.
    ''' </summary>
    Private Sub GRD_Constants_Validate(sender As C1FlexGrid, E As OwnerDrawCellEventArgs) Handles GRD_Constants.OwnerDrawCell
        Dim CellTxt As String = sender.GetData(E.Row, E.Col)
        Dim sSize As New Size(16, 16)
        Dim x As Integer
        Dim y As Integer

        Dim r As Rectangle = E.Bounds
        ' Example: bounds Left 100, Right 200, Top 20 and Height 30 give x = 200 - 16 - 10 = 174
        ' and y = 20 + (30 - 16) / 2 = 27. The icon sits 10 pixels in from the right edge, centred
        ' vertically, and the Double from / is rounded into the Integer.
        x = r.Right - sSize.Width - 10
        r = E.Bounds
        y = r.Top + (r.Height - sSize.Height) / 2
        Dim ImageRect As New Rectangle(x, y, sSize.Width, sSize.Height)

        If E.Row >= 4 And E.Col > 0 Then
            With GRD_Constants
                If GRD_Constants.GetData(E.Row, 0) IsNot Nothing AndAlso GRD_Constants.GetData(E.Row, 0).ToString <> "" AndAlso Not Double.TryParse(CellTxt, Nothing) Then
                    ' DrawCell paints the normal cell first so the icon lands on top of it. Cells
                    ' that pass are not touched by this handler.
                    E.DrawCell()
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, ImageRect)
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Shows the constants message as a tooltip when the mouse enters a failing cell, using the
    ''' same test as the drawing handler above. HideTooltip clears it when the mouse leaves.
    ''' </summary>
    Private Sub GRD_Constants_EnterCell(sender As C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseEnterCell
        Dim CellTxt As String = sender.GetData(e.Row, e.Col)
        If e.Row >= 4 And e.Col > 0 Then
            With GRD_Constants
                If GRD_Constants.GetData(e.Row, 0) IsNot Nothing AndAlso GRD_Constants.GetData(e.Row, 0).ToString <> "" AndAlso Not Double.TryParse(CellTxt, Nothing) Then
                    ShowTooltip("", "Only real numbers are allowed for constants.", Nothing)
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Marks GRD_PctOpen cells that fail the rules of CheckGRDPctOpen. Text that is not a number
    ''' gets the icon at the right of the cell. A number that ValidateParameterMagnitude rejects for
    ''' its column gets the icon moved toward the left edge.
    ''' </summary>
    Private Sub GRD_PctOpen_Validate(sender As C1FlexGrid, E As OwnerDrawCellEventArgs) Handles GRD_PctOpen.OwnerDrawCell
        Dim CellText As String = sender.GetData(E.Row, E.Col)
        Dim ErrorMessage As String
        Dim FoundError As Boolean = False

        Dim sSize As New Size(16, 16)
        Dim x As Integer
        Dim y As Integer

        Dim r As Rectangle = E.Bounds
        x = r.Right - sSize.Width - 10
        r = E.Bounds
        y = r.Top + (r.Height - sSize.Height) / 2
        Dim ImageRect As New Rectangle(x, y, sSize.Width, sSize.Height)


        If E.Row > 0 AndAlso E.Col > 0 Then
            If String.IsNullOrEmpty(CellText) <> True Then
                Dim valueToCheck As Double
                Dim txt As System.Windows.Forms.TextBox
                If Double.TryParse(CellText, valueToCheck) = False Then
                    E.DrawCell()
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, ImageRect)
                Else
                    txt = New System.Windows.Forms.TextBox()
                    txt.Text = CellText
                    Select Case E.Col
                        Case 1
                            ErrorMessage = ValidateParameterMagnitude(txt, "Open Percentage", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                        Case 2
                            ErrorMessage = ValidateParameterMagnitude(txt, GRD_PctOpen.TextMatrix(0, 2), 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                        Case 3
                            ErrorMessage = ValidateParameterMagnitude(txt, "Flow Area", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                        Case 4
                            ErrorMessage = ValidateParameterMagnitude(txt, "xT", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                    End Select

                    r = E.Bounds
                    ' Example: with Left 100 the icon moves to x = 100 - 16 + 10 = 94, while y
                    ' keeps the value computed above.
                    x = r.Left - sSize.Width + 10
                    ImageRect.X = x
                    If ErrorMessage IsNot Nothing Then
                        E.DrawCell()
                        E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, ImageRect)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Tooltip counterpart of the same checks. Text that is not a number gets a shorter generic
    ''' message than CheckGRDPctOpen's, and a range failure shows ValidateParameterMagnitude's
    ''' message unchanged.
    ''' </summary>
    Private Sub GRD_PctOpen_EnterCell(sender As C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PctOpen.MouseEnterCell
        Dim CellText As String = sender.GetData(e.Row, e.Col)
        Dim msg As String = Nothing
        Dim FoundError As Boolean = False
        If e.Row > 0 AndAlso e.Col > 0 Then
            If String.IsNullOrEmpty(CellText) = False Then
                Dim valueToCheck As Double
                Dim txt As System.Windows.Forms.TextBox
                If Double.TryParse(CellText, valueToCheck) = False Then
                    ShowTooltip("", "Only real numbers are allowed.", Nothing)
                Else
                    txt = New System.Windows.Forms.TextBox()
                    ' Here the temporary TextBox is kept hidden, given the form as parent while
                    ' validating, and disposed straight after, because this runs every time the
                    ' mouse enters a cell.
                    txt.Visible = False
                    txt.Text = CellText
                    txt.Parent = Me
                    Select Case e.Col
                        Case 1
                            msg = ValidateParameterMagnitude(txt, "Open Percentage", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                        Case 2
                            msg = ValidateParameterMagnitude(txt, GRD_PctOpen.TextMatrix(0, 2), 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                        Case 3
                            msg = ValidateParameterMagnitude(txt, "Flow Area", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                        Case 4
                            msg = ValidateParameterMagnitude(txt, "xT", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                    End Select
                    txt.Dispose()
                    If msg IsNot Nothing Then
                        ShowTooltip("", msg, Nothing)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub CHK_FillingDrainingVentProperties_CheckStateChanged(sender As Object, e As System.EventArgs) Handles CHK_FillingDrainingVentProperties.CheckStateChanged
        ' The frame layout always follows the checkbox state through SetFillingDrainingVentTab.
        SetFillingDrainingVentTab()
    End Sub
    ''' <summary>
    ''' When the box is checked, expands the vent properties frame to height 96 and shows the
    ''' transient warning. Otherwise it collapses the frame to 26 and hides the warning.
    ''' </summary>
    Private Sub SetFillingDrainingVentTab()
        If CHK_FillingDrainingVentProperties.Checked Then
            FRM_FillingDrainingVentProperties.Height = 96
            LBL_FillingDrainingTransientWarning.Visible = True
        Else
            FRM_FillingDrainingVentProperties.Height = 26
            LBL_FillingDrainingTransientWarning.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Shared MouseLeaveCell handler for both grids, so a tooltip raised by either EnterCell
    ''' handler goes away when the pointer leaves the cell.
    ''' </summary>
    Private Sub HideTooltip(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseLeaveCell, GRD_PctOpen.MouseLeaveCell
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Returns the first data row to scan in a transient grid: 2 for
    ''' GRD_TransientData_FirstTransient when OPT_StartTransient_Time is checked, and 1 in every
    ''' other case. The Is test compares references, so only that exact grid instance can get 2.
    ''' </summary>
    Private Function FirstRowToValidate(grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Single
        If (grid Is GRD_TransientData_FirstTransient) Then
            If OPT_StartTransient_Time.Checked Then Return 2
        End If
        Return 1
    End Function

End Class
