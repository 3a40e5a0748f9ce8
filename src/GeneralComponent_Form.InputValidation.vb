' Validates the form's inputs as the user edits them and flags bad constants in the constants
' grid. One handler re-runs every field check on any relevant change, passing each text box an
' ordered list of check functions for ValidateInput to report through TTP_InputInvalid. The grid
' is checked in three places: hover shows a tooltip, owner-draw adds a warning icon, and
' CheckGRD_Constants blocks continuing. Option Compare Text makes string comparisons in this file
' case-insensitive.
Option Compare Text

Imports C1.Win.C1FlexGrid
Imports System.Numerics
Imports System.Math
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Partial Friend Class GeneralComponent_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization        'Implement interface to validate junction number when changed

#Region "Designer Defined Variables and Properties"

#End Region

#Region "Setup Form Designer References to allow for vb-form entry"

    ''' <summary>
    ''' A change to any listed control re-validates every field, not just the one that changed,
    ''' because some checks depend on other controls.
    ''' </summary>
    Private Sub ValidateControlInputs() _
        Handles TXT_Elevation.TextChanged,
                TXT_ElevationOut.TextChanged,
                CHK_ElevationSame.CheckedChanged,
                TXT_JctNumber.TextChanged,
                TXT_RestrictedArea.TextChanged,
                TXT_UserBaseArea.EnabledChanged, TXT_UserBaseArea.TextChanged,
                TXT_Loss.TextChanged,
                TXT_InitialPressure.TextChanged,
                CMB_InitialPressureUnits.SelectedIndexChanged,
                CMB_InitialTemperatureUnits.SelectedIndexChanged,
                TXT_InitialTemperature.TextChanged,
                TXT_DesignFactorJct.TextChanged

        ' No validation runs while IsLoadingUnits is set.
        If IsLoadingUnits Then Exit Sub

        ValidateJctNum(Me, TTP_InputInvalid)

        ' The checks are given in order: required, then numeric, then the magnitude rule, which
        ' for Loss Factor allows zero.
        ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_Loss),
            Function() ValidateNumericInput(TXT_Loss),
            Function() ValidateParameterMagnitude(TXT_Loss, "Loss Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
            }, TTP_InputInvalid)

        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_Elevation),
            Function() ValidateNumericInput(TXT_Elevation)
            }, TTP_InputInvalid)

        ' When CHK_ElevationSame is checked, the required check yields Nothing, so a blank outlet
        ' elevation passes, but any text typed must still be numeric.
        ValidateInput(TXT_ElevationOut, New List(Of Func(Of String)) From {
            Function() If(CHK_ElevationSame.Checked, Nothing, ValidateRequiredInput(TXT_ElevationOut)),
            Function() ValidateNumericInput(TXT_ElevationOut)
            }, TTP_InputInvalid)

        ' Pressure and temperature have no required check, and their unit combos are handled
        ' events because the range check depends on the selected unit.
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialPressure),
            Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)
            }, TTP_InputInvalid)

        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialTemperature),
            Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)
            }, TTP_InputInvalid)

        ' Design Factor must be strictly greater than zero, so 0 fails while for Loss Factor it
        ' passes.
        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_DesignFactorJct),
            Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
            }, TTP_InputInvalid)

        ' Base area is required only while the box is enabled, which is why EnabledChanged is also
        ' handled.
        ValidateInput(TXT_UserBaseArea, New List(Of Func(Of String)) From {
            Function() If(TXT_UserBaseArea.Enabled = False, Nothing, ValidateRequiredInput(TXT_UserBaseArea)),
            Function() ValidateNumericInput(TXT_UserBaseArea),
            Function() ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
            }, TTP_InputInvalid)

        ' CdA may be left blank, but when given it must be numeric and above zero.
        ValidateInput(TXT_RestrictedArea, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_RestrictedArea),
            Function() ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
            }, TTP_InputInvalid)

    End Sub

#End Region

