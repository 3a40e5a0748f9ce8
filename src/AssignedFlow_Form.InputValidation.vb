' Checks the user's input on this flow junction form and reports problems through the tooltip
' object tt and message boxes. One handler re-runs every field check whenever any watched control
' changes, and it skips all checks while the loading flags are set. The two transient data grids
' are checked in three ways: a scan that stops at the first bad cell, an icon drawn on each bad
' cell, and a hover hint. All three use the same rule for which rows to skip.
Imports DevExpress.Utils

Partial Friend Class AssignedFlow_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every listed control event leads here, so each single edit re-checks every field and
    ''' refreshes all warnings, not just the field that changed.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_JctNumber.TextChanged, TXT_Elevation.TextChanged, CMB_TemperatureUnits.SelectedIndexChanged, TXT_Temperature.EnabledChanged, TXT_Temperature.TextChanged, TXT_Flow.TextChanged, TXT_EventValue_FirstEvent.TextChanged, TXT_EventValue_SecondEvent.TextChanged, TXT_Amplitude.TextChanged, TXT_Frequency.TextChanged, TXT_ReferencePressure.TextChanged, OPT_ReferencePressure_Pressure.CheckedChanged, TXT_DesignFactorJct.TextChanged, CMB_InitialTemperatureUnits.SelectedIndexChanged, TXT_InitialTemperature.TextChanged, CMB_InitialPressureUnits.SelectedIndexChanged, TXT_InitialPressure.TextChanged, TXT_Loss.TextChanged
        If IsLoading OrElse LoadingUnits Then Exit Sub

        ValidateJctNum(Me, tt)

        ' Each field gets a list of check closures in a fixed order: presence, then numeric form,
        ' then range. Flow also gets ValidateFlow.
        ValidateInput(TXT_Flow, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_Flow), Function() ValidateNumericInput(TXT_Flow), Function() ValidateFlow()}, tt)

        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_Elevation), Function() ValidateNumericInput(TXT_Elevation)}, tt)

        ValidateInput(TXT_EventValue_FirstEvent, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_EventValue_FirstEvent), Function() ValidateNumericInput(TXT_EventValue_FirstEvent)}, tt)

        ValidateInput(TXT_EventValue_SecondEvent, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_EventValue_SecondEvent), Function() ValidateNumericInput(TXT_EventValue_SecondEvent)}, tt)

        ' Frequency and amplitude get no required-input check, unlike the fields above.
        ValidateInput(TXT_Frequency, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_Frequency)}, tt)

        ValidateInput(TXT_Amplitude, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_Amplitude)}, tt)

        ' The pressure range check reads the units combo, so a change of units also re-runs this
        ' check.
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_InitialPressure), Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial pressure", True)}, tt)

        '04apr2019 heatoptions

        If OPT_HeatType_Enthalpy.Checked Then

            ' The heat type option decides whether the two temperature boxes are range-checked as
            ' enthalpy or as temperature, with the same units combos either way.
            ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_InitialTemperature), Function() ValidateSpecWinEnthalpy(TXT_InitialTemperature, CMB_InitialTemperatureUnits)}, tt)

            ' When the temperature box is disabled, the first closure returns Nothing and skips
            ' the required check. The numeric and range checks are still in the list.
            ValidateInput(TXT_Temperature, New List(Of Func(Of String)) From {Function() If(TXT_Temperature.Enabled = False, Nothing, ValidateRequiredInput(TXT_Temperature)), Function() ValidateNumericInput(TXT_Temperature), Function() ValidateSpecWinEnthalpy(TXT_Temperature, CMB_TemperatureUnits)}, tt)

        Else

            ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_InitialTemperature), Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)}, tt)

            ValidateInput(TXT_Temperature, New List(Of Func(Of String)) From {Function() If(TXT_Temperature.Enabled = False, Nothing, ValidateRequiredInput(TXT_Temperature)), Function() ValidateNumericInput(TXT_Temperature), Function() ValidateSpecWinTemperature(TXT_Temperature, CMB_TemperatureUnits)}, tt)

        End If

        ' Loss must be zero or more. The design factor below must be strictly greater than zero.
        ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_Loss), Function() ValidateParameterMagnitude(TXT_Loss, "Loss factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, tt)

        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_DesignFactorJct), Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Loss factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, tt)

    End Sub

    ''' <summary>
    ''' ErrorsExist is only ever set to True here and never reset, so the caller must clear it
    ''' first. The scan stops at the first populated cell that is not numeric and shows one message.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)

        Dim sError As String = ""

        ' Rows start at 2 when the time start option is checked, otherwise at 1. For example, with
        ' Rows = 5 and time checked, rows 2 to 4 are scanned.
        For i As Integer = If(Me.OPT_StartTransient_Time.Checked, 2, 1) To Me.GRD_TransientData_FirstTransient.Rows - 1
            For j As Integer = 0 To Me.GRD_TransientData_FirstTransient.Cols - 1

                'Check each cell that is populated

                Dim stmpData As String = Me.GRD_TransientData_FirstTransient.GetData(i, j)

                ' Empty cells are allowed. Only cells that hold text must be numeric.
                If Not String.IsNullOrEmpty(stmpData) Then
                    If Not IsNumeric(stmpData) Then
                        sError = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(sError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                        Exit Sub
                    End If
                End If
            Next
        Next

        ' The second grid always starts at row 1, whatever the start option.
        For i As Integer = 1 To Me.GRD_TransientData_SecondTransient.Rows - 1
            For j As Integer = 0 To Me.GRD_TransientData_SecondTransient.Cols - 1

                'Check each cell that is populated

                Dim stmpData As String = Me.GRD_TransientData_SecondTransient.GetData(i, j)

                If Not String.IsNullOrEmpty(stmpData) Then
                    If Not IsNumeric(stmpData) Then
                        sError = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(sError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                        Exit Sub
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns a message when the flow is zero or negative, and Nothing otherwise. For example, "0"
    ''' and "-3" give the message, while "" gives Nothing because empty text is never converted.
    ''' </summary>
    Friend Function ValidateFlow() As String

        Dim NegativeExists = If(Not String.IsNullOrEmpty(Me.TXT_Flow.Text), CSingle(Me.TXT_Flow.Text, False, False) <= 0, False)

        If NegativeExists Then
            Return "Only positive flow rates can be accepted for this junction type."
        End If

        Return Nothing

    End Function

    Private Sub GRD_Transient_DrawCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_TransientData_FirstTransient.OwnerDrawCell, GRD_TransientData_SecondTransient.OwnerDrawCell

        ' AndAlso binds tighter than OrElse, so row 0 is always skipped, and row 1 is skipped only
        ' in the first grid when the time start option is checked. This matches the scan in
        ' CheckGRDS_Transient.
        If e.Row < 1 OrElse e.Row < 2 AndAlso sender Is Me.GRD_TransientData_FirstTransient AndAlso Me.OPT_StartTransient_Time.Checked Then Exit Sub

        Dim s As String = sender.GetData(e.Row, e.Col)
        ' The default cell is drawn first so that the warning icon is painted over it.
        e.DrawCell()

        If Not String.IsNullOrEmpty(s) Then
            If Not IsNumeric(s) Then
                Dim iconSize As New Size(16, 16)
                ' The icon starts 6 pixels left of the cell edge: with Left = 100 it starts at 94.
                ' It is centred vertically: with Height = 20 the top is Top + 2.
                Dim iconLeft As Integer = e.Bounds.Left - iconSize.Width + 10
                Dim iconTop As Integer = CInt(e.Bounds.Top + (e.Bounds.Height - iconSize.Height) / 2)
                Dim iconBounds As Rectangle = New Rectangle(iconLeft, iconTop, iconSize.Width, iconSize.Height)

                e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconBounds)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The hint is placed 10 pixels right of and 30 pixels above the cursor. AutoHide is off, so it
    ''' stays visible until HideHint is called when the mouse leaves the cell.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As Bitmap = Nothing)

        Dim p As Point
        p = Cursor.Position
        p.X = p.X + 10
        p.Y = p.Y - 30

        Dim args As ToolTipControllerShowEventArgs
        args = New ToolTipControllerShowEventArgs()
        args.AllowHtmlText = DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        args.AutoHide = False
        TTController.ShowHint(args, p)

    End Sub

    Private Sub GRD_Transient_EnterCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseEnterCell, GRD_TransientData_SecondTransient.MouseEnterCell

        ' Uses the same row-skip rule as the drawing handler, so hints appear only on cells that
        ' can show the warning icon.
        If e.Row < 1 OrElse e.Row < 2 AndAlso sender Is Me.GRD_TransientData_FirstTransient AndAlso Me.OPT_StartTransient_Time.Checked Then Exit Sub

        Dim s As String = sender.GetData(e.Row, e.Col)

        If Not String.IsNullOrEmpty(s) Then
            If Not IsNumeric(s) Then
                ShowTooltip("", "Only real numbers are allowed.")
            End If
        End If

    End Sub

    Private Sub GRD_Transient_LeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseLeaveCell, GRD_TransientData_SecondTransient.MouseLeaveCell
        ' Needed because hints shown by ShowTooltip do not hide by themselves.
        TTController.HideHint()
    End Sub
End Class
