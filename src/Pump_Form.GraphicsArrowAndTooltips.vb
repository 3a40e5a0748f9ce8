' Pump form members that draw small filled arrows, check stroke and grid inputs, show hover
' tooltips on bad grid cells, and fill in estimated valve timing angles. GraphicsArrow holds a
' tail rectangle, a three-point head and solid or gradient brushes, and DrawArrow paints them onto
' a Graphics object the caller supplies. The transient and efficiency grids are tested in three
' places: the Check routines stop at the first bad cell and raise the caller's flag, the
' owner-draw handlers mark bad cells with an icon, and the mouse-enter handlers show a tooltip
' that stays up until the mouse-leave handler hides it. The valve timing routine converts stroke,
' rod length and pressure rise, together with the system fluid's density and bulk modulus, into
' feet, psia and lbm/ft3, and writes four crank angles back to text boxes. Option Compare Text
' makes the string comparisons in this file case-insensitive.
Option Compare Text

#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils
Imports System.Runtime
#End Region

Partial Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform

#Region "Declarations"

    ''' <summary>
    ''' Stroke, rod length and pressure-rise inputs read by ValidateStrokeDistance and
    ''' UpdateValveTimingCrankAngleEstimates; the two radio buttons choose which valve timing panel
    ''' is visible.
    ''' </summary>
    Public WithEvents CMB_RodLengthUnits As UnitComboBox
    Public WithEvents TXT_RodLength As TextBox
    Public WithEvents CMB_StrokeUnits As UnitComboBox
    Public WithEvents TXT_Stroke As TextBox
    Public WithEvents OPT_EstimateValveTiming As System.Windows.Forms.RadioButton
    Public WithEvents OPT_UserSpecifiedValveTiming As System.Windows.Forms.RadioButton
    Public WithEvents CMB_PressureRiseUnits_EstTiming As UnitComboBox

#Region "Enumerations"

    Private Enum pumpDiagramItem
        pumpDiagramFlowForward = 0
        pumpDiagramFlowBack = 1
        pumPDiagramFlowBoth = 2
        pumpDiagramRotForward = 3
        PumpDiagramRotBoth = 4
        pumpDiagramRotBack = 5
        pumpDiagramValve = 6
        pumpDiagramImpeller = 7
        pumpDiagramImpellerCover = 8
    End Enum

    Private Enum dataTypeEnum
        dataTypePerformance = 0
        dataTypeNPSH = 1
        dataTypeEfficiency = 2
    End Enum

#End Region

#Region "Classes"

    ''' <summary>
    ''' A small filled arrow drawn by hand onto any Graphics surface. Straight arrows are a filled
    ''' tail rectangle plus a filled triangle head. Circle arrows are an ellipse outline traced
    ''' around the tail rectangle plus the same head. Geometry and colours are set by the Set
    ''' methods before DrawArrow is called.
    ''' </summary>
    Friend Class GraphicsArrow

        Friend Enum ArrowTypeEnum
            arrowTypeStraight
            arrowTypeCircle
        End Enum

        Friend Enum ArrowGradientOrientationEnum
            arrowOrientLeftToRight
            arrowOrientRightToLeft
        End Enum
        Private arrowType As ArrowTypeEnum
        ''' <summary>
        ''' The three triangle vertices, filled with the solid brush in both arrow types.
        ''' </summary>
        Private arrHead(2) As Point ' Head Triangle %Vertices
        ''' <summary>
        ''' For straight arrows this is the filled tail; for circle arrows it is the bounding box of
        ''' the ellipse.
        ''' </summary>
        Private arrTail As Rectangle ' Rectangle Object Of Tail of the Arrow
        Private arrColor As Color 'Color of the Arrow
        Private arrColorAlpha As Integer 'Color Transparent Alpha
        ''' <summary>
        ''' The solid brush always fills the head, and it fills the tail or pen when no gradient is
        ''' active.
        ''' </summary>
        Private brush As Brush
        Private thickness As Integer
        ''' <summary>
        ''' The gradient brush is used only when gradient is True, for an undashed straight tail or
        ''' for the circle pen.
        ''' </summary>
        Private gradBrush As Brush
        Private gradient As Boolean = False
        ''' <summary>
        ''' The default arrow points right. Its tail spans x 0 to 10 at y 5 to 8, and the head runs
        ''' from x 11 to a tip at (14, 6), which lines up with the middle of the tail.
        ''' </summary>
        Public Sub New()
            arrowType = ArrowTypeEnum.arrowTypeStraight
            arrColor = Color.Black
            arrColorAlpha = 255
            arrTail = New Rectangle(New Point(0, 5), New Size(10, 3))
            arrHead(0) = New Point(11, 3)
            arrHead(1) = New Point(11, 9)
            arrHead(2) = New Point(14, 6)
            thickness = 1
            brush = New SolidBrush(Color.FromArgb(arrColorAlpha, arrColor))
        End Sub
        ''' <summary>
        ''' Switches the arrow back to a solid colour. The alpha passed in is the value given to
        ''' Color.FromArgb.
        ''' </summary>
        Public Sub SetArrowColor(colorIn As Color, Optional alphaIn As Integer = 255)
            arrColor = colorIn
            If alphaIn > 255 Then
                arrColorAlpha = 255
            ElseIf alphaIn < 0 Then
                arrColorAlpha = 0
            End If
            arrColorAlpha = alphaIn
            gradient = False
            brush = New SolidBrush(Color.FromArgb(alphaIn, arrColor))
        End Sub
        ''' <summary>
        ''' Sets up a two-colour gradient for the tail or circle and a solid head colour. For
        ''' left-to-right orientation the head takes color2In, the colour the gradient runs toward,
        ''' and otherwise it takes color1In.
        ''' </summary>
        Public Sub SetArrowColor(color1In As Color, color2In As Color, gradientType As Drawing2D.LinearGradientMode, gradientorientation As ArrowGradientOrientationEnum, Optional alphaIn As Integer = 255)
            If gradientorientation = ArrowGradientOrientationEnum.arrowOrientLeftToRight Then
                arrColor = color2In
            Else
                arrColor = color1In
            End If
            If alphaIn > 255 Then
                arrColorAlpha = 255
            ElseIf alphaIn < 0 Then
                arrColorAlpha = 0
            End If
            arrColorAlpha = alphaIn
            gradient = True
            ' The gradient rectangle is the current tail widened by 2 on the left and top and by 5
            ' in size, so it should be called after SetArrowTail. For example, the default tail
            ' (0,5,10,3) gives a brush rectangle of (-2,3,15,8).
            gradBrush = New Drawing2D.LinearGradientBrush(New Rectangle(New Point(arrTail.X - 2, arrTail.Y - 2), New Size(arrTail.Width + 5, arrTail.Height + 5)), color1In, color2In, gradientType)
            brush = New SolidBrush(Color.FromArgb(alphaIn, arrColor))
        End Sub
        Public Sub SetArrowTail(tailIn As Rectangle)
            arrTail = tailIn
        End Sub
        Public Sub SetArrowHead(P1 As Point, P2 As Point, P3 As Point)
            arrHead(0) = P1
            arrHead(1) = P2
            arrHead(2) = P3
        End Sub
        Public Sub SetThickness(thicknessIn As Integer)
            thickness = thicknessIn
        End Sub
        ''' <summary>
        ''' Makes a square bounding box with its top-left corner at location, so the circle's centre
        ''' lies half a diameter to the right of and below location.
        ''' </summary>
        Public Sub SetCircle(location As Point, diamIn As Integer)
            arrTail = New Rectangle(location, New Size(diamIn, diamIn))
        End Sub
        Public Sub SetCircle(location As Point, XDiamIn As Integer, YDiamIn As Integer)
            arrTail = New Rectangle(location, New Size(XDiamIn, YDiamIn))
        End Sub
        Public Sub SetArrowType(arrTypeIn As ArrowTypeEnum)
            arrowType = arrTypeIn
        End Sub

        ''' <summary>
        ''' Straight arrows fill the tail and then the head. Circle arrows fill the head, then draw
        ''' the ellipse rotated by rotationDegree times 3 degrees about the tail's centre; the
        ''' default of 1 gives a 3-degree turn.
        ''' </summary>
        Public Sub DrawArrow(graphicsObj As System.Drawing.Graphics, Optional Dashed As Boolean = False, Optional numArrowTails As Integer = -1, Optional DashSpacing As Integer = -1, Optional rotationDegree As Integer = 1)
            If arrowType = ArrowTypeEnum.arrowTypeStraight Then
                If Dashed Then
                    ' Any non-positive spacing falls back to the tail width, so the dashes sit end
                    ' to end. Any non-positive count falls back to 5.
                    If Not DashSpacing > 0 Then DashSpacing = arrTail.Width
                    If Not numArrowTails > 0 Then numArrowTails = 5
                    ' The loop runs from 0 to numArrowTails, so it draws one more dash than the
                    ' count: the default of 5 gives six dashes. Each pass first moves arrTail.X
                    ' right by the spacing, so the first dash sits one spacing right of the stored
                    ' tail and the field keeps the last position after the call.
                    For i As Integer = 0 To numArrowTails
                        arrTail.X += DashSpacing
                        graphicsObj.FillRectangle(brush, arrTail)
                    Next
                Else
                    If gradient Then
                        graphicsObj.FillRectangle(gradBrush, arrTail)
                    Else
                        graphicsObj.FillRectangle(brush, arrTail)
                    End If
                End If
                ' The head stays at its set points and is not shifted along with the dashes.
                graphicsObj.FillPolygon(brush, arrHead)
            ElseIf arrowType = ArrowTypeEnum.arrowTypeCircle Then
                graphicsObj.FillPolygon(brush, arrHead)
                Dim Penvar As Pen
                If gradient Then
                    Penvar = New Pen(gradBrush)
                Else
                    Penvar = New Pen(brush)
                End If
                If Dashed Then
                    Penvar.DashStyle = Drawing2D.DashStyle.Dash
                Else
                    Penvar.DashStyle = Drawing2D.DashStyle.Solid
                End If
                Penvar.Width = thickness
                ' Math.Floor halves the size downward: a tail 15 wide at X 20 gives a centre X of
                ' 7 + 20 = 27.
                Dim CenterX As Single = CSng(Math.Floor(arrTail.Width / 2) + arrTail.X)
                Dim CenterY As Single = CSng(Math.Floor(arrTail.Height / 2) + arrTail.Y)
                ' Translating to the centre, rotating, and translating back turns the ellipse
                ' about its own centre instead of about the surface origin.
                graphicsObj.TranslateTransform(CenterX, CenterY)
                graphicsObj.RotateTransform(CSng(rotationDegree * 3))
                graphicsObj.TranslateTransform(-CenterX, -CenterY)
                graphicsObj.DrawEllipse(Penvar, arrTail)
                ' The inverse steps restore the Graphics transform, so whatever the caller draws
                ' afterwards is not rotated.
                graphicsObj.TranslateTransform(CenterX, CenterY)
                graphicsObj.RotateTransform(CSng(rotationDegree * -3))
                graphicsObj.TranslateTransform(-CenterX, -CenterY)
                Penvar.Dispose()
            End If
        End Sub
    End Class

