' Checks the relief valve form's inputs before they are accepted. Pressure checks convert each
' pair of values to one basis, feet of head or psia, and return a message, or Nothing when the
' check passes or is skipped. Each of the three data grids is checked in three ways: an owner-draw
' handler paints a warning icon on bad cells, a mouse-enter handler shows the reason in a
' DevExpress hint, and a Check routine scans the whole grid, shows a message box for the first bad
' cell, sets the caller's ErrorsExist flag and stops. The hint stays open until a shared
' mouse-leave handler hides it. The Cv/xT routines pass each cell's text through the scratch box
' TXT_CheckCvXt, because ValidateParameterMagnitude takes a text box.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils
Imports System.Drawing
Imports System.Linq

#Region "Validation"
Partial Friend Class ReliefValve_Form
    Inherits Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iFillingDraining, iSpecWinOptimization

    ''' <summary>
    ''' When checked, every pressure comparison in this file multiplies by Convert_To_Feet and
    ''' compares in feet of head. When unchecked, it uses ConvertPressure to psia.
    ''' </summary>
    Public WithEvents OPT_PressureControlType_Head As Global.System.Windows.Forms.RadioButton


#Region "Validation"


#Region "Pressure"

    ''' <summary>
    ''' Rejects a blowdown pressure above the set pressure. An equal value passes. The check is
    ''' skipped, returning Nothing, when either unit box is empty or either text box is disabled.
    ''' For example, a set pressure of 100 psia with a blowdown of 105 psia gives 105 &gt; 100, so
    ''' the message is returned.
    ''' </summary>
    Private Function ValidateBlowdownPressureVsSet() As String
        Dim BlowdownPressureInValidUnits As Single
        Dim pressureInValidUnits As Single

        ' Without both units there is no common basis to compare, and a disabled set pressure
        ' field means the value does not apply.
        If Not (CMB_PressureUnits.Text <> "" AndAlso CMB_BlowdownPressureUnits.Text <> "" AndAlso TXT_Pressure.Enabled) Then
            Return Nothing
        End If
        If Not TXT_BlowdownPressure.Enabled Then
            Return Nothing
        End If
        ' Both values go through the same branch so they are compared on one basis: feet of head
        ' when Head is chosen, otherwise psia.
        If OPT_PressureControlType_Head.Checked Then
            ' Each value is multiplied by the feet factor of its own unit, so two different units
            ' can still be compared.
            BlowdownPressureInValidUnits = (CSingle(TXT_BlowdownPressure.Text) * Convert_To_Feet(CMB_BlowdownPressureUnits.Text))
            pressureInValidUnits = (CSingle(TXT_Pressure.Text) * Convert_To_Feet(CMB_PressureUnits.Text))
        Else
            ' Both values are converted to psia, so their units do not have to match.
            BlowdownPressureInValidUnits = ConvertPressure(CSingle(TXT_BlowdownPressure.Text), CMB_BlowdownPressureUnits.Text, "psia")
            pressureInValidUnits = ConvertPressure(CSingle(TXT_Pressure.Text), CMB_PressureUnits.Text, "psia")
        End If
        ' The test is a strict greater-than, so a blowdown equal to the set pressure is accepted.
        If BlowdownPressureInValidUnits > pressureInValidUnits AndAlso Not String.IsNullOrEmpty(TXT_BlowdownPressure.Text) AndAlso Not String.IsNullOrEmpty(TXT_Pressure.Text) Then
            Return ("Blowdown pressure must be less than or equal to the set pressure.")
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Requires the blowdown pressure to be strictly above the back (exit) pressure. It uses the
    ''' same skip rules and unit basis as the set pressure check. For example, a blowdown of 20 psia
    ''' and a back pressure of 20 psia gives 20 &lt;= 20, so the message is returned.
    ''' </summary>
    Private Function ValidateBlowdownPressureVsBack() As String
        Dim BlowdownPressureInValidUnits As Single
        Dim backPressureInValidUnits As Single

        ' This check is skipped when either unit box is empty or the back pressure field is
        ' disabled.
        If Not (CMB_BackPressureUnits.Text <> "" AndAlso CMB_BlowdownPressureUnits.Text <> "" AndAlso TXT_BackPressure.Enabled) Then
            Return Nothing
        End If
        If Not TXT_BlowdownPressure.Enabled Then
            Return Nothing
        End If
        If OPT_PressureControlType_Head.Checked Then
            BlowdownPressureInValidUnits = (CSingle(TXT_BlowdownPressure.Text) * Convert_To_Feet(CMB_BlowdownPressureUnits.Text))
            backPressureInValidUnits = (CSingle(TXT_BackPressure.Text) * Convert_To_Feet(CMB_BackPressureUnits.Text))
        Else
            BlowdownPressureInValidUnits = ConvertPressure(CSingle(TXT_BlowdownPressure.Text), CMB_BlowdownPressureUnits.Text, "psia")
            backPressureInValidUnits = ConvertPressure(CSingle(TXT_BackPressure.Text), CMB_BackPressureUnits.Text, "psia")
        End If
        ' Equality fails here, unlike the set pressure check, so the blowdown must sit above the
        ' exit pressure by a nonzero margin.
        If BlowdownPressureInValidUnits <= backPressureInValidUnits AndAlso Not String.IsNullOrEmpty(TXT_BlowdownPressure.Text) AndAlso Not String.IsNullOrEmpty(TXT_BackPressure.Text) Then
            Return ("Blowdown pressure must be greater than Exit pressure.")
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Requires the overpressure to be strictly above the blowdown pressure. The only guard is
    ''' whether the overpressure box is enabled. The unit boxes and the blowdown box are not
    ''' examined before converting.
    ''' </summary>
    Private Function ValidateOverPressure() As String
        Dim OverPressureInValidUnits As Single
        Dim BlowdownPressureInValidUnits As Single
        If TXT_Overpressure.Enabled Then
            If OPT_PressureControlType_Head.Checked Then
                OverPressureInValidUnits = (CSingle(TXT_Overpressure.Text) * Convert_To_Feet(CMB_OverpressureUnits.Text))
                BlowdownPressureInValidUnits = (CSingle(TXT_BlowdownPressure.Text) * Convert_To_Feet(CMB_BlowdownPressureUnits.Text))
            Else
                OverPressureInValidUnits = ConvertPressure(CSingle(TXT_Overpressure.Text), CMB_OverpressureUnits.Text, "psia")
                BlowdownPressureInValidUnits = ConvertPressure(CSingle(TXT_BlowdownPressure.Text), CMB_BlowdownPressureUnits.Text, "psia")
            End If
            ' Both operands of And are evaluated, which costs nothing here because both values
            ' were computed above. An equal overpressure and blowdown is rejected.
            If Not String.IsNullOrEmpty(TXT_Overpressure.Text) And OverPressureInValidUnits <= BlowdownPressureInValidUnits Then
                Return ("Overpressure must be greater than the Blowdown pressure.")
            End If
        End If
        Return Nothing
    End Function

