' Runs validation across the valve form's text inputs whenever one of the listed inputs, options
' or unit selectors changes, and reports problems through TTP_InputInvalid. It also marks and
' explains bad entries in the two transient data grids. Grid cells holding non-empty, non-numeric
' text get a small icon when drawn. Hovering such a cell opens a hint through TTController that
' stays until the mouse leaves. Validation is skipped entirely while IsLoadingUnits is set.
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid

Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform
    Implements iSpecWinOptimization
    Implements iFillingDraining

#Region " Form Validation "

    ''' <summary>
    ''' Each ValidateInput call takes one control, a list of rule lambdas returning a message
    ''' String, and the tooltip. The lambdas are built here but run later, when ValidateInput calls
    ''' them. Some checked controls are not in the Handles list, such as TXT_Loss, TXT_PortDia and
    ''' the angle boxes. Those are rechecked only when a listed event fires. The EnabledChanged and
    ''' CheckedChanged events are listed so that rules which depend on a control's enabled state or
    ''' an option are re-run when that state changes.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_ElevationOut.TextChanged, TXT_Elevation.TextChanged, TXT_ID.TextChanged, TXT_FD.TextChanged, TXT_FL.TextChanged, TXT_xt.TextChanged, TXT_RestrictedArea.TextChanged, TXT_PctOpen.TextChanged, TXT_MaxAxisValue.TextChanged, TXT_UserBaseArea.TextChanged, TXT_UserBaseArea.EnabledChanged, OPT_ValveSource_User.CheckedChanged, TXT_BackTemperature.EnabledChanged, TXT_BackTemperature.TextChanged, CMB_BackPressureUnits.SelectedIndexChanged, TXT_BackPressure.TextChanged, TXT_EventValue_FirstEvent.TextChanged, TXT_EventValue_SecondEvent.TextChanged, OPT_SpecialCondition_None.CheckedChanged, TXT_InitialPressure.TextChanged, CMB_InitialPressureUnits.SelectedIndexChanged, CMB_InitialTemperatureUnits.SelectedIndexChanged, TXT_InitialTemperature.TextChanged, TXT_DesignFactorJct.TextChanged, TXT_Char_Rangeability.TextChanged, TXT_Char_FullOpenCV.TextChanged, TXT_LengthVal.EnabledChanged, TXT_LengthVal.TextChanged

        ' Returns before any rule runs, so text and unit changes made while the flag is set
        ' produce no messages.
        If IsLoadingUnits Then Exit Sub

        ValidateJctNum(Me, TTP_InputInvalid)

        ValidateInput(Me.TXT_Elevation, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(Me.TXT_Elevation),
                        Function() ValidateNumericInput(Me.TXT_Elevation)}, TTP_InputInvalid)

        ' A rule returning Nothing adds no message, the same convention ValidatePctOpen uses. Here
        ' the outlet elevation is required only when CHK_ElevationSame is unchecked, but a typed
        ' value must still be numeric.
        ValidateInput(Me.TXT_ElevationOut, New Generic.List(Of Func(Of String)) From {
                        Function() If(Me.CHK_ElevationSame.Checked = False, ValidateRequiredInput(Me.TXT_ElevationOut), Nothing),
                        Function() ValidateNumericInput(Me.TXT_ElevationOut)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_RestrictedArea, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_RestrictedArea),
                        Function() CommonControls.ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' Initial pressure has no required rule, so an empty box passes. Its range rule reads the
        ' units from CMB_InitialPressureUnits.
        ValidateInput(Me.TXT_InitialPressure, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_InitialPressure),
                        Function() ValidateSpecWinPressure(Me.TXT_InitialPressure, Me.CMB_InitialPressureUnits, "Initial Pressure", True)}, TTP_InputInvalid)
        ValidateInput(Me.TXT_InitialTemperature, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_InitialTemperature),
                        Function() ValidateSpecWinTemperature(Me.TXT_InitialTemperature, Me.CMB_InitialTemperatureUnits)}, TTP_InputInvalid)

        ' When the back pressure box is disabled, this pass makes no ValidateInput call for it at
        ' all, rather than passing rules that return Nothing.
        If Me.TXT_BackPressure.Enabled = True Then
            ValidateInput(Me.TXT_BackPressure, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(Me.TXT_BackPressure),
                        Function() ValidateNumericInput(Me.TXT_BackPressure),
                        Function() ValidateSpecWinPressure(Me.TXT_BackPressure, Me.CMB_BackPressureUnits, "Exit Pressure", True)}, TTP_InputInvalid)
        End If

        ' Back temperature is checked against CMB_InitialTemperatureUnits. The same combo serves
        ' both temperature boxes.
        ValidateInput(Me.TXT_BackTemperature, New Generic.List(Of Func(Of String)) From {
                        Function() If(Me.TXT_BackTemperature.Enabled = True, ValidateRequiredInput(Me.TXT_BackTemperature), Nothing),
                        Function() ValidateNumericInput(Me.TXT_BackTemperature),
                        Function() ValidateSpecWinTemperature(Me.TXT_BackTemperature, Me.CMB_InitialTemperatureUnits)}, TTP_InputInvalid)

        ' The label passed to the magnitude rule is chosen from the options. K constant with Darby
        ' 3K gives "3K" and K constant alone gives "Loss Factor". Equivalent length gives
        ' "Equivalent Length", Cv constant gives "Valve Cv", and any other choice gives "Valve
        ' Kv". A value is required only for a user-defined source.
        ValidateInput(Me.TXT_Loss, New Generic.List(Of Func(Of String)) From {
                        Function() If(Me.OPT_ValveSource_User.Checked = True, ValidateRequiredInput(Me.TXT_Loss), Nothing),
                        Function() ValidateNumericInput(Me.TXT_Loss),
                        Function() CommonControls.ValidateParameterMagnitude(Me.TXT_Loss,
                                                                    If(Me.OPT_Loss_KConstant.Checked = True, If(Me.OPT_ValveSource_Darby3K.Checked = True, "3K", "Loss Factor"),
                                                                       If(Me.OPT_Loss_EquivLength.Checked = True, "Equivalent Length",
                                                                          If(Me.OPT_Loss_CvConstant.Checked = True, "Valve Cv", "Valve Kv"))),
                                                                    0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' TXT_Loss2 and TXT_Loss3 are required whatever valve source or loss option is selected.
        ValidateInput(Me.TXT_Loss2, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(Me.TXT_Loss2),
                        Function() ValidateNumericInput(Me.TXT_Loss2)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_Loss3, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(Me.TXT_Loss3),
                        Function() ValidateNumericInput(Me.TXT_Loss3)}, TTP_InputInvalid)

        ' Both rules return Nothing while the box is disabled, so leftover text there is not
        ' checked.
        ValidateInput(Me.TXT_LengthVal, New Generic.List(Of Func(Of String)) From {
                        Function() If(Me.TXT_LengthVal.Enabled = True, ValidateRequiredInput(Me.TXT_LengthVal), Nothing),
                        Function() If(Me.TXT_LengthVal.Enabled = True, ValidateNumericInput(Me.TXT_LengthVal), Nothing)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_PortDia, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(Me.TXT_PortDia),
                        Function() ValidateNumericInput(Me.TXT_PortDia)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_InletAngle, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(Me.TXT_InletAngle),
                        Function() ValidateNumericInput(Me.TXT_InletAngle)}, TTP_InputInvalid)

        ' The outlet angle is required only when CHK_AngleSame is unchecked.
        ValidateInput(Me.TXT_OutletAngle, New Generic.List(Of Func(Of String)) From {
                        Function() If(Me.CHK_AngleSame.Checked = False, ValidateRequiredInput(Me.TXT_OutletAngle), Nothing),
                        Function() ValidateNumericInput(Me.TXT_OutletAngle)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_Char_Rangeability, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_Char_Rangeability)}, TTP_InputInvalid)

        ' The numeric rule always runs. The required and magnitude rules run only for a
        ' user-defined source.
        ValidateInput(Me.TXT_xt, New Generic.List(Of Func(Of String)) From {
                        Function() If(Me.OPT_ValveSource_User.Checked = True, ValidateRequiredInput(Me.TXT_xt), Nothing),
                        Function() ValidateNumericInput(Me.TXT_xt),
                        Function() If(Me.OPT_ValveSource_User.Checked = True, CommonControls.ValidateParameterMagnitude(Me.TXT_xt, "Valve xT", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo), Nothing)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_FL, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_FL),
                        Function() CommonControls.ValidateParameterMagnitude(Me.TXT_FL, "FL", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_FD, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_FD),
                        Function() CommonControls.ValidateParameterMagnitude(Me.TXT_FD, "FD", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_ID, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_ID),
                        Function() CommonControls.ValidateParameterMagnitude(Me.TXT_ID, "Valve Inner Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' The bounds 0 and 100 are passed with their comparison kinds. ValidatePctOpen comes last
        ' so it sees text that has already gone through the numeric and range rules in this list.
        ValidateInput(Me.TXT_PctOpen, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(Me.TXT_PctOpen),
                        Function() ValidateNumericInput(Me.TXT_PctOpen),
                        Function() CommonControls.ValidateParameterMagnitude(Me.TXT_PctOpen, "Percent Open", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo),
                        Function() ValidatePctOpen()}, TTP_InputInvalid)

        ValidateInput(Me.TXT_DesignFactorJct, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_DesignFactorJct),
                        Function() CommonControls.ValidateParameterMagnitude(Me.TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ' Required only while enabled. TXT_UserBaseArea.EnabledChanged is in the Handles list so
        ' this rule is refreshed when the box is switched on or off.
        ValidateInput(Me.TXT_UserBaseArea, New Generic.List(Of Func(Of String)) From {
                        Function() If(Me.TXT_UserBaseArea.Enabled = True, ValidateRequiredInput(Me.TXT_UserBaseArea), Nothing),
                        Function() ValidateNumericInput(Me.TXT_UserBaseArea),
                        Function() CommonControls.ValidateParameterMagnitude(Me.TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_Char_FullOpenCV, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_Char_FullOpenCV),
                        Function() CommonControls.ValidateParameterMagnitude(Me.TXT_Char_FullOpenCV, "CV Value", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ValidateInput(Me.TXT_MaxAxisValue, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateNumericInput(Me.TXT_MaxAxisValue)}, TTP_InputInvalid)

        ' Both event values are required regardless of the special condition selected.
        ValidateInput(Me.TXT_EventValue_FirstEvent, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(Me.TXT_EventValue_FirstEvent),
                        Function() ValidateNumericInput(Me.TXT_EventValue_FirstEvent)}, TTP_InputInvalid)
        ValidateInput(Me.TXT_EventValue_SecondEvent, New Generic.List(Of Func(Of String)) From {
                        Function() ValidateRequiredInput(Me.TXT_EventValue_SecondEvent),
                        Function() ValidateNumericInput(Me.TXT_EventValue_SecondEvent)}, TTP_InputInvalid)

    End Sub

    ''' <summary>
    ''' Returns a message only when all three hold: the characteristic source is selected,
    ''' NearRealNumbers treats the parsed percent as near 0 with the 0.999 argument, and the special
    ''' condition is None. For example, 0 with Characteristic and None gives the message, while
    ''' selecting Closed gives Nothing. OPT_SpecialCondition_None.CheckedChanged is handled, so
    ''' switching the condition clears or raises the message.
    ''' </summary>
    Private Function ValidatePctOpen() As String
        If Me.OPT_ValveSource_Characteristic.Checked = True AndAlso NearRealNumbers(CSingle(Me.TXT_PctOpen.Text, False, False), 0, 0.999) = True AndAlso
                Me.OPT_SpecialCondition_None.Checked = True Then
            Return "The special condition must be set to Closed when using an initial Open Percent of 0%."
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region " Tooltip "

    ''' <summary>
    ''' The hint is placed 10 pixels right of and 30 pixels above the cursor; a cursor at (200, 300)
    ''' puts it at (210, 270). HTML text is enabled, so Tip may carry markup. AutoHide is off, so
    ''' the hint stays until HideHint is called, which GRD_Transient_LeaveCell does.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As Bitmap = Nothing)
        Dim ptScreen As Point = Cursor.Position
        ptScreen.X += 10
        ptScreen.Y -= 30

        Dim args As New ToolTipControllerShowEventArgs
        args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.[True]
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        args.AutoHide = False

        Me.TTController.ShowHint(args, ptScreen)
    End Sub