#End Region

#End Region


#Region "Validation Methods"

    ''' <summary>
    ''' Returns an error message or Nothing. The check runs only when both text boxes hold text and
    ''' both unit lists have a selection; in every other case it passes. Both lengths are converted
    ''' to feet before comparing, so a 2 ft stroke against a 24 in rod passes, because the values
    ''' are equal.
    ''' </summary>
    Private Function ValidateStrokeDistance() As String

        If TXT_RodLength.Text <> "" AndAlso TXT_Stroke.Text <> "" AndAlso
           CMB_StrokeUnits IsNot Nothing AndAlso CMB_StrokeUnits.SelectedIndex <> -1 AndAlso
           CMB_RodLengthUnits IsNot Nothing AndAlso CMB_RodLengthUnits.SelectedIndex <> -1 Then

            Dim rodLength_Feet As Single = CommonNumbers.CSingle(TXT_RodLength.Text, False, False) *
                                           Units_Mod.GetConversionFactor(10, CMB_RodLengthUnits.SelectedItem.ToString(), "feet")

            If rodLength_Feet < CommonNumbers.CSingle(TXT_Stroke.Text, False, False) *
                                Units_Mod.GetConversionFactor(10, CMB_StrokeUnits.SelectedItem.ToString(), "feet") Then
                Return "Stroke distance cannot be greater than the rod length."
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Scans both transient grids for non-numeric text. At the first bad cell it shows one message,
    ''' sets ErrorsExist to True and returns. It never sets the flag back to False, so the caller's
    ''' earlier value is kept when all cells are valid.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)

        Dim ErrMsg As String = ""

        Dim start_Row1 As Integer


        ' When the time-based start is chosen without the startup option, the first grid's row 1
        ' is also skipped and the scan starts at row 2. The same rule is used by the enter-cell
        ' and draw-cell handlers.
        start_Row1 = If(OPT_StartTransient_Time.Checked AndAlso OPT_Trans_Startup.Checked = False, 2, 1)


        For Row As Integer = start_Row1 To GRD_TransientData_FirstTransient.Rows - 1
            ' Every column is checked, including column 0, and blank cells count as valid.
            For Col As Integer = 0 To GRD_TransientData_FirstTransient.Cols - 1
                Dim cellValue As String = CStr(GRD_TransientData_FirstTransient.GetData(Row, Col))
                If Not String.IsNullOrEmpty(cellValue) Then
                    If Not IsNumeric(cellValue) Then
                        ErrMsg = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        Exit Sub
                    End If
                End If
            Next
        Next

        ' The second grid always starts at row 1, whatever the start options are.
        For Row As Integer = 1 To GRD_TransientData_SecondTransient.Rows - 1
            For Col As Integer = 0 To GRD_TransientData_SecondTransient.Cols - 1
                Dim cellValue As String = CStr(GRD_TransientData_SecondTransient.GetData(Row, Col))
                If Not String.IsNullOrEmpty(cellValue) Then
                    If Not IsNumeric(cellValue) Then
                        ErrMsg = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        Exit Sub
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Column 0 and row 0 are skipped. A cell must parse as a Double and then pass
    ''' ValidateParameterMagnitude, which is given the row-0 header of that column as its label. The
    ''' first failure shows its message, sets ErrorsExist and stops the scan.
    ''' </summary>
    Private Sub CheckGRD_EfficiencyData(ByRef ErrorsExist As Boolean)
        For Row As Integer = 1 To GRD_EfficiencyData.Rows - 1
            For Col As Integer = 1 To GRD_EfficiencyData.Cols - 1
                Dim cellValue As String = CStr(GRD_EfficiencyData.GetData(Row, Col))
                If Not String.IsNullOrEmpty(cellValue) Then
                    Dim tempstring = cellValue
                    Dim tempnumber As Double = 0
                    If Not Double.TryParse(tempstring, tempnumber) Then
                        Dim ErrMsg As String = "Only real numbers are allowed for efficiency data."
                        ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        ErrorsExist = True
                        Exit Sub
                    Else
                        ' ValidateParameterMagnitude takes a TextBox, so the cell text is placed
                        ' in a temporary one. The same bounds arguments are used by the efficiency
                        ' draw and hover handlers, so the icon, the tooltip and this check agree.
                        Dim tmpTextbox As New TextBox
                        tmpTextbox.Text = cellValue
                        Dim ErrMsg As String = CommonControls _
                            .ValidateParameterMagnitude(tmpTextbox, GRD_EfficiencyData.TextMatrix(0, Col), 0,
                                                        GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0,
                                                        GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                        If ErrMsg IsNot Nothing Then
                            ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            ErrorsExist = True
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Next
    End Sub

#End Region

#Region "ToolTip Methods"

    ''' <summary>
    ''' The hint appears 10 pixels right of and 30 pixels above the cursor's screen position.
    ''' AutoHide is off, so it stays until GRD_Transient_LeaveCell calls HideHint. HTML text is
    ''' allowed in the tip.
    ''' </summary>
    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Bitmap = Nothing)
        Dim MousePosition As Point = Cursor.Position

        MousePosition.X += 10
        MousePosition.Y -= 30

        Dim taArgs As New ToolTipControllerShowEventArgs
        taArgs.AllowHtmlText = DefaultBoolean.True
        taArgs.Title = Title
        taArgs.ToolTip = Tip
        taArgs.ImageOptions.Image = Image
        taArgs.ShowBeak = True
        taArgs.AutoHide = False
        TTController.ShowHint(taArgs, MousePosition)
    End Sub

    Private Sub GRD_Transient_EnterCell(sender As C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseEnterCell, GRD_TransientData_SecondTransient.MouseEnterCell


        Dim rowStart As Integer

        ' The extra skipped row applies only to the first transient grid; the second grid always
        ' starts at row 1.
        rowStart = If(OPT_StartTransient_Time.Checked AndAlso sender Is GRD_TransientData_FirstTransient AndAlso OPT_Trans_Startup.Checked = False, 2, 1)


        ' Unlike the draw handler, this test has no column limit, so text in column 0 can also
        ' raise the tooltip.
        If e.Row >= rowStart Then
            Dim cellValue As String = CStr(sender.GetData(e.Row, e.Col))
            If Not String.IsNullOrEmpty(cellValue) Then
                If Not IsNumeric(cellValue) Then
                    ShowTooltip("", "Only real numbers are allowed.")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only cells from column 1 and the start row onward are custom-drawn; other cells keep the
    ''' grid's own drawing. A blank or numeric cell gets the normal drawing, and a non-numeric one
    ''' also gets a warning icon.
    ''' </summary>
    Private Sub GRD_Transient_DrawCell(sender As C1FlexGrid, e As OwnerDrawCellEventArgs) Handles GRD_TransientData_FirstTransient.OwnerDrawCell, GRD_TransientData_SecondTransient.OwnerDrawCell


        Dim rowStart As Integer

        rowStart = If(OPT_StartTransient_Time.Checked AndAlso sender Is GRD_TransientData_FirstTransient AndAlso OPT_Trans_Startup.Checked = False, 2, 1)

        Dim cellValue As String = CStr(sender.GetData(e.Row, e.Col))
        If e.Col >= 1 AndAlso e.Row >= rowStart Then
            e.DrawCell()
            If Not String.IsNullOrEmpty(cellValue) AndAlso
               Not IsNumeric(cellValue) Then

                Dim iconSize As New Size(16, 16)
                ' The icon starts 16 - 10 = 6 pixels left of the cell's left edge and is centred
                ' vertically: a cell 20 high at Top 40 gives an iconY of 42.
                Dim iconX As Integer = e.Bounds.Left - iconSize.Width + 10
                Dim iconY As Integer = CInt(e.Bounds.Top + (e.Bounds.Height - iconSize.Height) / 2)
                Dim iconBounds As New Rectangle(iconX, iconY, iconSize.Width, iconSize.Height)
                e.DrawCell()
                e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconBounds)

            End If
        End If
    End Sub

    ''' <summary>
    ''' A single handler hides the hint for all three grids, which ends the non-auto-hiding tooltip
    ''' started by either enter-cell handler.
    ''' </summary>
    Private Sub GRD_Transient_LeaveCell(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseLeaveCell, GRD_TransientData_SecondTransient.MouseLeaveCell, GRD_EfficiencyData.MouseLeaveCell
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Despite its name, this is the owner-draw handler of the efficiency grid. It draws a data
    ''' cell itself only when the cell is invalid, adding the icon, and leaves valid or blank cells
    ''' to the grid's default drawing. It uses the same parse and magnitude tests as
    ''' CheckGRD_EfficiencyData.
    ''' </summary>
    Private Sub GRD_EfficiencyData_ValidateEdit(eventSender As Classic.C1FlexGridClassic, E As OwnerDrawCellEventArgs) Handles GRD_EfficiencyData.OwnerDrawCell
        If E.Row >= 1 AndAlso E.Col >= 1 Then

            Dim cellValue As String = CStr(eventSender.GetData(E.Row, E.Col))

            Dim iconSize As New Size(16, 16)
            Dim iconX As Integer = E.Bounds.Left - iconSize.Width + 10
            Dim iconY As Integer = CInt(E.Bounds.Top + (E.Bounds.Height - iconSize.Height) / 2)
            Dim iconBounds As New Rectangle(iconX, iconY, iconSize.Width, iconSize.Height)

            If Not String.IsNullOrEmpty(cellValue) Then

                Dim tempstring = cellValue
                Dim tempnumber As Double = 0

                If Not Double.TryParse(tempstring, tempnumber) Then
                    E.DrawCell()
                    E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconBounds)
                    Exit Sub
                Else
                    Dim tmpTextbox As New TextBox
                    tmpTextbox.Text = cellValue
                    Dim ErrMsg As String = CommonControls _
                            .ValidateParameterMagnitude(tmpTextbox, eventSender.TextMatrix(0, E.Col), 0,
                                                        GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0,
                                                        GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                    If ErrMsg IsNot Nothing Then
                        E.DrawCell()
                        E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconBounds)
                    Else
                    End If
                End If
            Else
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the parse message or the magnitude message for the cell under the mouse. It checks any
    ''' column from row 1 on, while the save-time check and the draw handler skip column 0.
    ''' </summary>
    Private Sub GRD_EfficiencyData_EnterCell(eventSender As Classic.C1FlexGridClassic, E As RowColEventArgs) Handles GRD_EfficiencyData.MouseEnterCell
        If E.Row >= 1 Then
            Dim cellValue As String = CStr(eventSender.GetData(E.Row, E.Col))

            If Not String.IsNullOrEmpty(cellValue) Then

                Dim tempstring = cellValue
                Dim tempnumber As Double = 0

                If Not Double.TryParse(tempstring, tempnumber) Then
                    ShowTooltip("", "Only real numbers are allowed.")
                    Exit Sub
                Else
                    Dim tmpTextbox As New TextBox
                    tmpTextbox.Text = cellValue
                    Dim ErrMsg As String = CommonControls _
                            .ValidateParameterMagnitude(tmpTextbox, eventSender.TextMatrix(0, E.Col), 0,
                                                        GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0,
                                                        GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
                    If ErrMsg IsNot Nothing Then
                        ShowTooltip("", ErrMsg)
                    Else
                    End If
                End If
            Else
            End If
        End If
    End Sub

#End Region

#Region "Valve Timing"
    ''' <summary>
    ''' Each radio handler acts only when its own button becomes checked and ignores the uncheck
    ''' event. It has no Handles clause, so it runs only where it is attached to the button's event.
    ''' </summary>
    Private Sub OPT_UserSpecifiedValveTiming_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_UserSpecifiedValveTiming.Checked = True Then
            PNL_UserSpeciedValveTiming.Visible = True
            PNL_EstimatedValveTiming.Visible = False
        End If
    End Sub

    Private Sub OPT_EstimateValveTiming_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_EstimateValveTiming.Checked = True Then
            PNL_UserSpeciedValveTiming.Visible = False
            PNL_EstimatedValveTiming.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the four estimated valve angles from the current inputs. It leaves the existing
    ''' angle boxes unchanged when the form is loading, when any input is blank or fails
    ''' Single.TryParse, or when any converted value is zero or negative.
    ''' </summary>
    Private Sub UpdateValveTimingCrankAngleEstimates(sender As Object, e As EventArgs)

        ' Valve timing input data

        If LoadFlag Then Exit Sub

        If (TXT_Stroke.Text = "" OrElse
            TXT_RodLength.Text = "" OrElse
            TXT_PressureRise_EstTiming.Text = "") Then
            Exit Sub
        End If

        If TXT_Clearance_EstTiming.Text = "" Then
            Exit Sub
        End If

        Dim strokeValue As Single
        Dim rodLengthValue As Single
        Dim pressureRiseValue As Single
        Dim clearanceValue As Single
        If Not (Single.TryParse(TXT_Stroke.Text, strokeValue) AndAlso
                Single.TryParse(TXT_RodLength.Text, rodLengthValue) AndAlso
                Single.TryParse(TXT_PressureRise_EstTiming.Text, pressureRiseValue) AndAlso
                Single.TryParse(TXT_Clearance_EstTiming.Text, clearanceValue)) Then
            Exit Sub
        End If

        Dim strokeDistance_Feet As Single = strokeValue *
                                            Convert_To_Feet(CMB_StrokeUnits.Text)
        ' The crank radius is half the stroke: a 2 in stroke gives about 0.1667 ft, so the radius
        ' is about 0.0833 ft.
        Dim crankRadius_Feet As Single = CSng(0.5 * strokeDistance_Feet)
        If crankRadius_Feet <= 0.0 Then Exit Sub

        Dim rodLength_Feet As Single = rodLengthValue *
                                       Convert_To_Feet(CMB_RodLengthUnits.Text)
        If rodLength_Feet <= 0.0 Then Exit Sub

        Dim deltaPressureMax_psia As Single = ConvertPressure(
            pressureRiseValue,
            CStr(CMB_PressureRiseUnits_EstTiming.Text), "psia", -1)
        If deltaPressureMax_psia <= 0.0 Then Exit Sub

        ' The clearance is passed on as entered, with no unit conversion.
        Dim effectiveCylinderClearance As Single = clearanceValue
        If effectiveCylinderClearance <= 0.0 Then Exit Sub

        Dim fluidDensity_lbm_ft3 As Single
        ' Density and bulk modulus come from the shared system fluid data, not from this form, and
        ' the estimate is skipped when their units are not recognised.
        If UnitsExist(SystemData.DensityUnits) Then
            fluidDensity_lbm_ft3 = SystemData.Density *
                                            Convert_To_lbm_ft3(SystemData.DensityUnits)
        Else
            Exit Sub
        End If

        Dim fluidBulkModulus_psia As Single
        If UnitsExist(SystemData.BulkModulusUnits) Then
            fluidBulkModulus_psia = ConvertPressure(
                SystemData.BulkModulus,
                SystemData.BulkModulusUnits, "psia", -1)
        Else
            Exit Sub
        End If

        ' Valve Timing output data
        Dim can_open_suction_valve As Boolean = False
        Dim suctionValveOpeningAngle_Degrees As Single
        Dim suctionValveClosingAngle_Degrees As Single
        Dim dischargeValveOpeningAngle_Degrees As Single
        Dim dischargeValveClosingAngle_Degrees As Single
        ' The first seven arguments are inputs. The suction flag and the four angles are filled in
        ' by this call and hold the results afterwards.
        EstimateValveTimingCrankAngles _
            (strokeDistance_Feet,
             crankRadius_Feet,
             rodLength_Feet,
             deltaPressureMax_psia,
             effectiveCylinderClearance,
             fluidDensity_lbm_ft3,
             fluidBulkModulus_psia,
             can_open_suction_valve,
             suctionValveOpeningAngle_Degrees,
             suctionValveClosingAngle_Degrees,
             dischargeValveOpeningAngle_Degrees,
             dischargeValveClosingAngle_Degrees)

        ' CStr formats the Single results with the current culture's number format.
        TXT_SuctionValveOpeningAngle.Text = CStr(suctionValveOpeningAngle_Degrees)
        TXT_SuctionValveClosingAngle.Text = CStr(suctionValveClosingAngle_Degrees)
        TXT_DischargeValveOpeningAngle.Text = CStr(dischargeValveOpeningAngle_Degrees)
        TXT_DischargeValveClosingAngle.Text = CStr(dischargeValveClosingAngle_Degrees)

    End Sub
#End Region

End Class