#End Region

#Region "Remote Set Point"
    ''' <summary>
    ''' Requires the remote low setpoint to be strictly below the high setpoint. The check runs only
    ''' when both text boxes are non-empty and enabled. For example, a low of 50 psia and a high of
    ''' 50 psia gives 50 &gt;= 50, so the message is returned.
    ''' </summary>
    Private Function ValidateHighLow() As String
        Dim lowValInValidUnits, highValInValidUnits As Single
        If Not (TXT_RemoteSetpoint_High.Text <> "" AndAlso TXT_RemoteSetpoint_Low.Text <> "" AndAlso TXT_RemoteSetpoint_Low.Enabled) Then
            Return Nothing
        End If
        If Not TXT_RemoteSetpoint_High.Enabled Then
            Return Nothing
        End If
        ' The two setpoints have their own unit boxes, so each is converted with its own unit
        ' before the comparison.
        If OPT_PressureControlType_Head.Checked Then
            lowValInValidUnits = (CSingle(TXT_RemoteSetpoint_Low.Text) * Convert_To_Feet(CMB_RemoteSetpointUnits_Low.Text))
            highValInValidUnits = (CSingle(TXT_RemoteSetpoint_High.Text) * Convert_To_Feet(CMB_RemoteSetpointUnits_High.Text))
        Else
            lowValInValidUnits = ConvertPressure(CSingle(TXT_RemoteSetpoint_Low.Text), CMB_RemoteSetpointUnits_Low.Text, "psia")
            highValInValidUnits = ConvertPressure(CSingle(TXT_RemoteSetpoint_High.Text), CMB_RemoteSetpointUnits_High.Text, "psia")
        End If
        If lowValInValidUnits >= highValInValidUnits Then
            Return ("High Pressure Setpoint must be greater than the Low Pressure Setpoint.")
        End If
        Return Nothing
    End Function

#End Region

#End Region

#Region "Grids"

#Region "Leave Events"
#End Region


#Region "Common"

    'Error Message Popup
    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Drawing.Bitmap = Nothing)
        ' The hint is anchored at the current mouse position rather than at the cell, moved 10 px
        ' right and 30 px up. This keeps it off the pointer, so the mouse does not fall onto the
        ' hint and fire leave events.
        Dim hintPoint As Point = Cursor.Position
        'Offset the point by a few pixels so that the tooltip is not in the way for validation (on tooltip leave)
        hintPoint.X = hintPoint.X + 10
        hintPoint.Y = hintPoint.Y - 30
        ' HTML text is allowed, so a message with markup is rendered rather than shown raw. The
        ' optional image defaults to Nothing, which shows no icon.
        Dim args As ToolTipControllerShowEventArgs = New ToolTipControllerShowEventArgs()
        args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        ' Because AutoHide is False, the hint stays up until GRD_Transient_LeaveCell calls
        ' HideHint.
        args.AutoHide = False
        TTController.ShowHint(args, hintPoint)
    End Sub

#End Region

#Region "Transient Grids"

    ''' <summary>
    ''' Paints a warning icon on any non-empty transient cell that IsNumeric rejects. Numeric and
    ''' empty cells are left for the grid's normal drawing.
    ''' </summary>
    Private Sub GRD_Transient_DrawCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_TransientData_OpeningTransient.OwnerDrawCell, GRD_TransientData_ClosingTransient.OwnerDrawCell
        Dim val As String = sender.GetData(e.Row, e.Col)
        If Not String.IsNullOrEmpty(val) AndAlso Not IsNumeric(val) Then
            ' The icon starts 6 px left of the cell's left edge and is centered vertically. For
            ' example, bounds with Left=100, Top=20 and Height=24 give y=94 and x=20+(24-16)/2=24.
            ' Despite their names, y is the horizontal position and x the vertical one.
            Dim ImageSize As New Size(16, 16) 'Use the system thumb size
            'Start drawing a little bit off to the left
            Dim y As Integer = e.Bounds.Left - ImageSize.Width + 10
            'Center vertically
            Dim x As Integer = CInt(e.Bounds.Top + (e.Bounds.Height - ImageSize.Height) / 2)

            Dim DrawRectangle As New Rectangle(New Point(y, x), ImageSize)
            ' The cell is drawn normally first and the icon is drawn on top. Setting Handled tells
            ' the grid the cell is already painted.
            e.DrawCell()
            e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, DrawRectangle)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Skips row 0 and column 0, so only data cells are checked. Unparsable text gets an icon near
    ''' the right edge. A value that fails ValidateParameterMagnitude gets the icon moved to the
    ''' left edge. Columns past 4 are never range-checked, so strError stays Nothing and no icon is
    ''' drawn.
    ''' </summary>
    Private Sub GRD_CV_Xt_DrawCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_Cv_Xt.OwnerDrawCell
        If e.Col < 1 OrElse e.Row < 1 Then Exit Sub 'Just the Data
        Dim ImageSize As New Size(16, 16) 'Use the system thumb size
        'Start drawing a little bit off to the left
        Dim y As Integer = e.Bounds.Right - ImageSize.Width - 10
        'Center vertically
        Dim x As Integer = CInt(e.Bounds.Top + (e.Bounds.Height - ImageSize.Height) / 2)
        Dim DrawRectangle As New Rectangle(New Point(y, x), ImageSize)

        ' Double.TryParse is the number test for this grid, while the transient grids use
        ' IsNumeric.
        Dim val As String = sender.GetData(e.Row, e.Col)
        Dim strError As String = Nothing
        'Warn them with the error icon if Not a number or Not valid input
        If Not String.IsNullOrEmpty(val) Then
            Dim number As Double
            If Not Double.TryParse(val, number) Then
                'Create the cell background
                e.DrawCell()
                'Draw the error message icon
                e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, DrawRectangle)
                Exit Sub 'Not a number
            End If
            ' The cell text is copied into the scratch box because ValidateParameterMagnitude
            ' reads a text box. The hover handler and CheckGRD_Cv_Xt use the same box, so its text
            ' is whatever cell was checked last.
            TXT_CheckCvXt.Text = val
            ' Each column passes its own label and limits: Cv, xT, Open Percentage and Flow Area
            ' for columns 1 to 4. A non-Nothing result is treated as an error.
            Select Case e.Col
                Case 1
                    strError = ValidateParameterMagnitude(TXT_CheckCvXt, "Cv", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                Case 2
                    strError = ValidateParameterMagnitude(TXT_CheckCvXt, "xT", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                Case 3
                    strError = ValidateParameterMagnitude(TXT_CheckCvXt, "Open Percentage", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                Case 4
                    strError = ValidateParameterMagnitude(TXT_CheckCvXt, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
            End Select
            'Start drawing a little bit off to the left
            DrawRectangle.X = e.Bounds.Left - ImageSize.Width + 10
            'Errors
            If strError IsNot Nothing Then
                'Create the cell background
                e.DrawCell()
                'Draw the error message icon
                e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, DrawRectangle)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans the data cells row by row, from (1,1) across each row before moving down. It stops at
    ''' the first bad cell, shows a message box and sets ErrorsExist. It never sets the flag to
    ''' False, so the caller must start it at False.
    ''' </summary>
    Private Sub CheckGRD_Cv_Xt(ByRef ErrorsExist As Boolean)
        Dim numRows, numCols As Integer
        Dim val As String = Nothing
        ' Row 0 and column 0 are fixed, so the last index is the count minus one and both loops
        ' start at 1.
        numRows = GRD_Cv_Xt.Rows - 1
        numCols = GRD_Cv_Xt.Cols - 1
        For row As Integer = 1 To numRows
            For col As Integer = 1 To numCols
                val = GRD_Cv_Xt.GetData(row, col)
                Dim strError As String = Nothing
                'Warn them if Not a number or Not valid input
                If Not String.IsNullOrEmpty(val) Then
                    Dim number As Double
                    If Not Double.TryParse(val, number) Then
                        Dim Message As String = "Only real numbers are allowed for Cv/Xt data."
                        ' Any text that is not a number ends the scan here with a generic message,
                        ' before any range checking.
                        ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0) 'Not a number
                        ErrorsExist = True
                        Exit Sub
                    End If
                    ' Range checks reuse the scratch box and the same per-column limits as the
                    ' draw and hover handlers, so the icon, the hint and this message agree.
                    TXT_CheckCvXt.Text = val
                    Select Case col
                        Case 1
                            strError = ValidateParameterMagnitude(TXT_CheckCvXt, "Cv", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                        Case 2
                            strError = ValidateParameterMagnitude(TXT_CheckCvXt, "xT", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                        Case 3
                            strError = ValidateParameterMagnitude(TXT_CheckCvXt, "Open Percentage", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                        Case 4
                            strError = ValidateParameterMagnitude(TXT_CheckCvXt, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                    End Select
                    'Errors
                    If strError IsNot Nothing Then
                        ShowMessage(strError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                        ErrorsExist = True
                        Exit Sub
                    End If
                End If
            Next col
        Next row
    End Sub

    ''' <summary>
    ''' Shows in a hint the reason a Cv/xT cell would be flagged: a fixed message for text that is
    ''' not a number, or the text ValidateParameterMagnitude returns. Valid and empty cells show
    ''' nothing.
    ''' </summary>
    Private Sub GRD_CV_Xt_EnterCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Cv_Xt.MouseEnterCell
        If e.Col < 1 OrElse e.Row < 1 Then Exit Sub 'Just the Data
        Dim val As String = sender.GetData(e.Row, e.Col)
        Dim strError As String = Nothing
        If Not String.IsNullOrEmpty(val) Then
            Dim number As Double
            If Not Double.TryParse(val, number) Then
                ShowTooltip("", "Only real numbers are allowed. Please enter a new value.")
                Exit Sub
            End If
            TXT_CheckCvXt.Text = val
            Select Case e.Col
                Case 1
                    strError = ValidateParameterMagnitude(TXT_CheckCvXt, "Cv", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                Case 2
                    strError = ValidateParameterMagnitude(TXT_CheckCvXt, "xT", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                Case 3
                    strError = ValidateParameterMagnitude(TXT_CheckCvXt, "Open Percentage", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                Case 4
                    strError = ValidateParameterMagnitude(TXT_CheckCvXt, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
            End Select
            If strError IsNot Nothing Then
                ShowTooltip("", strError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only row 0 is excluded, so column 0 of the transient grids is checked for numbers too. Only
    ''' number format is checked here, not range.
    ''' </summary>
    Private Sub GRD_Transient_EnterCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_OpeningTransient.MouseEnterCell, GRD_TransientData_ClosingTransient.MouseEnterCell
        Dim val As String
        If e.Row < 1 Then Exit Sub 'Just the Data
        val = sender.GetData(e.Row, e.Col)
        If Not String.IsNullOrEmpty(val) Then
            If Not IsNumeric(val) Then
                ShowTooltip("", "Only real numbers are allowed.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves five grids and hides the hint on every leave, whether or not a hint was
    ''' shown. This is the only place in this file that closes a hint opened by ShowTooltip.
    ''' </summary>
    Private Sub GRD_Transient_LeaveCell(sender As Object, e As RowColEventArgs) Handles GRD_Constants.MouseLeaveCell, GRD_TransientData_OpeningTransient.MouseLeaveCell, GRD_TransientData_ClosingTransient.MouseLeaveCell, GRD_RateLimits.MouseLeaveCell, GRD_Cv_Xt.MouseLeaveCell
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Checks the opening transient grid and then the closing one. Every column from 0 is checked
    ''' in rows from 1. The first non-numeric cell in either grid shows a message, sets ErrorsExist
    ''' and ends the whole check, so the closing grid is only checked once the opening grid passes.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)
        Dim numRows, numCols As Integer
        Dim msg, dataStr As String
        msg = ""
        numRows = GRD_TransientData_OpeningTransient.Rows - 1
        For r As Integer = 1 To numRows
            ' The column count is read again on every row, but it is the same for each row.
            numCols = GRD_TransientData_OpeningTransient.Cols - 1
            For c As Integer = 0 To numCols
                dataStr = GRD_TransientData_OpeningTransient.GetData(r, c)
                If Not String.IsNullOrEmpty(dataStr) Then
                    If Not IsNumeric(dataStr) Then
                        msg = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0) 'Not a number
                        Exit Sub
                    End If
                End If
            Next c
        Next r
        ' Same scan as the opening grid above, with the same message.
        numRows = GRD_TransientData_ClosingTransient.Rows - 1
        For r As Integer = 1 To numRows
            numCols = GRD_TransientData_ClosingTransient.Cols - 1
            For c As Integer = 0 To numCols
                dataStr = GRD_TransientData_ClosingTransient.GetData(r, c)
                If Not String.IsNullOrEmpty(dataStr) Then
                    If Not IsNumeric(dataStr) Then
                        msg = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0) 'Not a number
                        Exit Sub
                    End If
                End If
            Next c
        Next r
    End Sub
#End Region

#Region "Rate Limits Grid"

    ''' <summary>
    ''' Rows from 2 and columns from 1 hold data. Column 0 holds each row's From Percent, column 1
    ''' the To Percent, and columns 2 and 3 the closing and opening rates. Invalid values get a
    ''' left-edge icon. The same rules are used by GRD_RateLimits_Enter and CheckGRD_RateLimits.
    ''' </summary>
    Private Sub GRD_RateLimits_Draw(sender As C1FlexGridClassic, e As OwnerDrawCellEventArgs) Handles GRD_RateLimits.OwnerDrawCell
        If e.Row < 2 Or e.Col < 1 Then Exit Sub 'Just the data
        Dim val As String
        Dim ImageSize As New Size(16, 16) 'Use the system thumb size
        'Start drawing a little bit off to the left
        Dim y As Integer = e.Bounds.Left - ImageSize.Width + 10
        'Center vertically
        Dim x As Integer = CInt(e.Bounds.Top + (e.Bounds.Height - ImageSize.Height) / 2)
        Dim DrawRectangle As New Rectangle(New Point(y, x), ImageSize)

        ' The last row has no To Percent limit, so its column 1 is never checked.
        If e.Row = sender.Rows - 1 And e.Col = 1 Then Exit Sub 'No limits in last row
        val = sender.GetData(e.Row, e.Col)
        If Not String.IsNullOrEmpty(val) Then
            If Not IsNumeric(val) Then
                e.DrawCell()
                e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, DrawRectangle)
                Exit Sub 'Not a number
            End If

            ' For example, with From=80, a To of 60 passes, a To of 80 fails because it is not
            ' below From, and a To of 0 fails because it is not above zero.
            Select Case e.Col
                Case 1
                    'Check for Percents greater than the previous column or less than or equal to 0
                    If sender.Rows = 3 Then Exit Sub 'Only one row
                    ' The To Percent is compared with the From Percent in column 0 of the same
                    ' row, read as text and converted.
                    If CSng(val) >= CSng(sender.TextMatrix(e.Row, 0)) Then
                        e.DrawCell()
                        e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, DrawRectangle)
                    Else
                        If CSng(val) <= 0 Then
                            e.DrawCell()
                            e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, DrawRectangle)
                        End If
                    End If
                Case 2
                    'Check for rates less than or equal to 0
                    If CSng(val) <= 0 Then
                        e.DrawCell()
                        e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, DrawRectangle)
                    End If
                Case 3
                    'Check for rates less than or equal to 0
                    If CSng(val) <= 0 Then
                        e.DrawCell()
                        e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, DrawRectangle)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Applies the rate limit rules from the draw handler, but shows the reason as a hint. Each
    ''' failing column gets its own message, and text that is not a number gets the generic one.
    ''' </summary>
    Private Sub GRD_RateLimits_Enter(sender As C1FlexGridClassic, e As RowColEventArgs) Handles GRD_RateLimits.MouseEnterCell
        If e.Row < 2 Or e.Col < 1 Then Exit Sub 'Just the data
        Dim val As String
        Dim Message As String
        If e.Row = sender.Rows - 1 And e.Col = 1 Then Exit Sub 'No limits in last row
        val = sender.GetData(e.Row, e.Col)
        If Not String.IsNullOrEmpty(val) Then
            Dim number As Double
            If Not Double.TryParse(val, number) Then
                ShowTooltip("", "Only real numbers are allowed.")
                Exit Sub
            End If

            Select Case e.Col
                Case 1
                    'Check for Percents greater than the previous column or less than or equal to 0
                    If sender.Rows = 3 Then Exit Sub 'Only one row
                    ' A To value equal to the From value is also rejected, so each row must span a
                    ' nonzero percent range.
                    If CSng(val) >= CSng(sender.TextMatrix(e.Row, 0)) Then
                        ShowTooltip("", "The To Percent value must be less than the From Percent value.  Please enter a new value.")
                    Else
                        If CSng(val) <= 0 Then
                            ShowTooltip("", "The Percentage values entered must be greater than zero. Please enter a new value.")
                        End If
                    End If
                Case 2
                    'Check for rates less than or equal to 0
                    If CSng(val) <= 0 Then
                        ShowTooltip("", "The closing rates must be greater than zero. Please enter a new value.")
                    End If
                Case 3
                    'Check for rates less than or equal to 0
                    If CSng(val) <= 0 Then
                        ShowTooltip("", "The opening rates must be greater than zero. Please enter a new value.")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Scans rate limit data row by row from (2,1). It skips column 1 of the last row, and stops at
    ''' the first failure with a message box and ErrorsExist set. In column 1 the To-versus-From
    ''' test runs before the greater-than-zero test. For example, From=50 and To=60 reports the
    ''' ordering message.
    ''' </summary>
    Private Sub CheckGRD_RateLimits(ByRef ErrorsExist As Boolean)
        Dim numRows, numCols As Integer
        Dim val As String

        numRows = GRD_RateLimits.Rows - 1
        For r As Integer = 2 To numRows
            numCols = GRD_RateLimits.Cols - 1
            For c As Integer = 1 To numCols
                ' Continue For skips only this cell. The rest of the last row, its closing and
                ' opening rates, is still checked.
                If r = GRD_RateLimits.Rows - 1 And c = 1 Then Continue For 'No limits in last row
                val = GRD_RateLimits.GetData(r, c)
                If Not String.IsNullOrEmpty(val) Then
                    Dim number As Double
                    If Not Double.TryParse(val, number) Then
                        Dim Message As String
                        ErrorsExist = True
                        Message = "Only real numbers are allowed for rate limit data."
                        ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                        Exit Sub
                    End If

                    Select Case c
                        Case 1
                            'Check for Percents greater than the previous column or less than or equal to 0
                            If GRD_RateLimits.Rows = 3 Then Exit Sub 'Only one row
                            If CSng(val) >= CSng(GRD_RateLimits.TextMatrix(r, 0)) Then
                                ErrorsExist = True

                                Dim Message As String = "The To Percent value must be less than the From Percent value for all rate limit data."
                                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                Exit Sub
                            End If
                            If CSng(val) <= 0 Then
                                ErrorsExist = True
                                Dim Message As String = "The Percentage values entered must be greater than zero rate limit data."
                                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                Exit Sub
                            End If
                        Case 2
                            'Check for rates less than or equal to 0
                            If CSng(val) <= 0 Then
                                ErrorsExist = True
                                Dim Message As String = "The closing rates must be greater than zero."
                                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                Exit Sub
                            End If
                        Case 3
                            'Check for rates less than or equal to 0
                            If CSng(val) <= 0 Then
                                ErrorsExist = True
                                Dim Message As String = "The opening rates must be greater than zero. Please enter a new value."
                                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                Exit Sub
                            End If
                    End Select
                End If
            Next c
        Next r
    End Sub
#End Region

#End Region


End Class
#End Region
