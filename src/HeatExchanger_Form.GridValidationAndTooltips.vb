' Checks numeric input on the form's constant and transient grids and the tube count, marks bad
' cells with a warning icon, and shows hover hints through one shared ToolTipController. Each grid
' check has the same core: nonblank text that fails to parse as a number is an error.
' OwnerDrawCell handlers paint the icon, MouseEnterCell handlers open a hint that stays up until
' MouseLeaveCell hides it, and the Check routines show a message box and raise a ByRef error flag.
' Three option-button handlers switch which overall-U inputs are enabled and visible, and
' CreateFlyoutTips rebuilds the help fly-outs attached to those inputs.
Option Compare Text

Imports System.Text
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils

Partial Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform, iSpecWinCurveData, iSpecWinOptimization

    ''' <summary>
    ''' Shared by ShowTooltip and GRD_Constants_LeaveCell. Nothing here assigns it, so it must be
    ''' set before any grid mouse event reaches either method.
    ''' </summary>
    Private TTController As ToolTipController

#Region "Form Level Validation "

    ''' <summary>
    ''' Returns Nothing when the counts are acceptable and a message otherwise. A blank or
    ''' non-positive pass count skips the check entirely, so no error is reported in that case.
    ''' </summary>
    Private Function ValidateNumTubes() As String

        If Not String.IsNullOrEmpty(TXT_NumPasses.Text) Then
            If CInteger(TXT_NumPasses.Text) > 0 Then
                ' VB's / gives a Double, so the quotient is compared with its Int to test for a
                ' whole result. For example, 12 tubes and 4 passes gives 3 = 3 (valid), while 10
                ' tubes and 4 passes gives 2.5 against 2 (error).
                If Not CInteger(TXT_NumTubes.Text) / CInteger(TXT_NumPasses.Text) = Int(CInteger(TXT_NumTubes.Text) / CInteger(TXT_NumPasses.Text)) Then
                    Return "The number of tubes must a multiple of the number of passes."
                End If
            End If
        End If

        'No error
        Return Nothing

    End Function

#End Region

#Region "Tab Specific Controls"

