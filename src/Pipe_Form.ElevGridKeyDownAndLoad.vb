' Works out the current pipe's diameter and cross-sectional area for a fitting-loss form, runs the
' pipe elevation grid's editing events, switches the required-field highlighting with F2, and sets
' the form up when it loads. The elevation grid handlers share RowOnFocus and ColOnFocus:
' BeforeEdit records the cell being edited and AfterEdit clears it. A Ctrl+V paste sets
' ImportingElevationTable only while the header is reloaded and the remaining length is
' recomputed. F2 and a double-click run the same highlight code, which colours fields from the
' current geometry, friction, heat transfer and restraint choices. Load copies the starting data,
' fills the combos, lays out the form, loads the pipe and then records build strings of the pipe
' as it first appears.
Option Strict Off
Option Explicit On

Imports DevExpress.Utils.Frames
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills PipeDiameterFeet (ByRef) with the hydraulic diameter in feet and works out the flow
    ''' area in the preferred length units squared, with the formula chosen by geometry. When the
    ''' diameter text is empty, the circular, annular and fixed-rectangular cases leave
    ''' PipeDiameterFeet as it came in. When ShowAddLossFormText is True, the results are written to
    ''' alForm's labels and to its PipeDiameter property. The labels are still written when no case
    ''' set anything, so they then show zeros and blank units.
    ''' </summary>
    Private Sub FindCurrentPipeDia(ByVal alForm As PipeFittingLoss_Form, ByRef PipeDiameterFeet As Single, Optional ByRef ShowAddLossFormText As Boolean = True)

        ' ***************************************************************
        ' Subroutine to find the current pipe diameter and area
        ' ***************************************************************

        Dim DiameterValue As Single
        Dim DiameterUnits As String
        ' Holds the units shown next to the area. It is the preferred length unit, except in the
        ' rectangular case, where it takes the units the area was entered in.
        Dim DiameterUnitsDefault As String
        Dim NonCylinder1Value, NonCylinder2Value As Single
        Dim NonCylinder1Units, NonCylinder2Units As String
        Dim PipeArea As Single

        ' In EXE_Mode a failing conversion, such as CSingle on non-numeric text, is skipped. The
        ' target variable then keeps its earlier value, which is zero for these locals.
        If EXE_Mode Then On Error Resume Next

        Select Case getGeometryIndex()
            Case GeometryValues.CircularIndex, GeometryValues.MultipleCirc

                If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
                    If CHK_Scaling.CheckState = CheckState.Checked Then
                        If Not String.IsNullOrEmpty(TXT_ScalingFactor.Text) Then
                            ' The scaling factor is a percentage taken off the diameter. For
                            ' example, 10 with a factor of 5 gives 10 * (100 - 5) / 100 = 9.5.
                            DiameterValue = CSingle(TXT_InnerDiameter.Text) * (100.0# - CSingle(TXT_ScalingFactor.Text)) / 100.0#
                        Else
                            DiameterValue = CSingle(TXT_InnerDiameter.Text)
                        End If
                    Else
                        DiameterValue = CSingle(TXT_InnerDiameter.Text)
                    End If
                    DiameterUnits = CMB_InnerDiameterUnits.Text.Trim
                    DiameterUnitsDefault = ParameterData.PreferredUnits(ParameterSpecifier.Length)

                    'Calculate the cross-sectional area in the pipe
                    PipeArea = 0.785398175 * (DiameterValue * Convert_To_Feet(DiameterUnits)) ^ 2.0#
                    ' The area is first found in square feet as about pi/4 times d squared, then
                    ' converted to the preferred unit squared. For example, a 12 in diameter with
                    ' a feet factor of 1/12 gives 1 ft and about 0.7854 ft². The diameter saved
                    ' below is the scaled value.
                    PipeArea = Convert_From_Feet_Squared(DiameterUnitsDefault) * PipeArea

                    'Convert the pipe diameter to feet and save
                    PipeDiameterFeet = Convert_To_Feet(DiameterUnits) * DiameterValue
                End If

            ' An annulus uses pi/4 times (outer squared minus inner squared), taken from the two
            ' non-cylinder fields. For example, 2 ft and 1 ft give 0.7854 * (4 - 1), about 2.356
            ' ft². The guard tests the inner-diameter text, which here supplies only the reported
            ' hydraulic diameter, and that diameter is not scaled.
            Case GeometryValues.AnnularIndex

                If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
                    NonCylinder1Value = CSingle(TXT_NonCylinder1.Text)
                    NonCylinder1Units = CMB_NonCylinder1Units.Text.Trim
                    NonCylinder2Value = CSingle(TXT_NonCylinder2.Text)
                    NonCylinder2Units = CMB_NonCylinder2Units.Text.Trim
                    DiameterUnitsDefault = ParameterData.PreferredUnits(ParameterSpecifier.Length)

                    'Calculate the cross-sectional area in the pipe
                    PipeArea = 0.785398175 * ((NonCylinder1Value * Convert_To_Feet(NonCylinder1Units)) ^ 2.0# - (NonCylinder2Value * Convert_To_Feet(NonCylinder2Units)) ^ 2.0#)
                    PipeArea = Convert_From_Feet_Squared(DiameterUnitsDefault) * PipeArea

                    'Convert the pipe diameter to feet and save
                    DiameterValue = CSingle(TXT_InnerDiameter.Text)
                    DiameterUnits = CMB_InnerDiameterUnits.Text.Trim
                    PipeDiameterFeet = Convert_To_Feet(DiameterUnits) * DiameterValue
                End If

            ' This case has no guard on the inner-diameter text. The area is the first
            ' non-cylinder value exactly as entered, with no unit conversion, and its own units
            ' are reported as the area units. A diameter is saved only when one is typed.
            Case GeometryValues.RectangularIndex
                NonCylinder1Value = CSingle(TXT_NonCylinder1.Text)
                NonCylinder1Units = CMB_NonCylinder1Units.Text.Trim
                PipeArea = NonCylinder1Value
                DiameterUnitsDefault = NonCylinder1Units

                'If the diameter field for non-circular cross sections is filled in, convert to
                'feet and save
                If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
                    DiameterValue = CSingle(TXT_InnerDiameter.Text)
                    DiameterUnits = CMB_InnerDiameterUnits.Text.Trim
                    PipeDiameterFeet = Convert_To_Feet(DiameterUnits) * DiameterValue
                End If

            ' Area is width times height after each side is converted to feet. For example, 2 ft
            ' by 3 ft gives 6 ft², which is then scaled to the preferred squared unit.
            Case GeometryValues.FixedRectangularIndex
                If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
                    NonCylinder1Value = CSingle(TXT_NonCylinder1.Text)
                    NonCylinder1Units = CMB_NonCylinder1Units.Text.Trim
                    NonCylinder2Value = CSingle(TXT_NonCylinder2.Text)
                    NonCylinder2Units = CMB_NonCylinder2Units.Text.Trim
                    DiameterUnitsDefault = ParameterData.PreferredUnits(ParameterSpecifier.Length)

                    'Calculate the cross-sectional area in the pipe
                    PipeArea = NonCylinder1Value * Convert_To_Feet(NonCylinder1Units) * NonCylinder2Value * Convert_To_Feet(NonCylinder2Units)
                    PipeArea = Convert_From_Feet_Squared(DiameterUnitsDefault) * PipeArea

                    'Convert the pipe diameter to feet and save
                    DiameterValue = CSingle(TXT_InnerDiameter.Text)
                    DiameterUnits = CMB_InnerDiameterUnits.Text.Trim
                    PipeDiameterFeet = Convert_To_Feet(DiameterUnits) * DiameterValue
                End If

        End Select

        'If asked, show the user what the applicable diameter is
        If ShowAddLossFormText Then
            ' The same value is passed as all three numbers that FormattedNumber uses for
            ' formatting. DiameterValue is the scaled value in the circular case, so this label
            ' and the feet value agree.
            alForm.LBL_PipeDiameter.Text = FormattedNumber(DiameterValue, DiameterValue, DiameterValue, OutputData.Digits) & " " & DiameterUnits
            alForm.LBL_BaseArea.Text = FormattedNumber(PipeArea, PipeArea, PipeArea, OutputData.Digits) & " " & DiameterUnitsDefault
            alForm.LBL_Diameter_Feet.Text = ToSTR(PipeDiameterFeet)
            ' The diameter is handed to the fitting-loss form in feet, whatever units the user
            ' picked.
            alForm.PipeDiameter = PipeDiameterFeet
        End If

    End Sub

    Private Sub CHK_UsePipeElev_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CHK_UsePipeElev.CheckStateChanged

    End Sub

    Private Sub CMB_ElevationUnits_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_ElevationUnits.SelectedIndexChanged

    End Sub

    Private Sub CMB_NumIntermediateElevations_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_NumIntermediateElevations.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Clearing the focus pair lets the next BeforeEdit record a fresh cell. In point-to-point mode
    ''' the last row's length is recomputed after every edit, so it always shows what remains of the
    ''' total.
    ''' </summary>
    Private Sub GRD_PipeElev_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeElev.AfterEdit

        RowOnFocus = 0
        ColOnFocus = 0

        ' Unique code for Point to Point grid
        If OPT_PointToPoint.Checked Then
            With GRD_PipeElev
                .TextMatrix(.Rows - 1, 1) = FormatStandard(LengthRemainder())
            End With
        End If

    End Sub

    ''' <summary>
    ''' The last row can never be edited, so any edit there is cancelled and focus tracking is
    ''' reset. For any other row, the first cell whose edit begins is recorded. It stays recorded
    ''' until AfterEdit clears it, and later BeforeEdit calls before then do not overwrite it.
    ''' </summary>
    Private Sub GRD_PipeElev_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeElev.BeforeEdit

        With GRD_PipeElev
            If eventArgs.Row = .Rows - 1 Then
                ColOnFocus = 0
                RowOnFocus = 0
                eventArgs.Cancel = True
            ElseIf ColOnFocus = 0 And RowOnFocus = 0 Then
                ColOnFocus = eventArgs.Col
                RowOnFocus = eventArgs.Row
            End If
        End With

    End Sub

    ''' <summary>
    ''' A right-click opens the mEditGrid menu at the pointer. The grid's own handling of that click
    ''' is cancelled, so the selection does not move.
    ''' </summary>
    Private Sub GRD_PipeElev_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_PipeElev.BeforeMouseDown
        If e.Button = MouseButtons.Right Then
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = True
        Else

        End If

    End Sub


    ''' <summary>
    ''' For Ctrl+V, focus goes to the edit button before the paste, which takes it off the grid's
    ''' cell editor. ImportingElevationTable is True only while the header reloads and the
    ''' point-to-point remainder is recomputed, and it is reset afterwards.
    ''' </summary>
    Private Sub GRD_PipeElev_KeyDownEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_PipeElev.KeyDownEdit

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.V Then
            BTN_EditElevGrid.Focus()
            SpecWindowPasteMultipliers(GRD_PipeElev)
            ImportingElevationTable = True
            LoadElevGridHeader()

            'For the Point to Point grid
            If OPT_PointToPoint.Checked Then
                With GRD_PipeElev
                    .TextMatrix(.Rows - 1, 1) = FormatStandard(LengthRemainder())
                End With
            End If
            ImportingElevationTable = False
        End If

        With GRD_PipeElev
            ' The bounds are checked with the editor's column, but the move is made from the
            ' grid's current column. Right steps one column until the last one, where editing ends
            ' instead. Left stops at column 1, so column 0 is never entered this way.
            If eventArgs.KeyCode = Keys.Right Then

                If eventArgs.Col < (.Cols - 1) Then
                    .Select(eventArgs.Row, .Col + 1)
                Else
                    .Select(eventArgs.Row, eventArgs.Col)
                    .FinishEditing()
                End If
            ElseIf eventArgs.KeyCode = Keys.Left Then

                If eventArgs.Col > 1 Then
                    .Select(eventArgs.Row, .Col - 1)
                Else
                    .Select(eventArgs.Row, eventArgs.Col)
                    .FinishEditing()
                End If
            Else

            End If
        End With
    End Sub

    ''' <summary>
    ''' The cell editor gets the same mEditGrid menu as the grid, so a right-click inside an open
    ''' editor offers the same commands.
    ''' </summary>
    Private Sub GRD_PipeElev_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeElev.SetupEditor
        GRD_PipeElev.Editor.ContextMenuStrip = mEditGrid

    End Sub

    ''' <summary>
    ''' An empty entry is accepted at once. Non-numeric text is refused in every column, and
    ''' negative numbers are refused only in column 1. For example, -3 is refused in column 1 but
    ''' accepted in column 2. Setting Cancel keeps the editor open so the user can retype.
    ''' </summary>
    Private Sub GRD_PipeElev_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        Dim ErrorMessage As String
        Dim NewValue As Single

        If EXE_Mode Then On Error Resume Next

        With GRD_PipeElev

            If String.IsNullOrEmpty(.EditText) Then
                Exit Sub
            End If
            If IsNumeric(.EditText) = False Then
                ErrorMessage = "Only real numbers are allowed. Please enter a new value."
                ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                eventArgs.Cancel = True
                Exit Sub
            ElseIf eventArgs.Col = 1 And CSingle(.EditText) < 0 Then
                ErrorMessage = "Negative lengths not allowed. Please enter a new value."
                ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                eventArgs.Cancel = True
                Exit Sub
            ElseIf eventArgs.Col = 1 Then
            End If

            eventArgs.Cancel = False
        End With
    End Sub

    Private Sub BTN_EditElevGrid_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Opens the menu at x = 0 and y = the button's height, which puts it just under the
        ' button's bottom-left corner.
        mEditGrid.Show(Sender, 0, DirectCast(Sender, Button).Height)
    End Sub

    ''' <summary>
    ''' A double-click acts exactly like F2, then repaints the heat transfer grid so its colours
    ''' match the new highlight state.
    ''' </summary>
    Private Sub PipeForm_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.DoubleClick

        PipeForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
        GRD_HeatTransfer.Invalidate()

    End Sub
    ''' <summary>
    ''' Any exception while disposing controls is swallowed, so the form still closes.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            DisposeControls(Me)
        Catch ex As System.Exception

        End Try

    End Sub

    ''' <summary>
    ''' Handles three keys: 113 (F2) switches highlighting, 116 (F5) jumps to another pipe, and 112
    ''' (F1) opens help.
    ''' </summary>
    Private Sub PipeForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Me.KeyDown

        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits down. Shift gives 1, Control gives 2
        ' and Alt gives 4, and they add together when pressed at the same time.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000


        Dim FrictionChoice As Integer
        Dim TempControl As Object
        Dim GrayBackground As System.Drawing.Color
        Dim WhiteBackground As System.Drawing.Color

        If EXE_Mode Then On Error Resume Next

        'If F2, toggle the highlighting
        If KeyCode = 113 Then

            ' The on branch below paints fields that need input in the highlight colour. The off
            ' branch puts back the Window and Control colours.
            HighlightOn = Not HighlightOn

            'Also, adjust the menu.
            If HighlightOn <> ParameterData.Highlight Then
                ' The menu routine is called only when the new state differs from the stored
                ' Highlight preference.
                FORMMDI.MNU_OptionsHighlight(True)
            End If

            'First handle the yellow highlighting
            If HighlightOn Then

                'Look up the highlight color
                WhiteBackground = GetHighlightColor()

                'For the general usage cases, set the label color
                GrayBackground = WhiteBackground

                'Special conditions if not selected for MST
                If Not IsMSTSelected() Then

                    'Geometry
                    Select Case getGeometryIndex()

                        Case GeometryValues.CircularIndex
                            TXT_InnerDiameter.BackColor = WhiteBackground

                            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And OPT_Wavespeed_Calculated.Checked = True Then
                                TXT_WallThickness.BackColor = WhiteBackground
                                TXT_ModulusElasticity.BackColor = WhiteBackground
                                TXT_PoissonRatio.BackColor = WhiteBackground
                            End If

                        Case GeometryValues.AnnularIndex, GeometryValues.RectangularIndex, GeometryValues.FixedRectangularIndex

                            TXT_NonCylinder1.BackColor = WhiteBackground
                            TXT_NonCylinder2.BackColor = WhiteBackground

                        Case GeometryValues.MultipleCirc
                            TXT_InnerDiameter.BackColor = WhiteBackground
                            TXT_NonCylinder1.BackColor = WhiteBackground

                    End Select

                End If

                'Friction
                TempControl = CMB_FrictionType.SelectedItem

                If TempControl Is Nothing Then
                    FrictionChoice = 0
                Else
                    FrictionChoice = CMB_FrictionType.RENVEVIAListSelectedValue
                End If

                Select Case FrictionChoice
                    ' When no friction model is selected, FrictionChoice is 0 and matches none of
                    ' these cases. The friction field is then left as it was.
                    Case FrictionValues.nUser_Specified, FrictionValues.nStandardFriction, FrictionValues.nFITTINGLOSSX, FrictionValues.nFITTINGLOSSXR, FrictionValues.nNETOLINEUNSTEADY
                        If OPT_FrictionDatabase_Unspecified.Checked Or IsMSTSelected() = False Then
                            TXT_Friction.BackColor = WhiteBackground
                        End If
                End Select

                'Heat transfer
                If IsHeatTransferModeled() Then
                    Select Case CMB_HeatTransferModel.RENVEVIAListSelectedValue
                        Case HeatTransferValues.nconstantflux
                            TXT_HeatFlux.BackColor = WhiteBackground

                        Case HeatTransferValues.nconstanttemp
                            TXT_TAmb.BackColor = WhiteBackground

                            ' The depth or velocity field is highlighted only while it is enabled.
                            ' When disabled, it goes back to the Window colour.
                            If Not TXT_FluidVelocity_PipeDepth.Enabled Then
                                TXT_FluidVelocity_PipeDepth.BackColor = System.Drawing.SystemColors.Window
                            Else
                                TXT_FluidVelocity_PipeDepth.BackColor = WhiteBackground
                            End If

                        Case HeatTransferValues.nconstantinsulatedsurface, HeatTransferValues.nconstantinsulatedsurfaceconvection, HeatTransferValues.nconstantinsulatedsurfaceconvectiontracing
                            TXT_TAmb.BackColor = WhiteBackground
                            TXT_HeatFlux.BackColor = WhiteBackground

                            If Not TXT_FluidVelocity_PipeDepth.Enabled Then
                                TXT_FluidVelocity_PipeDepth.BackColor = System.Drawing.SystemColors.Window
                            Else
                                TXT_FluidVelocity_PipeDepth.BackColor = WhiteBackground
                            End If
                            ' The two tracing fields are highlighted only for the tracing model.
                            ' For the other insulated models they are cleared to Window.
                            If CMB_HeatTransferModel.RENVEVIAListSelectedValue = HeatTransferValues.nconstantinsulatedsurfaceconvectiontracing Then
                                TXT_TracingFluxTurns.BackColor = WhiteBackground
                                TXT_TracingPower.BackColor = WhiteBackground
                            Else
                                TXT_TracingFluxTurns.BackColor = System.Drawing.SystemColors.Window
                                TXT_TracingPower.BackColor = System.Drawing.SystemColors.Window
                            End If

                        Case HeatTransferValues.nconstantsurfaceconvection

                            TXT_TAmb.BackColor = WhiteBackground
                            TXT_HeatFlux.BackColor = WhiteBackground
                            If Not TXT_FluidVelocity_PipeDepth.Enabled Then
                                TXT_FluidVelocity_PipeDepth.BackColor = System.Drawing.SystemColors.Window
                            Else
                                TXT_FluidVelocity_PipeDepth.BackColor = WhiteBackground
                            End If

                        Case HeatTransferValues.nconvection_AddnlLength, HeatTransferValues.nconvectionspecifiedU
                            TXT_HeatFlux.BackColor = WhiteBackground
                            TXT_HTAreaRatio.BackColor = WhiteBackground
                    End Select
                End If

                'First reset the background of the insulation thickness.
                'Then apply the highlight if necessary
                If Not TXT_InsulationThickness.Enabled Then
                    ' A disabled insulation field always shows the Control colour, whether
                    ' highlighting is on or off.
                    TXT_InsulationThickness.BackColor = System.Drawing.SystemColors.Control
                Else
                    TXT_InsulationThickness.BackColor = WhiteBackground
                End If


            Else
                'If turning off highlight, then redisplay the original format

                WhiteBackground = System.Drawing.SystemColors.Window
                ' From here on, GrayBackground is Control, so read-only fields look greyed. In the
                ' on branch both colours are the highlight colour.
                GrayBackground = System.Drawing.SystemColors.Control


                'Friction
                If OPT_FrictionDatabase_Unspecified.Checked Or IsMSTSelected() = False Then
                    TXT_Friction.BackColor = WhiteBackground
                Else
                    TXT_Friction.BackColor = GrayBackground
                End If

                'Geometry
                Select Case getGeometryIndex()
                    Case GeometryValues.CircularIndex

                        ' Under MST the geometry and wall fields are all greyed. Without MST, in
                        ' transient runs, the wall fields are greyed only for user-entered
                        ' wavespeed.
                        If Not IsMSTSelected() Then
                            TXT_InnerDiameter.BackColor = WhiteBackground
                            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                                If OPT_Wavespeed_User.Checked Then
                                    TXT_WallThickness.BackColor = GrayBackground
                                    TXT_ModulusElasticity.BackColor = GrayBackground
                                    TXT_PoissonRatio.BackColor = GrayBackground
                                ElseIf OPT_Wavespeed_Calculated.Checked Then
                                    TXT_WallThickness.BackColor = WhiteBackground
                                    TXT_ModulusElasticity.BackColor = WhiteBackground
                                    TXT_PoissonRatio.BackColor = WhiteBackground
                                End If
                            End If
                        Else
                            TXT_InnerDiameter.BackColor = GrayBackground
                            TXT_WallThickness.BackColor = GrayBackground
                            TXT_ModulusElasticity.BackColor = GrayBackground
                            TXT_PoissonRatio.BackColor = GrayBackground
                        End If

                    Case GeometryValues.AnnularIndex, GeometryValues.RectangularIndex, GeometryValues.FixedRectangularIndex

                        TXT_NonCylinder1.BackColor = WhiteBackground
                        TXT_NonCylinder2.BackColor = WhiteBackground

                    Case GeometryValues.MultipleCirc

                        TXT_InnerDiameter.BackColor = WhiteBackground
                        TXT_NonCylinder1.BackColor = WhiteBackground

                End Select

                'Heat transfer
                TXT_TAmb.BackColor = WhiteBackground

                TXT_HeatFlux.BackColor = WhiteBackground

                'Depends on heat transfer
                If Not TXT_FluidVelocity_PipeDepth.Enabled Then
                    TXT_FluidVelocity_PipeDepth.BackColor = System.Drawing.SystemColors.Window
                Else
                    TXT_FluidVelocity_PipeDepth.BackColor = WhiteBackground
                End If
                If Not TXT_InsulationThickness.Enabled Then
                    TXT_InsulationThickness.BackColor = System.Drawing.SystemColors.Control
                Else
                    TXT_InsulationThickness.BackColor = WhiteBackground
                End If
                TXT_TracingFluxTurns.BackColor = WhiteBackground
                TXT_TracingPower.BackColor = WhiteBackground


            End If

            ' This section runs for both states. In it, WhiteBackground means the highlight colour
            ' when highlighting is on and Window when it is off.
            If CHK_PartiallyFull.CheckState = CheckState.Checked Then
                TXT_PartiallyFull.BackColor = WhiteBackground
            Else
                TXT_PartiallyFull.BackColor = System.Drawing.SystemColors.Control
            End If

            If OPT_Wavespeed_User.Checked And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                TXT_Wavespeed.BackColor = WhiteBackground
            End If
            ' C1 is reset to Control on every pass. Only the user-specified restraint below sets
            ' it back.
            TXT_C1.BackColor = System.Drawing.SystemColors.Control
            ' Restraint fields are coloured only when a restraint is selected, the analysis is
            ' transient, and the wavespeed is calculated.
            If CMB_RestraintType.SelectedIndex >= 0 And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And OPT_Wavespeed_Calculated.Checked Then
                Select Case CMB_RestraintType.RENVEVIAListSelectedValue
                    Case pipeRestraintEnum.pipeRestraintTunnelUnlined, pipeRestraintEnum.pipeRestraintTunnelLined, pipeRestraintEnum.pipeRestraintBuriedPipe
                        TXT_RockSoilModRigidity.BackColor = WhiteBackground
                    Case pipeRestraintEnum.pipeRestraintBuriedPipeEstimated
                        TXT_WavespeedIncrease.BackColor = WhiteBackground
                    Case pipeRestraintEnum.pipeRestraintUserSpecified
                        TXT_C1.BackColor = WhiteBackground
                End Select
            End If

            'Junction connections
            LBL_ConnectedJct_Downstream.BackColor = GrayBackground
            ' The junction labels take GrayBackground, so they are highlighted when highlighting
            ' is on and greyed when it is off.
            LBL_ConnectedJct_Upstream.BackColor = GrayBackground
            ' A junction connector's length field stays in Window. Every other pipe's length field
            ' takes WhiteBackground.
            If CHK_IsJctConnector.CheckState = CheckState.Checked Then
                TXT_Length.BackColor = System.Drawing.SystemColors.Window
            Else
                TXT_Length.BackColor = WhiteBackground
            End If

            TXT_HTAreaRatio.BackColor = WhiteBackground

            'Temperature override value
            If FRM_TemperatureOverride.AFTChecked Then
                TXT_TemperatureOverrideValue.BackColor = WhiteBackground
            Else
                TXT_TemperatureOverrideValue.BackColor = System.Drawing.SystemColors.Window
            End If

            'Reset the background color of the grids
            SetGridBackColors()


        ElseIf KeyCode = 116 And MaxPipeIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then
            'IF the F5 key has been pressed, open the jump form
            BTN_Jump.Focus()

            'If control F5
            If eventArgs.Modifiers = Keys.Control Then
                'Search in the reverse direction by passing the negated current pipe index
                JumpToPipeIndex = FindNextPipe(-CurrentPipeIndex)
            Else
                ' F5 needs more than one pipe and a form usage that allows jumping. The chosen
                ' index is then passed to the jump button's own handler.
                JumpToPipeIndex = FindNextPipe(CurrentPipeIndex)
            End If

            'Call the code as if the jump button were clicked.
            BTN_Jump_Click(BTN_Jump, New System.EventArgs())

            KeyCode = 0


        ElseIf KeyCode = 112 Then
            ' F1 runs the same handler as the help button.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If

    End Sub


    ''' <summary>
    ''' The order matters here. Data snapshots come before any field is loaded. ArrangeForm runs
    ''' before NewPipeLoad fills the controls. The build strings are taken last, so they describe
    ''' the pipe as first shown.
    ''' </summary>
    Private Sub PipeForm_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Dim StartIndex As Integer
        Dim NewKey As Integer


        'Initially set the enter to close form.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            ' With the EnterToCloseForm preference set, Enter presses OK. Otherwise Enter does not
            ' close the form.
            AcceptButton = BTN_OK
        Else
            AcceptButton = Nothing
        End If

        SetFonts(Me)

        'Makes the form invisible
        Me.Visible = False

        ' Cancelled is False by default and is set only by code outside this handler.
        Cancelled = False

        'Set the jump variable to 0
        JumpToJctIndex = 0
        ' Both jump targets start at zero before any jump is requested.
        JumpToPipeIndex = 0

        'Initialize the boolean variable to detect changes to the fluid
        FluidChangeFlag = False

        'Save the current system settings and each pipe's settings if variable properties are in use
        If ComponentData.SystemData.VariableProperties = VariablePropertiesEnum.PropertiesFunctionPT Or ComponentData.SystemData.VariableProperties = VariablePropertiesEnum.PropertiesFunctionH Then

            'Initialize the data
            InitialSystemData = Nothing

            'Save the initial system data
            InitialSystemData.CopyMeFrom(ComponentData.SystemData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, True)

            'Save the data for each of the pipes
            For StartIndex = 1 To MaxPipeIndex
                ' Pipes are numbered from 1 to MaxPipeIndex, but the list is zero-based, so pipe 1
                ' is copied into item 0. One new Pipe_Cls is added for each pipe before its data
                ' is copied in.
                InitialPipesData.Add(New CodeBase.Pipe_Cls)
                Call InitialPipesData.Item(StartIndex - 1).CopyMeFrom(PipeObj(StartIndex), 0)
            Next StartIndex

        End If

        'Set the default text color
        Me.ForeColor = SystemColors.WindowText


        'Set the main form object
        Call SetFormObj()

        'Fill the pipe calculation combo boxes
        CMB_PipeThickness.BindStart()
        ' Adds the values 1 to 10, each shown as its own number, between BindStart and BindEnd.
        For NewKey = 1 To 10
            CMB_PipeThickness.RENVEVIAListAdd(ToSTR(NewKey), NewKey)
        Next NewKey
        CMB_PipeThickness.BindEnd()

        'Set the tab strip images
        SetTabIconImages()
        ' The image list is attached after SetTabIconImages has filled the icons.
        TAB_Specs.ImageList = TabIcons

        'Arrange the form according to the current specification
        ArrangeForm()

        ' LoadFlag is True only while the length-units list is being filled, and it is cleared
        ' straight after.
        LoadFlag = True


        'Initially fill the units
        LoadUnitsInCombo(CMB_EquivLengthUnits, UnitsType.unitsLength)

        LoadFlag = False

        'Execute the code to load a new pipe specification
        NewPipeLoad()

        'Size the fluid grid
        SizeGridGeneric(GRD_Fluid, 10)

        'Size the pipe elevation grid
        SizeGridGeneric(GRD_PipeElev, 10, 0)

        'Highlight the first tab
        TAB_Specs.SelectedTab = TAB_PipeModel

        'Make the form visible
        Me.Visible = True

        'Set the suppress clear output flag to true because creating the form changes the output status
        SuppressClearOutput = True

        'Save the full pipe build string
        FullBuildStringUponFormEntry = FormPipeObj.BuildData(False)
        ' Two build strings are saved: the full pipe data and the output-dependent part
        ' (BuildData(True)). They are taken after loading and grid sizing, so they match what the
        ' user first sees.
        OutputDependentBuildStringUponEntry = FormPipeObj.BuildData(True)


    End Sub
End Class