#End Region

#Region " Valve Transient Data Grids "

#Region " Shared "

    ''' <summary>
    ''' Both grids compute their first checked row from GRD_TransientData_FirstTransient. Column 0
    ''' and rows above that row are skipped. The one exception is row 1, column 3 while the Closed
    ''' condition is selected, which is still checked. Empty or numeric cells return without
    ''' drawing, so the grid's normal drawing applies.
    ''' </summary>
    Private Sub GRD_Transient_DrawCell(sender As C1FlexGrid, e As OwnerDrawCellEventArgs) Handles GRD_TransientData_FirstTransient.OwnerDrawCell, GRD_TransientData_SecondTransient.OwnerDrawCell
        If e.Col < 1 OrElse e.Row < FirstRowToValidate(Me.GRD_TransientData_FirstTransient) Then
            If Not (Me.OPT_SpecialCondition_Closed.Checked = True AndAlso e.Row = 1 AndAlso e.Col = 3) Then Exit Sub
        End If

        Dim DV As String
        Dim grid = CType(sender, C1FlexGrid)

        DV = CStr(grid.GetData(e.Row, e.Col))
        If DV <> "" AndAlso Not IsNumeric(DV) Then
            Dim imageSize As New Size(16, 16)
            Const imageMargin As Integer = 10

            ' Create the bounds for drawing the image
            Dim left As Integer = e.Bounds.Left - imageSize.Width + imageMargin
            ' The icon sits 6 pixels left of the cell's left edge and is centred vertically. A
            ' cell at top 100 with height 20 gives top = 100 + (20 - 16) / 2 = 102.
            Dim top As Integer = CInt(e.Bounds.Top + (e.Bounds.Height - imageSize.Height) / 2)
            Dim imageBounds As New Rectangle(left, top, imageSize.Width, imageSize.Height)

            ' Draw the cell
            e.DrawCell()
            ' Draw the image using the image bounds
            e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, imageBounds)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same row, column and Closed-condition gating as the draw handler. The hint
    ''' therefore appears only over cells that can carry the icon.
    ''' </summary>
    Private Sub GRD_Transient_EnterCell(sender As C1FlexGrid, e As RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseEnterCell, GRD_TransientData_SecondTransient.MouseEnterCell
        If e.Col < 1 OrElse e.Row < FirstRowToValidate(Me.GRD_TransientData_FirstTransient) Then
            If Not (Me.OPT_SpecialCondition_Closed.Checked = True AndAlso e.Row = 1 AndAlso e.Col = 3) Then Exit Sub
        End If

        Dim DV As String
        Dim grid = CType(sender, C1FlexGrid)
        DV = CStr(grid.GetData(e.Row, e.Col))
        If DV <> "" Then
            If Not IsNumeric(DV) Then
                ShowTooltip("", "Only real numbers are allowed.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needed because ShowTooltip turns AutoHide off, so the hint would otherwise stay after the
    ''' mouse leaves the cell.
    ''' </summary>
    Private Sub GRD_Transient_LeaveCell(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseLeaveCell, GRD_TransientData_SecondTransient.MouseLeaveCell
        Me.TTController.HideHint()
    End Sub

#End Region

#End Region

End Class