#Region "Flyout Tooltips"

    ''' <summary>
    ''' Shows a hint near the mouse pointer; Tip may carry HTML-style markup because AllowHtmlText
    ''' is on.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional Image As System.Drawing.Bitmap = Nothing)

        Dim ToolTipLocation As Point = System.Windows.Forms.Cursor.Position
        ' Offsets the hint 10 px right of and 30 px above the pointer, in screen coordinates, so
        ' it does not sit under the cursor.
        ToolTipLocation.X = ToolTipLocation.X + 10
        ToolTipLocation.Y = ToolTipLocation.Y - 30

        Dim tooltipArgs As ToolTipControllerShowEventArgs

        tooltipArgs = New ToolTipControllerShowEventArgs()
        tooltipArgs.AllowHtmlText = DefaultBoolean.True
        tooltipArgs.Title = Title
        tooltipArgs.ToolTip = Tip
        tooltipArgs.ImageOptions.Image = Image
        tooltipArgs.ShowBeak = True
        ' With AutoHide off the hint stays up until HideHint is called, which
        ' GRD_Constants_LeaveCell does for every grid that can open one.
        tooltipArgs.AutoHide = False

        TTController.ShowHint(tooltipArgs, ToolTipLocation)

    End Sub

    ''' <summary>
    ''' Hover hint for both constants grids, applying the same cell rule as the OwnerDrawCell
    ''' handler so a cell that shows the icon also explains it.
    ''' </summary>
    Private Sub GRD_Constants_EnterCell(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseEnterCell, GRD_HeatRateConstants.MouseEnterCell
        Dim CellText As String = CStr(sender.GetData(e.Row, e.Col))
        Dim ErrorFound As Boolean

        If Not String.IsNullOrEmpty(CellText) Then
            ' Only data rows from 4 down and columns after the label column are checked, and only
            ' when that row's column 0 holds a label; unlabeled rows never raise a hint.
            If e.Row >= 4 And e.Col > 0 Then
                If sender.GetData(e.Row, 0) IsNot Nothing AndAlso Not sender.GetData(e.Row, 0).ToString = "" Then
                    ' Passing Nothing for the out argument throws away the parsed value; only the
                    ' success flag matters here.
                    ErrorFound = Not Double.TryParse(CellText, Nothing)

                    If ErrorFound Then
                        ShowTooltip("", "Only real numbers are allowed for constants.")
                        Exit Sub
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Paints a 16x16 warning icon at the right edge of any constants cell that breaks the rule in
    ''' GRD_Constants_EnterCell. Blank cells return before any drawing.
    ''' </summary>
    Private Sub GRD_HeatRateConstants_Validate(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal E As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_Constants.OwnerDrawCell, GRD_HeatRateConstants.OwnerDrawCell

        Dim CellText As String = CStr(sender.GetData(E.Row, E.Col))
        Dim ErrorFound As Boolean

        If String.IsNullOrEmpty(CellText) Then
            Exit Sub
        End If
        Dim IconSize As New Size(16, 16)
        ' The icon is placed 10 px in from the right edge and centred vertically. For a cell with
        ' Right 200, Top 100, Height 20: X = 200 - 16 - 10 = 174 and Y = 100 + (20 - 16) / 2 =
        ' 102.
        Dim X As Integer = E.Bounds.Right - IconSize.Width - 10
        Dim Y As Integer = E.Bounds.Top + (E.Bounds.Height - IconSize.Height) / 2
        Dim Where As New Rectangle(X, Y, IconSize.Width, IconSize.Height)

        If E.Row >= 4 And E.Col > 0 Then
            If sender.GetData(E.Row, 0) IsNot Nothing AndAlso Not sender.GetData(E.Row, 0).ToString = "" Then
                ErrorFound = Not Double.TryParse(CellText, Nothing)

                If ErrorFound Then
                    ' The cell is drawn normally first so the icon is painted on top of its text.
                    ' This happens only in the error case.
                    E.DrawCell()
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, Where)
                Else  'Error condition no longer exists
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Save-time check of one constants grid. It stops at the first bad value, shows one message,
    ''' and sets ErrorsExist. The flag is only ever set to True, never cleared, so a caller can pass
    ''' the same flag through several checks.
    ''' </summary>
    Private Sub CheckGRD_Constants(ByRef ErrorsExist As Boolean, ByVal sender As C1FlexGridClassic)

        Dim CellText As String
        Dim ErrorFound As Boolean

        For i As Integer = 4 To sender.Rows - 1
            ' Only column 1 is read here, while the hover and paint handlers test every column
            ' after 0.
            CellText = CStr(sender.GetData(i, 1))
            If String.IsNullOrEmpty(CellText) Then Continue For
            If sender.GetData(i, 0) IsNot Nothing AndAlso Not sender.GetData(i, 0).ToString = "" Then
                ErrorFound = Not Double.TryParse(CellText, Nothing)
                If ErrorFound Then
                    ShowMessage("Only real numbers are allowed for constants.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    ErrorsExist = True
                    Exit Sub
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Save-time check of both transient grids using IsNumeric. The first non-numeric cell shows a
    ''' message, sets ErrorsExist to True and ends the whole check, so at most one message appears.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)

        Dim StartRow, CL As Integer
        Dim StrMsg As String
        Dim CellText As String

        StrMsg = ""

        ' When OPT_StartTransient_Time is checked, the first grid's row 1 is skipped as well as
        ' row 0, so data starts at row 2; otherwise it starts at row 1.
        StartRow = If(OPT_StartTransient_Time.Checked, 2, 1)

        ' Every column is checked, including column 0, unlike the constants grids where column 0
        ' holds labels.
        For CR = StartRow To GRD_TransientData_FirstTransient.Rows - 1
            For CL = 0 To GRD_TransientData_FirstTransient.Cols - 1
                CellText = CStr(GRD_TransientData_FirstTransient.GetData(CR, CL))
                If Not String.IsNullOrEmpty(CellText) Then
                    If Not IsNumeric(CellText) Then
                        StrMsg = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(StrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        Exit Sub
                    End If
                End If
            Next CL
        Next CR

        'Second transient gird does not include the 0 row (skip it here)
        For CR = 1 To GRD_TransientData_SecondTransient.Rows - 1
            ' Row 1 is always the first row checked in this grid, whatever the start option.
            For CL = 0 To GRD_TransientData_SecondTransient.Cols - 1
                CellText = CStr(GRD_TransientData_SecondTransient.GetData(CR, CL))
                If Not String.IsNullOrEmpty(CellText) Then
                    If Not IsNumeric(CellText) Then
                        StrMsg = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(StrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        Exit Sub
                    End If
                End If
            Next CL
        Next CR

    End Sub

    ''' <summary>
    ''' Paints both transient grids: rows below the start row keep the grid's default drawing, and
    ''' every other cell is drawn here with a warning icon added when its text is not numeric.
    ''' </summary>
    Private Sub GRD_Transient_DrawCell(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_TransientData_FirstTransient.OwnerDrawCell, GRD_TransientData_SecondTransient.OwnerDrawCell
        Dim CellText As String

        ' The same start-row cutoff applies to both grids here, which matches CheckGRDS_Transient
        ' only for the first grid.
        Dim StartRow As Integer = If(OPT_StartTransient_Time.Checked, 2, 1)
        If e.Row < StartRow Then Exit Sub 'These are shaded grid elements

        CellText = CStr(sender.GetData(e.Row, e.Col))

        ' The cell is drawn before the blank test, so empty data cells are still painted here,
        ' just without an icon.
        e.DrawCell()
        If String.IsNullOrEmpty(CellText) Then Exit Sub
        If Not IsNumeric(CellText) Then

            Dim IconSize As New Size(16, 16)
            Dim X As Integer = e.Bounds.Right - IconSize.Width - 10
            ' The icon placement uses the same arithmetic as the constants grids: 16x16, 10 px in
            ' from the right edge, centred vertically.
            Dim Y As Integer = e.Bounds.Top + (e.Bounds.Height - IconSize.Height) / 2
            Dim Where As New Rectangle(X, Y, IconSize.Width, IconSize.Height)
            e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, Where)

        End If
    End Sub

    ''' <summary>
    ''' Hover counterpart of GRD_Transient_DrawCell, with the same start-row cutoff and IsNumeric
    ''' test. The hint opens only over a cell that would show the icon.
    ''' </summary>
    Private Sub GRD_Transient_EnterCell(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseEnterCell, GRD_TransientData_SecondTransient.MouseEnterCell
        Dim CellText As String

        Dim StartRow As Integer = If(OPT_StartTransient_Time.Checked, 2, 1)
        If e.Row < StartRow Then Exit Sub 'These are shaded grid elements

        CellText = CStr(sender.GetData(e.Row, e.Col))
        If Not String.IsNullOrEmpty(CellText) Then
            If Not IsNumeric(CellText) Then
                ShowTooltip("", "Only real numbers are allowed.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Single MouseLeaveCell handler for all four grids; it is needed because ShowTooltip turns
    ''' AutoHide off.
    ''' </summary>
    Private Sub GRD_Constants_LeaveCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseLeaveCell, GRD_HeatRateConstants.MouseLeaveCell, GRD_TransientData_FirstTransient.MouseLeaveCell, GRD_TransientData_SecondTransient.MouseLeaveCell
        TTController.HideHint()
    End Sub

#End Region

#End Region

#Region "Heat Rate Curve Grid "

    ''' <summary>
    ''' First of three mutually exclusive overall-U modes, where U is entered as one constant value.
    ''' CheckedChanged also fires when the option is cleared, so only the newly checked option's
    ''' handler makes changes.
    ''' </summary>
    Private Sub OPT_ConstantOverallU_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_ConstantOverallU.CheckedChanged

        If Not OPT_ConstantOverallU.Checked Then Exit Sub

        TXT_ConstantOverallU.Enabled = True
        CMB_ConstantOverallUUnits.Enabled = True
        TAB_HeatRateCurve.Visible = False
        BTN_HeatRateConstants.Visible = False
        TAB_HeatRateCurve.Enabled = False
        BTN_HeatRateConstants.Enabled = False
        LBL_ConductionCoefficient.Enabled = False
        TXT_ConductionCoefficient.Enabled = False
        CMB_ConductionCoefficientUnits.Enabled = False
        LBL_MetalThickness.Enabled = False
        TXT_MetalThickness.Enabled = False
        CMB_MetalThicknessUnits.Enabled = False
        FRM_ReferenceConvectionCoefficient.Enabled = False
        LBL_SecondaryConvectionCoeff.Enabled = False
        TXT_SecondaryConvectionCoeff.Enabled = False
        CMB_SecondaryConvectionCoeffUnits.Enabled = False
        ' The convection frame is both disabled and hidden in this mode, while the conduction and
        ' metal-thickness inputs stay visible but disabled.
        FRM_ReferenceConvectionCoefficient.Visible = False

        ' This runs after every Enabled and Visible change, so ToggleHighlightTwice sees the final
        ' control states. The other two mode handlers follow the same order.
        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub

    ''' <summary>
    ''' Curve-based mode: the constant-U input is disabled, the heat-rate curve tab and its
    ''' constants button are shown, and the estimation inputs are disabled and hidden.
    ''' </summary>
    Private Sub OPT_VariableWithFlowOverallU_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_VariableWithFlowOverallU.CheckedChanged

        If Not OPT_VariableWithFlowOverallU.Checked Then Exit Sub

        TXT_ConstantOverallU.Enabled = False
        CMB_ConstantOverallUUnits.Enabled = False
        TAB_HeatRateCurve.Visible = True
        BTN_HeatRateConstants.Visible = True
        TAB_HeatRateCurve.Enabled = True
        BTN_HeatRateConstants.Enabled = True

        ' The curve data is loaded into the tab as soon as it becomes visible, before the button
        ' is focused.
        DisplaySpecWinHeatRateCurveData(0)

        'Auto-highlight the button when enabled
        With BTN_HeatRateConstants
            ' The focus and flash happen only when the button is actually usable and LoadFlag is
            ' off, so simply loading the form into this mode does not flash it.
            If .Visible AndAlso .Enabled AndAlso Not LoadFlag Then
                .Focus()
                ButtonFlash(True)
            End If
        End With

        LBL_ConductionCoefficient.Enabled = False
        TXT_ConductionCoefficient.Enabled = False
        CMB_ConductionCoefficientUnits.Enabled = False
        LBL_MetalThickness.Enabled = False
        TXT_MetalThickness.Enabled = False
        CMB_MetalThicknessUnits.Enabled = False
        FRM_ReferenceConvectionCoefficient.Enabled = False
        LBL_SecondaryConvectionCoeff.Enabled = False
        TXT_SecondaryConvectionCoeff.Enabled = False
        CMB_SecondaryConvectionCoeffUnits.Enabled = False
        FRM_ReferenceConvectionCoefficient.Visible = False

        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub


    ''' <summary>
    ''' Estimation mode: the conduction, metal-thickness, convection and secondary-coefficient
    ''' inputs are enabled, and both the constant-U input and the curve tab are switched off.
    ''' </summary>
    Private Sub OPT_EstimatedOverallU_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_EstimatedOverallU.CheckedChanged

        If Not OPT_EstimatedOverallU.Checked Then Exit Sub

        TXT_ConstantOverallU.Enabled = False
        CMB_ConstantOverallUUnits.Enabled = False
        LBL_ConductionCoefficient.Enabled = True
        TXT_ConductionCoefficient.Enabled = True
        CMB_ConductionCoefficientUnits.Enabled = True
        LBL_MetalThickness.Enabled = True
        TXT_MetalThickness.Enabled = True
        CMB_MetalThicknessUnits.Enabled = True
        FRM_ReferenceConvectionCoefficient.Enabled = True
        LBL_SecondaryConvectionCoeff.Enabled = True
        TXT_SecondaryConvectionCoeff.Enabled = True
        CMB_SecondaryConvectionCoeffUnits.Enabled = True
        TAB_HeatRateCurve.Visible = False
        BTN_HeatRateConstants.Visible = False
        TAB_HeatRateCurve.Enabled = False
        BTN_HeatRateConstants.Enabled = False
        FRM_ReferenceConvectionCoefficient.Visible = True
        ' A blank exponent is given a starting value of 0.8. This is the turbulent-tube figure
        ' quoted in the Reynolds exponent fly-out built by CreateFlyoutTips. Under Option Compare
        ' Text this test matches only an empty string.
        If TXT_ReynoldsRatioExponent.Text = "" Then TXT_ReynoldsRatioExponent.Text = "0.8"
        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub

#End Region

#Region "Helper Methods"

    ''' <summary>
    ''' Rebuilds the help fly-outs for the estimation inputs. Existing fly-outs are removed first,
    ''' so calling it again does not stack duplicates. Each topic uses one AFTTipData for all of its
    ''' label and picture controls, and a new one is made before the next topic.
    ''' </summary>
    Private Sub CreateFlyoutTips()

        'Remove and dispose all fly-outs on the form before building the refreshed set
        For Each c As Control In Me.Controls
            If TypeOf c Is AFTTooltipFlyout Then Me.Controls.Remove(c) : c.Dispose()
        Next


        '/\/\/\/\/\/\/\/\/\/  Overall U Estimation /\/\/\/\/\/\/\/\/\/

        'Create the tool tip data object
        Dim TipData As New AFTTipData
        TipData.Title = "Overall Heat Transfer Coefficient Estimation"

        'Create a StringBuilder object to use when building the HTML string below.
        Dim sb As New StringBuilder
        ' The text uses the same HTML-style markup that ShowTooltip enables, with </br> for line
        ' breaks and image tags that name pictures with #.
        sb.Append("<image=#HX_Overall_U_Eqn>")
        sb.Append("</br></br>")
        sb.Append("<image src=#HX_h1_Eqn;size=190,65>")
        sb.Append("</br></br>")
        sb.Append("<image=#HX_Re1_Eqn>")
        TipData.ShortDescription = sb.ToString

        'Use the utility methods in the AFTTooltipFlyout to create the fly-out tool tip
        AFTTooltipFlyout.CreateFlyoutTip(LBL_RefConvectionCoefficient, Me, TipData)
        AFTTooltipFlyout.CreateFlyoutTip(LBL_SecondaryConvectionCoeff, Me, TipData)
        ' The same tip is attached to both convection labels and to the help picture, so hovering
        ' any of them shows identical content.
        AFTTooltipFlyout.CreateFlyoutTip(PIC_EstimatedUHelp, Me, TipData)


        '/\/\/\/\/\/\/\/\/\/  Conduction Coefficient /\/\/\/\/\/\/\/\/\/

        'Create the tool tip data object
        TipData = New AFTTipData
        TipData.Title = "Wall Conduction Coefficient"

        'Create a StringBuilder object to use when building the HTML string below.
        sb = New StringBuilder
        sb.Append("This is the conduction coefficient of the wall between the two fluids")
        TipData.ShortDescription = sb.ToString

        'Use the utility methods in the AFTTooltipFlyout to create the fly-out tool tip
        AFTTooltipFlyout.CreateFlyoutTip(LBL_ConductionCoefficient, Me, TipData)
        AFTTooltipFlyout.CreateFlyoutTip(PIC_WallConductionHelp, Me, TipData)


        '/\/\/\/\/\/\/\/\/\/  Effective Conductive Length /\/\/\/\/\/\/\/\/\/

        'Create the tool tip data object
        TipData = New AFTTipData
        TipData.Title = "Effective Conductive Length"

        'Create a StringBuilder object to use when building the HTML string below.
        sb = New StringBuilder
        sb.Append("This is the effective length of the wall between the two fluids.</br></br>")
        sb.Append("For conduction through a simple plate, it is just the thickness of the plate.</br></br>")
        sb.Append("For conduction through a tube, it can be calculated as follows:</br></br>")
        sb.Append("<image=#HX_Tube_Effective_Conductive_Length_Eqn>")
        TipData.ShortDescription = sb.ToString

        'Use the utility methods in the AFTTooltipFlyout to create the fly-out tool tip
        AFTTooltipFlyout.CreateFlyoutTip(LBL_MetalThickness, Me, TipData)
        AFTTooltipFlyout.CreateFlyoutTip(PIC_EffecectiveLengthHelp, Me, TipData)

        '/\/\/\/\/\/\/\/\/\/  Reynolds Number Ratio Exponent /\/\/\/\/\/\/\/\/\/

        'Create the tool tip data object
        TipData = New AFTTipData
        TipData.Title = "Reynolds Number Ratio Exponent"

        'Create a StringBuilder object to use when building the HTML string below.
        sb = New StringBuilder
        sb.Append("This exponent controls how the film coefficient varies with flow. </br></br>")
        sb.Append("Typical values are: </br></br>")
        sb.Append("Turbulent flow in tubes: n = 0.8 </br></br>")
        sb.Append("For flow inside a shell across tube banks: 0.4 < n < 0.8 </br></br>")
        ' The values given here match the 0.8 default that OPT_EstimatedOverallU_CheckedChanged
        ' writes into a blank exponent box.
        TipData.ShortDescription = sb.ToString

        'Use the utility methods in the AFTTooltipFlyout to create the fly-out tool tip
        AFTTooltipFlyout.CreateFlyoutTip(LBL_ReynoldsRatioExponent, Me, TipData)
        AFTTooltipFlyout.CreateFlyoutTip(PIC_ReRatioExponentHelp, Me, TipData)
    End Sub


#End Region

End Class
