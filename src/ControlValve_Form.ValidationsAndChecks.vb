' Validates the control valve form's inputs and shows problems in three ways. Text boxes and combo
' boxes are rechecked on every change through lists of rule functions passed to ValidateInput. The
' transient grids and the percent-open grid are checked cell by cell in three places: a pass that
' reports the first bad cell in a message box and sets a caller's flag, owner-draw handlers that
' put a warning icon on bad cells, and mouse-enter handlers that explain the problem in a tooltip.
' The hover tooltip stays up until a mouse-leave handler hides it. The transient grid checks skip
' row 1 when it is the fixed starting row that LoadTransientFirstRow fills.
Imports C1.Win.C1FlexGrid

Partial Class ControlValve_Form
    Inherits Form

#Region "Validations & Checks"

    ''' <summary>Displays data entry form validation errors. </summary>
    Private Sub ValidateControlInputs() Handles _
        CHK_ElevationSame.CheckedChanged,
        CMB_ControlUnits.SelectedIndexChanged,
        CMB_InitialPressureUnits.SelectedIndexChanged,
        CMB_InitialTemperatureUnits.SelectedIndexChanged,
        TXT_Control.TextChanged,
        TXT_Elevation.TextChanged,
        TXT_ElevationOut.TextChanged,
        TXT_EventValue_FirstEvent.TextChanged,
        TXT_EventValue_SecondEvent.TextChanged,
        TXT_InitialPressure.TextChanged,
        TXT_InitialTemperature.TextChanged,
        TXT_JctNumber.TextChanged,
        TXT_DesignFactorJct.TextChanged

        ' Unit combos fire SelectedIndexChanged while units are being loaded, so validation waits
        ' until loading is finished and the text boxes hold consistent values.
        If IsLoadingUnits Then Exit Sub

        'Validate junction input
        ValidateJctNum(Me, TTP_InputInvalid)

        ' Each rule function returns an error string or Nothing. A Function lambda that ends
        ' without reaching Return gives Nothing, so a conditional rule with an unmet condition
        ' adds no error.
        ValidateInput(TXT_Control, New List(Of Func(Of String)) From {
                    Function() ValidateRequiredInput(TXT_Control),
                    Function() ValidateNumericInput(TXT_Control),
                    Function()
                        ' For a flow control valve the control value must be above zero. Otherwise
                        ' a pressure range check is applied only when pressure control is
                        ' selected, and any other control type gets no range check here.
                        If OPT_ValveType_FCV.Checked Then
                            Return CommonControls.ValidateParameterMagnitude(TXT_Control, "Control Flow", 0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                        Else
                            If OPT_ControlType_Pressure.Checked Then
                                Return ValidateSpecWinPressure(TXT_Control, CMB_ControlUnits, "Control Pressure", True)
                            End If
                        End If
                    End Function
                     }, TTP_InputInvalid)

        ' The final argument tells ValidateSpecWinPressure which interpretation of the entry
        ' applies, taken from whether the pressure option is checked.
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
                    Function() ValidateNumericInput(TXT_InitialPressure),
                    Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial pressure", OPT_InitialPressure_Pressure.Checked)
        }, TTP_InputInvalid)

        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
                   Function() ValidateNumericInput(TXT_InitialPressure),
                   Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial pressure", OPT_InitialPressure_Pressure.Checked)
        }, TTP_InputInvalid)

        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
                    Function() ValidateNumericInput(TXT_InitialTemperature),
                    Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)
        }, TTP_InputInvalid)

        ' The loss factor is required and may be zero, since it is passed
        ' magnitudeGreaterThanOrEqualTo with 0, not the strict check used for the valve
        ' coefficient below.
        ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
                   Function() ValidateRequiredInput(TXT_Loss),
                   Function() ValidateNumericInput(TXT_Loss),
                   Function() CommonControls.ValidateParameterMagnitude(TXT_Loss, "Loss Factor", 0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
       }, TTP_InputInvalid)

        ' The coefficient is required only when the fixed-loss option is checked. The numeric and
        ' magnitude rules always run, and the Cv or Kv option picks the name that appears in the
        ' message.
        ValidateInput(TXT_LossSourceFixed, New List(Of Func(Of String)) From {
                   Function()
                       If OPT_FixedLoss.Checked = True Then
                           Return ValidateRequiredInput(TXT_LossSourceFixed)
                       End If
                   End Function,
                     Function() ValidateNumericInput(TXT_LossSourceFixed),
                     Function() CommonControls.ValidateParameterMagnitude(TXT_LossSourceFixed, If(OPT_Loss_Cv.Checked, "Valve Cv", "Valve Kv"), 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
       }, TTP_InputInvalid)

        ' The design factor has no required rule, so an empty box passes that rule, but any entry
        ' must be numeric and above zero.
        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
                    Function() ValidateNumericInput(TXT_DesignFactorJct),
                    Function() CommonControls.ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0.0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
                      Function() ValidateRequiredInput(TXT_Elevation),
                      Function() ValidateNumericInput(TXT_Elevation)
           }, TTP_InputInvalid)

        ' The outlet elevation is required only when the outlet elevation is not marked the same
        ' as the inlet. It must still be numeric if something is typed.
        ValidateInput(TXT_ElevationOut, New List(Of Func(Of String)) From {
                      Function()
                          If CHK_ElevationSame.Checked = False Then
                              Return ValidateRequiredInput(TXT_ElevationOut)
                          End If
                      End Function,
                      Function() ValidateNumericInput(TXT_ElevationOut)
           }, TTP_InputInvalid)

        ValidateInput(TXT_EventValue_FirstEvent, New List(Of Func(Of String)) From {
                    Function() ValidateRequiredInput(TXT_EventValue_FirstEvent),
                    Function() ValidateNumericInput(TXT_EventValue_FirstEvent)
       }, TTP_InputInvalid)

        ValidateInput(TXT_EventValue_SecondEvent, New List(Of Func(Of String)) From {
                    Function() ValidateRequiredInput(TXT_EventValue_SecondEvent),
                    Function() ValidateNumericInput(TXT_EventValue_SecondEvent)
       }, TTP_InputInvalid)

        ' The xt box is required only with fixed loss. Its magnitude rule pairs 0 with
        ' magnitudeGreaterThan and 1 with magnitudeGreaterThanOrEqualTo, the same pairing the xT
        ' grid column uses.
        ValidateInput(TXT_Xt, New List(Of Func(Of String)) From {
                         Function()
                             If OPT_FixedLoss.Checked = True Then
                                 Return ValidateRequiredInput(TXT_Xt)
                             End If
                         End Function,
                          Function() ValidateNumericInput(TXT_Xt),
                     Function() CommonControls.ValidateParameterMagnitude(TXT_Xt, "Valve xt",
                                                                          0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan,
                                                                          1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
        }, TTP_InputInvalid)

        ' The inner diameter has no required rule, so it may be left empty. Any entry must be
        ' numeric and pass the greater-than-zero magnitude check.
        ValidateInput(TXT_ID, New List(Of Func(Of String)) From {
                    Function() ValidateNumericInput(TXT_ID),
                     Function() CommonControls.ValidateParameterMagnitude(TXT_ID, "Valve Inner Diameter",
                                                                          0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan,
                                                                          1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

    End Sub

    ''' <summary>
    ''' Shows an HTML-enabled hint near the mouse. AutoHide is off, so the hint stays until
    ''' TTController.HideHint is called, which the grid mouse-leave handler does.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As Bitmap = Nothing)
        Dim tmpPoint As Point = Cursor.Position
        ' Shifts the hint right and up from the cursor, for example a cursor at (200, 300) places
        ' it at (210, 270), so the beak does not sit under the pointer.
        tmpPoint.X += 10
        tmpPoint.Y -= 30

        Dim args As DevExpress.Utils.ToolTipControllerShowEventArgs = New DevExpress.Utils.ToolTipControllerShowEventArgs()
        args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        args.AutoHide = False
        TTController.ShowHint(args, tmpPoint)

    End Sub

    ''' <summary>
    ''' Scans both transient grids and stops at the first non-numeric cell, showing one message.
    ''' ErrorsExist is only ever set to True, never cleared, so the caller must start it at False.
    ''' Empty cells are accepted.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)
        Dim ErrMsg As String = ""
        Const MB_OK As Int32 = 0
        Const MB_ICONEXCLAMATION As Int32 = 48

        'Initialized to 2 to skip headers and first row
        Dim iFromRow As Integer = If(Not OPT_StartTransient_Time.Checked OrElse OPT_TransientParameter_Cv.Checked, 1, 2)

        For iRow As Integer = iFromRow To GRD_ControlTransientData_FirstTransient.Rows - 1
            ' Columns start at 0 here, unlike the draw and hover handlers, which skip column 0.
            For iCol As Integer = 0 To GRD_ControlTransientData_FirstTransient.Cols - 1

                Dim strTemp As String = GRD_ControlTransientData_FirstTransient.GetData(iRow, iCol)

                ' IsNumeric is the test, so any text it accepts passes, not only plain decimals.
                If Not String.IsNullOrEmpty(strTemp) AndAlso Not IsNumeric(strTemp) Then
                    ErrMsg = "Only real numbers are allowed for transient data fields."
                    ErrorsExist = True
                    ShowMessage(ErrMsg, MB_OK,
                                     MB_ICONEXCLAMATION,
                                     Me)

                    Exit Sub
                End If
            Next
        Next

        ' The second transient grid always starts at row 1, whatever options are set, so only its
        ' header row is skipped.
        For iRow As Integer = 1 To GRD_ControlTransientData_SecondTransient.Rows - 1
            For iCol As Integer = 0 To GRD_ControlTransientData_SecondTransient.Cols - 1

                Dim strTemp As String = GRD_ControlTransientData_SecondTransient.GetData(iRow, iCol)

                If Not String.IsNullOrEmpty(strTemp) AndAlso Not IsNumeric(strTemp) Then
                    ErrMsg = "Only real numbers are allowed for transient data fields."
                    ErrorsExist = True
                    ShowMessage(ErrMsg, MB_OK,
                                     MB_ICONEXCLAMATION,
                                     Me)

                    Exit Sub
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Marks non-numeric cells in either transient grid with a warning icon, using the same
    ''' start-row rule as CheckGRDS_Transient. Valid cells are left to the grid's normal drawing.
    ''' </summary>
    Private Sub GRD_Transient_DrawCell(sender As C1FlexGrid, e As OwnerDrawCellEventArgs) _
        Handles GRD_ControlTransientData_FirstTransient.OwnerDrawCell, GRD_ControlTransientData_SecondTransient.OwnerDrawCell
        'Initialized to 2 to skip headers and first row
        Dim iFromRow As Integer = If(Not OPT_StartTransient_Time.Checked OrElse OPT_TransientParameter_Cv.Checked, 1, 2)

        ' Column 0 and the rows before the start row never get an icon.
        If e.Col < 1 OrElse e.Row < iFromRow Then Exit Sub

        Dim strTemp As String = sender.GetData(e.Row, e.Col)

        'Default icon size
        Dim iconsize As New Size(16, 16)

        If Not String.IsNullOrEmpty(strTemp) AndAlso Not IsNumeric(strTemp) Then
            ' Calculate icon position
            Dim iconX As Integer = e.Bounds.Left - iconsize.Width + 10
            ' The division gives a Double that is converted back to Integer, which centres the
            ' icon vertically. For example Top 40 and Height 20 give 42.
            Dim iconY As Integer = e.Bounds.Top + (e.Bounds.Height - iconsize.Height) / 2
            Dim iconRectangle As New Rectangle(iconX, iconY, iconsize.Width, iconsize.Height)

            ' Draw the cell (the table cell background color, text, etc.)
            e.DrawCell()

            ' Draw an icon at the left of the cell.
            e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconRectangle)

        End If
    End Sub

    ''' <summary>
    ''' Shows a tooltip when the mouse enters a non-numeric transient cell. It uses the same row and
    ''' column limits as the draw handler so the tooltip matches the cells that carry an icon.
    ''' </summary>
    Private Sub GRD_Transient_EnterCell(sender As C1FlexGrid, e As RowColEventArgs) _
        Handles GRD_ControlTransientData_FirstTransient.MouseEnterCell, GRD_ControlTransientData_SecondTransient.MouseEnterCell
        '2 = skip headers and first row, 1 = skip headers
        Dim iFromRow As Integer = If(Not OPT_StartTransient_Time.Checked OrElse OPT_TransientParameter_Cv.Checked, 1, 2)


        If e.Col < 1 OrElse e.Row < iFromRow Then Exit Sub

        Dim strTemp As String = sender.GetData(e.Row, e.Col)

        ' Empty cells are valid input, so no tooltip is shown for them.
        If String.IsNullOrEmpty(strTemp) Then
            Exit Sub
        End If

        If Not IsNumeric(strTemp) Then

            ShowTooltip("", "Only real numbers are allowed.")
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' One handler serves all three grids, so a hint shown by either enter handler is removed when
    ''' the mouse leaves the cell.
    ''' </summary>
    Private Sub GRD_Transient_LeaveCell(Sender As Object, e As RowColEventArgs) Handles GRD_ControlTransientData_FirstTransient.MouseLeaveCell, GRD_PctOpen.MouseLeaveCell, GRD_ControlTransientData_SecondTransient.MouseLeaveCell
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Checks every filled data cell of the percent-open grid. A cell must parse as a Double and
    ''' pass the range check for its column. The first failure shows a message, sets ErrorsExist and
    ''' ends the scan. Empty cells are skipped.
    ''' </summary>
    Private Sub CheckGRDPctOpen(ByRef ErrorsExist As Boolean)
        Dim ErrMsg As String = Nothing
        For iRow As Integer = 1 To (GRD_PctOpen.Rows - 1)
            For iCol As Integer = 1 To (GRD_PctOpen.Cols - 1)

                Dim strTemp As String = GRD_PctOpen.GetData(iRow, iCol)

                If String.IsNullOrEmpty(strTemp) Then
                    Continue For
                End If

                ' Double.TryParse is used here while the transient checks use IsNumeric, so the
                ' two grids may accept slightly different text.
                Dim dblValue As Double = Nothing
                If Not Double.TryParse(strTemp, dblValue) Then
                    ErrMsg = "Only real numbers are allowed for characteristic data."
                    ShowMessage(ErrMsg, 0,
                                     vbExclamation,
                                     Me)
                    ErrorsExist = True
                    Exit Sub
                End If

                'Validate parameter 
                Dim txtTEMP As New TextBox
                txtTEMP.Text = strTemp

                ' Column 1 is checked with the bounds 0 and 100. Column 2 takes its message name
                ' from the header cell (0, 2). Column 3 must not be negative. Column 4 uses the
                ' same 0 and 1 pairing as the xt box.
                Select Case iCol
                    Case 1
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtTEMP, "Open Percentage", 0%, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                    Case 2
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtTEMP, GRD_PctOpen.TextMatrix(0, 2), 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                    Case 3
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtTEMP, "Flow Area", 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                    Case 4
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtTEMP, "xT", 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                End Select

                ' A Nothing result means the value passed. Any string is the message shown to the
                ' user.
                If ErrMsg IsNot Nothing Then
                    ShowMessage(ErrMsg, 0,
                                     vbExclamation,
                                     Me)
                    ErrorsExist = True
                    Exit Sub
                End If

            Next
        Next

    End Sub


    ''' <summary>
    ''' Draws the warning icon on percent-open cells that fail the same parse and range checks as
    ''' CheckGRDPctOpen. Header cells, empty cells and valid cells are drawn by the grid as usual.
    ''' </summary>
    Private Sub GRD_PctOpen_Validate(sender As C1FlexGrid, E As OwnerDrawCellEventArgs) Handles GRD_PctOpen.OwnerDrawCell
        Dim strTemp As String = sender.GetData(E.Row, E.Col)
        Dim ErrMsg As String = Nothing
        Dim iconSize As New Size(16, 16)

        Dim GoodEntry As Boolean = False

        'Default icon position (right of the cell)
        Dim iconX As Integer = E.Bounds.Right - iconSize.Width
        Dim iconY As Integer = E.Bounds.Top + (E.Bounds.Height - iconSize.Height) / 2
        Dim iconRectangle As New Rectangle(iconX, iconY, iconSize.Width, iconSize.Height)

        If E.Row > 0 AndAlso E.Col > 0 Then
            If Not String.IsNullOrEmpty(strTemp) Then

                Dim dblValue As Double = Nothing
                If Not Double.TryParse(strTemp, dblValue) Then
                    ' Draw the cell (the table cell background color, text, etc.)
                    E.DrawCell()

                    ' Draw an icon at the right of the cell.
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconRectangle)

                    Exit Sub
                End If

                'Validate parameter
                Dim txtbox As New TextBox
                txtbox.Text = strTemp
                Select Case E.Col
                    Case 1
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtbox, "Open Percentage", 0%, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                    Case 2
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtbox, GRD_PctOpen.TextMatrix(0, 2), 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                    Case 3
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtbox, "Flow Area", 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                    Case 4
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtbox, "xT", 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                End Select

                ' A range failure moves the icon to the left edge, the same offset as the
                ' transient grids (Left minus 6), so a value that does not parse and a value out
                ' of range show their icons on opposite sides. The vertical position stays the
                ' same as before.
                iconX = E.Bounds.Left - iconSize.Width + 10
                iconY = E.Bounds.Top + (E.Bounds.Height - iconSize.Height) / 2
                iconRectangle.X = iconX

                If ErrMsg IsNot Nothing Then

                    ' Draw the cell (the table cell background color, text, etc.)
                    E.DrawCell()

                    ' Draw an icon at the left of the cell.
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconRectangle)

                    Exit Sub
                End If
            Else
                GoodEntry = True
            End If
        Else
            GoodEntry = True
        End If

    End Sub

    ''' <summary>
    ''' Tooltip companion to GRD_PctOpen_Validate. It repeats the same parse and per-column range
    ''' checks and shows either the parse message or the validator's own message for the hovered
    ''' cell.
    ''' </summary>
    Private Sub GRD_PctOpen_EnterCell(sender As C1FlexGrid, e As RowColEventArgs) Handles GRD_PctOpen.MouseEnterCell
        Dim strTemp As String = sender.GetData(e.Row, e.Col)
        Dim ErrMsg As String = Nothing

        Dim GoodEntry As Boolean = False

        If e.Row > 0 AndAlso e.Col > 0 Then
            If Not String.IsNullOrEmpty(strTemp) Then

                Dim dblValue As Double = Nothing
                If Not Double.TryParse(strTemp, dblValue) Then

                    ShowTooltip("", "Only real numbers are allowed.")
                    Exit Sub
                End If

                Dim txtTEMP As New TextBox
                txtTEMP.Text = strTemp
                ' Unlike the temporary boxes in the other two percent-open checks, this one is
                ' attached to the form before validation.
                txtTEMP.Parent = Me
                Select Case e.Col
                    Case 1
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtTEMP, "Open Percentage", 0%, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                    Case 2
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtTEMP, GRD_PctOpen.TextMatrix(0, 2), 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                    Case 3
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtTEMP, "Flow Area", 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                    Case 4
                        ErrMsg = CommonControls.ValidateParameterMagnitude(txtTEMP, "xT", 0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0!, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                End Select

                If ErrMsg IsNot Nothing Then
                    ShowTooltip("", ErrMsg)
                    Exit Sub
                End If
            Else
                GoodEntry = True
            End If
        Else
            GoodEntry = True
        End If

    End Sub

    ''' <summary>
    ''' Fills the first data row of a transient grid only when the parameter is a set point and the
    ''' transient starts on time. With any other combination the row is left as it is.
    ''' </summary>
    Private Sub LoadTransientFirstRow(GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        If OPT_TransientParameter_SetPoint.Checked = False OrElse OPT_StartTransient_Time.Checked = False Then Exit Sub
        With GRD
            ' Row 1 is painted in the system control color across every data column to set it
            ' apart from editable rows. The checks skip this row when the transient starts on time
            ' and the parameter is not Cv.
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor,
                  1, 1, 1, .Cols - 1) = SystemColors.Control
            ' The first time point is always 0.
            .TextMatrix(1, 1) = "0"

            ' In absolute mode the starting value copies the control entry, or "Undefined" if that
            ' entry is not numeric. In the other mode the starting value is fixed at 100.
            If OPT_AbsoluteTransient_Absolute.Checked = True Then
                If IsNumeric(TXT_Control.Text) Then
                    .TextMatrix(1, 2) = TXT_Control.Text
                Else
                    .TextMatrix(1, 2) = "Undefined"
                End If
            Else
                .TextMatrix(1, 2) = "100"
            End If
        End With
    End Sub

#End Region 'Validations & Checks


End Class 'ControlValve_Form