#Region "Tooltip Functions"

    'This function is used to show the Tooltip
    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Bitmap = Nothing)
        ' Cursor.Position returns a Point value, so shifting it moves only the tooltip: a cursor
        ' at (200, 300) puts the hint at (210, 270).
        Dim MousePosition = Cursor.Position
        MousePosition.X() += 10             'Shift X by 10
        MousePosition.Y() -= 30             'Shift Y by 30
        Dim args As New ToolTipControllerShowEventArgs()
        args.AllowHtmlText = DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        ' With AutoHide off, the hint stays until GRD_Constants_LeaveCell calls HideHint.
        args.AutoHide = False
        TTController.ShowHint(args, MousePosition)
    End Sub

#End Region

#Region "Grid Control Properties"

    ''' <summary>
    ''' Only rows from 4 and columns after 0 are checked, and only when column 0 of that row holds a
    ''' name.
    ''' </summary>
    Private Sub GRD_Constants_EnterCell(sender As C1FlexGrid, e As RowColEventArgs) Handles GRD_Constants.MouseEnterCell
        'This function determines if the constant entered is a valid Real number
        Dim CellValue As String = sender.GetData(e.Row, e.Col)
        If String.IsNullOrEmpty(CellValue) Then Exit Sub
        If e.Row >= 4 And e.Col > 0 Then
            With GRD_Constants
                ' The parsed value is discarded, and parsing follows the current culture.
                If .GetData(e.Row, 0) IsNot Nothing AndAlso .GetData(e.Row, 0).ToString <> "" AndAlso Not Double.TryParse(CellValue, New Double) Then
                    ShowTooltip("", "Only real numbers are allowed for constants.")
                    Exit Sub
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Runs on every cell paint; valid cells are left to the grid's normal drawing.
    ''' </summary>
    Private Sub GRD_Constants_Validate(sender As C1FlexGrid, E As OwnerDrawCellEventArgs) Handles GRD_Constants.OwnerDrawCell
        'This function tests if the grid input is valid.
        Dim CellValue As String = sender.GetData(E.Row, E.Col)
        If String.IsNullOrEmpty(CellValue) Then Exit Sub
        Dim SignSize As New Size(16, 16)
        Dim posX As Integer = E.Bounds.Right - SignSize.Width - 10
        ' Centres a 16x16 icon 10 px in from the right edge: bounds Right 300, Top 20, Height 24
        ' give (274, 24).
        Dim posY As Integer = E.Bounds.Top + (E.Bounds.Height - SignSize.Height) / 2
        Dim rect As New Rectangle(posX, posY, SignSize.Width, SignSize.Height)
        'Check for valid entry as a Real number
        If E.Row >= 4 And E.Col > 0 Then
            With GRD_Constants
                If .GetData(E.Row, 0) IsNot Nothing AndAlso .GetData(E.Row, 0).ToString <> "" AndAlso Not Double.TryParse(CellValue, New Double) Then
                    ' The cell is drawn first so the icon lands on top of its content.
                    E.DrawCell()
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, rect)
                    Exit Sub
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Sets ErrorsExist to True on the first bad constant but never clears it, so the caller must
    ''' start it as False.
    ''' </summary>
    Private Sub CheckGRD_Constants(ByRef ErrorsExist As Boolean)
        'This function checks for valid grid input prior to continuing
        Dim ConValue As String
        Dim ErrMessage As String
        For i = 4 To GRD_Constants.Rows - 1
            ' Do we have data at all?
            ConValue = GRD_Constants.GetData(i, 1)
            If String.IsNullOrEmpty(ConValue) Then Continue For
            'Test for real number
            If GRD_Constants.GetData(i, 0) IsNot Nothing AndAlso GRD_Constants.GetData(i, 0).ToString <> "" AndAlso Not Double.TryParse(ConValue, New Double) Then
                ErrMessage = "Only real numbers are allowed for constants."
                ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                ErrorsExist = True
                ' Stops at the first bad row, so only one message is shown.
                Exit Sub
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Closes the hint opened on hover, since it does not hide by itself.
    ''' </summary>
    Private Sub GRD_Constants_LeaveCell(sender As Object, e As RowColEventArgs) Handles GRD_Constants.MouseLeaveCell
        TTController.HideHint()
    End Sub

#End Region

End Class
