' Handles the check valve form's grid interaction and input checks: mouse-wheel scrolling for five
' FlexGrid controls, Ctrl+V paste into the Cv vs theta grid, a help link, revalidation of the
' form's text inputs, and flagging of non-numeric constants. Option Compare Text makes this file's
' string comparisons case-insensitive. The constants grid is checked in three places with the same
' rule: from row 4 down, a value that is not blank must parse as a Double when column 0 of its row
' holds a name. Hover tooltips go through TTController, and because ShowTooltip turns off
' auto-hide they stay up until the leave-cell handler hides them.
Option Compare Text

Partial Class CheckValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization

    Private Enum meditGridTypeEnum
        meditGridTypeMultipliers
        meditGridTypeCvTheta
        meditGridTypeOpenClosing
    End Enum
    Private Enum transientTypeEnum
        transientTypeOpening
        transientTypeClosing
    End Enum

#Region "Grid Mouse Wheel"
    'allow scrolling with the mouse over the grid cells instead of the scroll bar
    Private Sub GRD_Constants_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Constants.MouseWheel
        With GRD_Constants
            ' Positive Delta means the wheel rolled up, so the view moves up five rows while the
            ' top row is past the first; negative Delta moves down five only while the last
            ' visible row is short of the row count.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    Private Sub GRD_CvVsTheta_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_CvVsTheta.MouseWheel
        With GRD_CvVsTheta
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    Private Sub GRD_LossMultiplier_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_LossMultiplier.MouseWheel
        With GRD_LossMultiplier
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' This handler, unlike the other four, has no Handles clause, so it takes effect only when
    ''' attached at run time with AddHandler.
    ''' </summary>
    Private Sub GRD_TransientData_ClosingTransient_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        With GRD_TransientData_ClosingTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    Private Sub GRD_TransientData_OpeningTransient_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_OpeningTransient.MouseWheel
        With GRD_TransientData_OpeningTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
#End Region 'Allow scrolling with the mouse

#Region "Specwin - Dataset scrolling"
    Private Sub GRD_CvVsTheta_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_CvVsTheta.KeyDownEdit
        ' Keys.Control is compared for equality, so only plain Ctrl+V triggers the paste;
        ' Ctrl+Shift+V leaves e.Modifiers unequal and is ignored.
        If (e.Modifiers = Keys.Control And e.KeyCode = Keys.V) Then
            'Defocus from other controls to enact textchanged event
            BTN_EditCvThetaGrid.Focus()
            SpecWindowPasteMultipliers(GRD_CvVsTheta, False)
        End If
    End Sub
