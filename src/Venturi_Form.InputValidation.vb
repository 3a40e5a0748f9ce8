' Checks the junction form's inputs and flags bad entries in the constants grid.
' ValidateControlInputs runs whenever any listed field, unit combo or option changes, and hands
' each control a list of check lambdas together with the shared TTP_InputInvalid tooltip. In the
' constants grid, a row from 4 down that has a non-empty name in column 0 needs a value that
' parses as a Double. That one rule drives the hover tooltip, the warning icon drawn in the cell,
' and CheckGRD_Constants, which reports through its ByRef flag. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text

Partial Class Venturi_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization

    ''' <summary>
    ''' The handler list includes TXT_UserBaseArea.EnabledChanged, the unit combos and the option
    ''' buttons, so toggling them re-runs every check, not just the changed field's. The checks are
    ''' lambdas, so they read each control's current state when ValidateInput calls them.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_Elevation.TextChanged, TXT_ElevationOut.TextChanged, CHK_ElevationSame.CheckedChanged, TXT_JctNumber.TextChanged, _
                                                TXT_RestrictedArea.TextChanged, TXT_UserBaseArea.EnabledChanged, TXT_UserBaseArea.TextChanged, TXT_FlowArea.TextChanged, _
                                                OPT_Loss_KConstant.CheckedChanged, OPT_Loss_Cd.CheckedChanged, TXT_Loss.TextChanged, _
                                                TXT_InitialPressure.TextChanged, CMB_InitialPressureUnits.SelectedIndexChanged, _
                                                CMB_InitialTemperatureUnits.SelectedIndexChanged, TXT_InitialTemperature.TextChanged, _
                                                TXT_DesignFactorJct.TextChanged

        'If the form is currently loading, then return to avoid extra validation
        If IsLoadingUnits = True Then Return

        'Validate each of the controls
        ValidateJctNum(Me, TTP_InputInvalid)
        ' CdA has no required-input check, unlike loss and flow area; it is checked only as
        ' numeric and greater than 0.
        ValidateInput(TXT_RestrictedArea, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_RestrictedArea),
                      Function() ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                      TTP_InputInvalid)
        ' The lower bound of 0 depends on the loss type. A K constant of exactly 0 passes
        ' (GreaterThanOrEqualTo), while a discharge coefficient of 0 fails (GreaterThan). The
        ' label in the message changes to match.
        ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
                      Function() ValidateRequiredInput(TXT_Loss),
                      Function() ValidateNumericInput(TXT_Loss),
                      Function() ValidateParameterMagnitude(TXT_Loss, If(OPT_Loss_KConstant.Checked, "Loss Factor", "Discharge Coefficient"), 0.0, If(OPT_Loss_KConstant.Checked, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, magnitudeValueTypeEnum.magnitudeGreaterThan), 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                      TTP_InputInvalid)

        ' The units combo is passed with the value, and changing its selection also fires this
        ' sub, so the pressure is checked again in the new units.
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_InitialPressure),
                      Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)},
                      TTP_InputInvalid)
        ' Temperature is checked against its units combo in the same way as pressure, with no
        ' required-input check.
        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_InitialTemperature),
                      Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)},
                      TTP_InputInvalid)

        ' Flow area is required, numeric and strictly positive.
        ValidateInput(TXT_FlowArea, New List(Of Func(Of String)) From {
                      Function() ValidateRequiredInput(TXT_FlowArea),
                      Function() ValidateNumericInput(TXT_FlowArea),
                      Function() ValidateParameterMagnitude(TXT_FlowArea, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                      TTP_InputInvalid)
        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_DesignFactorJct),
                      Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                      TTP_InputInvalid)

        ValidateInput(TXT_UserBaseArea, New List(Of Func(Of String)) From {
                      Function() ValidateNumericInput(TXT_UserBaseArea),
                      Function() ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                      TTP_InputInvalid)
        ' Inlet elevation is required and numeric, with no magnitude limit, so negative values are
        ' allowed.
        ValidateInput(TXT_Elevation,
                      New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_Elevation),
                       Function() ValidateNumericInput(TXT_Elevation)},
                      TTP_InputInvalid)
        ' Outlet elevation is required only when CHK_ElevationSame is unchecked. When it is
        ' checked, the first lambda returns Nothing instead of calling the required check, and
        ' only the numeric check remains.
        ValidateInput(TXT_ElevationOut,
                      New List(Of Func(Of String)) From {Function() If(CHK_ElevationSame.Checked = False, ValidateRequiredInput(TXT_ElevationOut), Nothing),
                       Function() ValidateNumericInput(TXT_ElevationOut)},
                      TTP_InputInvalid)

    End Sub