#End Region 'Specwin - Dataset scrolling

    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        ' Opens the help entry stored in HelpLinks under the Layers_SettingsMoved key.
        HelpLinks(HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Any one of these events reruns every check below, so all fields are revalidated together and
    ''' all share the TTP_InputInvalid tooltip. TXT_InitialPressure, TXT_InitialTemperature and
    ''' TXT_DesignFactorJct are not in the Handles list, so their checks rerun only when one of the
    ''' listed controls changes.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_Elevation.TextChanged, TXT_ElevationOut.TextChanged,
        CHK_ElevationSame.CheckedChanged, TXT_JctNumber.TextChanged, TXT_CloseVelocity.TextChanged,
        TXT_RestrictedArea.TextChanged, TXT_FD.TextChanged, TXT_FL.TextChanged, TXT_xt.TextChanged,
        TXT_ID.TextChanged, TXT_DeltaPressure.TextChanged, TXT_UserBaseArea.TextChanged,
        TXT_UserBaseArea.EnabledChanged, TXT_Loss.TextChanged, OPT_Loss_KConstant.CheckedChanged
        ' Skipped while IsLoadingUnits is set, so the bulk text changes made during unit loading
        ' do not each trigger a full validation pass.
        If IsLoadingUnits Then Exit Sub

        Dim ThisForm As iCommonJunctionForm = Me
        ValidateJctNum(ThisForm, TTP_InputInvalid)
        ' Each check is a lambda, so it runs only when ValidateInput calls it. A check that passes
        ' returns Nothing, as the conditional checks below show.
        ValidateInput(TXT_RestrictedArea, New List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(TXT_RestrictedArea),
                        Function() ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                        TTP_InputInvalid)
        ' Base area is required only while the box is enabled. EnabledChanged is among the handled
        ' events, so enabling or disabling the box rechecks it at once.
        ValidateInput(TXT_UserBaseArea, New List(Of Func(Of String)) From {
                        Function() If(TXT_UserBaseArea.Enabled, ValidateRequiredInput(TXT_UserBaseArea), Nothing),
                        Function() ValidateNumericInput(TXT_UserBaseArea),
                        Function() ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                        TTP_InputInvalid)
        ' The name in the message follows the selected loss option: K constant gives "Loss
        ' Factor", Cv gives "Valve Cv", and any other choice gives "Valve Kv". Zero passes here
        ' because this check uses GreaterThanOrEqualTo.
        ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(TXT_Loss),
                        Function() ValidateNumericInput(TXT_Loss),
                        Function() ValidateParameterMagnitude(TXT_Loss,
                                                              If(OPT_Loss_KConstant.Checked, "Loss Factor", If(OPT_Loss_Cv.Checked, "Valve Cv", "Valve Kv")),
                                                              0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                        TTP_InputInvalid)
        ValidateInput(TXT_CloseVelocity, New List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(TXT_CloseVelocity),
                        Function() ValidateNumericInput(TXT_CloseVelocity)},
                        TTP_InputInvalid)
        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(TXT_Elevation),
                        Function() ValidateNumericInput(TXT_Elevation)},
                        TTP_InputInvalid)
        ' When CHK_ElevationSame is checked, the outlet elevation may be blank, but any text typed
        ' there must still be numeric.
        ValidateInput(TXT_ElevationOut, New List(Of Func(Of String)) From {
                      Function() If(CHK_ElevationSame.Checked, Nothing, ValidateRequiredInput(TXT_ElevationOut)),
                      Function() ValidateNumericInput(TXT_ElevationOut)},
                      TTP_InputInvalid)
        ' The pressure check also reads the units combo box, so the same number can pass or fail
        ' depending on the units selected.
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(TXT_InitialPressure),
                        Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)},
                        TTP_InputInvalid)
        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(TXT_InitialTemperature),
                        Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)},
                        TTP_InputInvalid)
        ' xt, FL and FD all pass 0 with magnitudeGreaterThan and 1 with
        ' magnitudeGreaterThanOrEqualTo. Most other fields pass magnitudeNoMinimum as the second
        ' type.
        ValidateInput(TXT_xt, New List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(TXT_xt),
                        Function() ValidateNumericInput(TXT_xt),
                        Function() ValidateParameterMagnitude(TXT_xt, "Valve xt", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)},
                        TTP_InputInvalid)
        ValidateInput(TXT_FL, New List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(TXT_FL),
                        Function() ValidateParameterMagnitude(TXT_FL, "FL", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)},
                        TTP_InputInvalid)
        ValidateInput(TXT_FD, New List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(TXT_FD),
                        Function() ValidateParameterMagnitude(TXT_FD, "FD", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)},
                        TTP_InputInvalid)
        ' ID passes 1 as its second value, but with magnitudeNoMinimum rather than the bounded
        ' type used for xt, FL and FD.
        ValidateInput(TXT_ID, New List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(TXT_ID),
                        Function() ValidateParameterMagnitude(TXT_ID, "ID", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                        TTP_InputInvalid)
        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(TXT_DesignFactorJct),
                        Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                        TTP_InputInvalid)
        ' A delta reopen pressure of exactly 0 is accepted, since this check uses
        ' GreaterThanOrEqualTo.
        ValidateInput(TXT_DeltaPressure, New List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(TXT_DeltaPressure),
                        Function() ValidateNumericInput(TXT_DeltaPressure),
                        Function() ValidateParameterMagnitude(TXT_DeltaPressure, "Delta Reopen Pressure", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                        TTP_InputInvalid)

    End Sub

#Region "Grid - Constants"
    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Bitmap = Nothing)
        'Show a tooltip above what the cursor's position is when the program determines its location for the tooltip's
        '2nd argument. This allows the tooltip to be seen in all form border styles.
        Dim EventArgs As New DevExpress.Utils.ToolTipControllerShowEventArgs
        ' The point is moved 10 pixels right and 30 pixels up from the cursor. A cursor at (500,
        ' 300) gives a hint anchored at (510, 270).
        Dim pnt As Point = Cursor.Position
        pnt.X += 10
        pnt.Y -= 30
        EventArgs.AllowHtmlText = False
        EventArgs.Title = Title
        EventArgs.ToolTip = Tip
        EventArgs.ImageOptions.Image = Image
        EventArgs.ShowBeak = True
        ' With AutoHide off, the hint stays visible until GRD_Constants_LeaveCell calls HideHint.
        EventArgs.AutoHide = False
        TTController.ShowHint(EventArgs, pnt)
    End Sub

    Private Sub GRD_Constants_EnterCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseEnterCell
        Dim CellText As String = sender.GetData(e.Row, e.Col)
        If String.IsNullOrEmpty(CellText) Then Exit Sub
        With GRD_Constants
            ' Rows above 4 and column 0 are skipped, so only value cells of constant rows are
            ' tested.
            If e.Row >= 4 And e.Col > 0 Then
                ' A cell is flagged only when column 0 of its row holds a name and the cell text
                ' fails Double.TryParse; the parsed number itself is discarded. Row 5 named "K"
                ' with "abc" is flagged, "1.5" is not, and "abc" under a blank name is not.
                Dim NotRealNumber As Boolean = If(GRD_Constants.GetData(e.Row, 0) IsNot Nothing AndAlso GRD_Constants.GetData(e.Row, 0).ToString <> "", Not Double.TryParse(CellText, 0), False)
                If NotRealNumber Then
                    ShowTooltip("", "Only real numbers are allowed for constants.")
                    Exit Sub
                End If
            End If
        End With
    End Sub

    Private Sub GRD_Constants_Validate(sender As C1.Win.C1FlexGrid.C1FlexGrid, E As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_Constants.OwnerDrawCell
        Dim CellText As String = sender.GetData(E.Row, E.Col)
        'Not really drawing the cell, but using its bounds to draw icons that act as tooltips over error cells.
        Dim ImageSize As New Size(16, 16)
        ' The icon is 16x16, set 10 pixels in from the cell's right edge and centred vertically. A
        ' cell with Right 200, Top 40 and Height 20 gives an icon at x 174, y 42.
        Dim bounds As New Rectangle(E.Bounds.Right - ImageSize.Width - 10, E.Bounds.Top + (E.Bounds.Height - ImageSize.Height) / 2, ImageSize.Width, ImageSize.Height)
        If String.IsNullOrEmpty(CellText) Then Exit Sub
        With GRD_Constants
            If E.Row >= 4 And E.Col > 0 Then
                Dim NotRealNumber As Boolean = If(GRD_Constants.GetData(E.Row, 0) IsNot Nothing AndAlso GRD_Constants.GetData(E.Row, 0).ToString <> "", Not Double.TryParse(CellText, 0), False)
                If NotRealNumber Then
                    ' The cell is drawn first so the warning icon is painted on top of its text
                    ' rather than being covered by it.
                    E.DrawCell()
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, bounds)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Unlike the hover and draw handlers, which test every column past 0, this check reads only
    ''' column 1. It stops at the first bad row, so at most one message is shown.
    ''' </summary>
    Private Sub CheckGRD_Constants(ByRef ErrorsExist As Boolean)
        Dim CellText As String
        'Check if there are any invalid (not blank and not numeric) entries in the grid.
        For i = 4 To GRD_Constants.Rows - 1
            CellText = GRD_Constants.GetData(i, 1)
            If String.IsNullOrEmpty(CellText) Then Continue For
            Dim NotRealNumber As Boolean = If(GRD_Constants.GetData(i, 0) IsNot Nothing AndAlso GRD_Constants.GetData(i, 0).ToString <> "", Not Double.TryParse(CellText, 0), False)
            If NotRealNumber Then
                ShowMessage("Only real numbers are allowed for constants.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                ' ErrorsExist is only ever set to True here and never cleared, so the caller's
                ' starting value remains when no bad entry is found.
                ErrorsExist = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Both the constants grid and the opening-transient grid hide the hint here, because hints
    ''' shown by ShowTooltip never hide themselves.
    ''' </summary>
    Private Sub GRD_Constants_LeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseLeaveCell, GRD_TransientData_OpeningTransient.MouseLeaveCell
        TTController.HideHint()
    End Sub

#End Region 'Grid - Constants
End Class