#Region "Grid_Constants Draw Cells"

    ''' <summary>
    ''' Places the hint 10 px right of and 30 px above the cursor. AutoHide is False, so the hint
    ''' stays until HideHint is called from GRD_Constants_LeaveCell. Tip text may contain HTML.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As Bitmap = Nothing)
        Dim CursorPoint As Point = Cursor.Position
        CursorPoint.X += 10
        CursorPoint.Y -= 30

        Dim args As New DevExpress.Utils.ToolTipControllerShowEventArgs
        args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        'Please note that images must be sized to 16*16 pixels in order
        'to fit properly next to the both the title and the tip.
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        args.AutoHide = False

        TTController.ShowHint(args, CursorPoint)

    End Sub

    ''' <summary>
    ''' Shows the tooltip on hover over an invalid constant. For example, "abc" in row 5, column 1,
    ''' with a name in column 0, fails TryParse and shows the tooltip. A blank cell or a blank
    ''' column 0 shows nothing.
    ''' </summary>
    Private Sub GRD_Constants_EnterCell(
                                       sender As C1.Win.C1FlexGrid.C1FlexGrid,
                                       e As C1.Win.C1FlexGrid.RowColEventArgs
                                   ) Handles GRD_Constants.MouseEnterCell

        Dim cellStr As String

        cellStr = CStr(sender.GetData(e.Row, e.Col))
        If String.IsNullOrEmpty(cellStr) Then Exit Sub

        ' Rows 0 to 3 and column 0 are never checked. And does not short-circuit, but both sides
        ' are plain comparisons.
        If e.Row >= 4 And e.Col > 0 Then
            With GRD_Constants
                If (Not (GRD_Constants.GetData(e.Row, 0) Is Nothing)) AndAlso GRD_Constants.GetData(e.Row, 0).ToString() <> "" AndAlso Not Double.TryParse(cellStr, 0.0) Then
                    ShowTooltip("", "Only real numbers are allowed for constants.")
                    Exit Sub
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Draws a 16x16 warning image over invalid constant cells, using the same test as the hover
    ''' handler.
    ''' </summary>
    Private Sub GRD_Constants_Validate(
                                      sender As C1.Win.C1FlexGrid.C1FlexGrid,
                                      E As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs
                                 ) Handles GRD_Constants.OwnerDrawCell

        Dim cellStr As String

        cellStr = CStr(sender.GetData(E.Row, E.Col))
        If String.IsNullOrEmpty(cellStr) Then Exit Sub

        ' Define the size of the image.
        Dim szImage As New Size(16, 16)

        ' You may want some padding around your images.
        ' Add space to the right of the image in this case.
        Dim xPos As Integer = E.Bounds.Right - szImage.Width - 10

        ' Find the center of this cell.
        Dim yPos As Integer = E.Bounds.Top + (E.Bounds.Height - szImage.Height) / 2

        'Define region for the embedded picture

        Dim rFlag As New Rectangle(xPos, yPos, szImage.Width, szImage.Height)

        ' The image rectangle sits 10 px in from the cell's right edge and is centred vertically.
        ' For example, with Top 20 and Height 30, yPos = 20 + (30 - 16) / 2 = 27.
        If E.Row >= 4 And E.Col > 0 Then
            With GRD_Constants
                If (Not (GRD_Constants.GetData(E.Row, 0) Is Nothing)) AndAlso GRD_Constants.GetData(E.Row, 0).ToString() <> "" AndAlso Not Double.TryParse(cellStr, 0.0) Then
                    ' The default cell is drawn first so the image lands on top of the text. Valid
                    ' cells are left to the grid's normal drawing.
                    E.DrawCell() ' draw the default cell First
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, rFlag)
                    Exit Sub
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Only column 1 is checked here, while the hover and draw handlers test every column above 0.
    ''' Only the first bad row produces a message. ErrorsExist is only ever set to True and never
    ''' reset, so earlier errors found by the caller are kept.
    ''' </summary>
    Private Sub CheckGRD_Constants(ByRef ErrorsExist As Boolean)

        'Checks that there is a real number input for all entries different than blank in the constant grid.

        Dim Constants As String

        ' The loop starts at row 4 to skip the same leading rows the cell handlers ignore.
        For xx As Integer = 4 To GRD_Constants.Rows - 1

            Constants = CStr(GRD_Constants.GetData(xx, 1))

            If String.IsNullOrEmpty(Constants) Then Continue For

            If GRD_Constants.GetData(xx, 0) IsNot Nothing AndAlso GRD_Constants.GetData(xx, 0).ToString() <> "" AndAlso Not Double.TryParse(Constants, 0.0) Then

                ShowMessage("Only real numbers are allowed for constants.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                ErrorsExist = True
                Exit For

            End If


        Next


    End Sub

#End Region

    ''' <summary>
    ''' Needed because ShowTooltip turns AutoHide off, so the hint would otherwise stay on screen
    ''' after the mouse leaves the cell.
    ''' </summary>
    Private Sub GRD_Constants_LeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseLeaveCell
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Builds the loss-model help text with blank lines between paragraphs and shows it with the
    ''' Venturi specifications help topic and no owner window.
    ''' </summary>
    Private Sub BTN_PerryHelp_Click(sender As Object, e As EventArgs) Handles BTN_PerryHelp.Click

        Dim sb As New System.Text.StringBuilder

        sb.Append("The subsonic pressure loss is calculated using the method described for subsonic flow nozzles in Perry's Chemical Engineers' Handbook 7th Edition, pg. 10-14.")
        sb.AppendLine()
        sb.AppendLine()
        sb.Append("The permanent pressure loss term is treated as a stagnation pressure loss.")
        sb.Append(" The recovery of dynamic pressure is assumed to occur in the junction itself; flow in the downstream pipe is assumed to be fully developed.")
        sb.AppendLine()
        sb.AppendLine()
        sb.Append("If the sonic CdA is not specified, it will be assumed to be equal to the subsonic CdA when using this subsonic loss model.")
        sb.Append("  Note that the user-specified sonic CdA should not be greater than the subsonic CdA or this loss model may not converge.")

        ShowMessage(sb, MessageBoxButtons.OK, MessageBoxIcon.None, Nothing, HelpSource.HelpEnum.Venturi_Specifications_Window, MessageBoxDefaultButton.Button1, "Perry's Discharge Coefficient Help")

    End Sub

End Class
