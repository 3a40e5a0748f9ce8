' Holds the pipe form's grid index enums and its input checks. The private enums give names to
' ordinal grid positions and insulation layouts, and each ends with an alias equal to its final
' member. GRD_PipeElev gets its checks from three handlers that share one rule: the enter-cell
' handler shows a tooltip, the owner-draw handler paints a warning icon, and CheckGRD_PipeElev
' stops at the first bad cell. All three skip row 0, column 0 and the grid's last row, and each
' rejects non-numeric text and negative numbers in column 1. The two diameter checks return a
' message string on failure and vbNullString otherwise.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ServiceModel
Imports System.Runtime.InteropServices
Imports C1.Win.C1Ribbon
Imports C1.Win.C1Report
Imports C1.Win.C1FlexGrid
Imports Pipe_TwoPhase_Physics
Imports Pipe_FluidPhysics
Imports Pipe_FluidPhysics_Enums
Imports System.Text

Partial Friend Class Pipe_Form
	Inherits Form

	''' <summary>
	''' Values run from fluidDataName = 0 to fluidDataSolidDensity = 8, so fluidDataMaxRow is
	''' another name for 8 and not a ninth row.
	''' </summary>
	Private Enum fluidDataEnum
		fluidDataName
		fluidDataTemperature
		fluidDataPressure
		fluidDataDensity
		fluidDataViscosity
		fluidDataVaporPressure
		fluidDataSolidConcentration
		fluidDataSolidName
		fluidDataSolidDensity
		fluidDataMaxRow = fluidDataEnum.fluidDataSolidDensity
	End Enum

	''' <summary>
	''' equivLengthGridMax shares the value 4 with equivLengthGridTotal, so the enum has five
	''' distinct positions.
	''' </summary>
	Private Enum equivLengthGridColumnsEnum
		equivLengthGridFittings
		equivLengthGridQuantity
		equivLengthGridTable
		equivLengthGridAdjusted
		equivLengthGridTotal
		equivLengthGridMax = equivLengthGridColumnsEnum.equivLengthGridTotal
	End Enum

	''' <summary>
	''' LastFluid equals UserDefined (2) and adds no fluid of its own.
	''' </summary>
	Private Enum ambientFluidEnum
		AirAtAmbient
		WaterAtAmbient
		UserDefined
		LastFluid = ambientFluidEnum.UserDefined
	End Enum

	''' <summary>
	''' The columns run from 0 to 6, and htGridColLast is 6, the same as htGridColConvCoefficient.
	''' </summary>
	Private Enum htGridColEnum
		htGridColHeader
		htGridColApply
		htGridColConductivitySource
		htGridColConductivity
		htGridColThickness
		htGridColAreaRatio
		htGridColConvCoefficient
		htGridColLast = htGridColEnum.htGridColConvCoefficient
	End Enum

	''' <summary>
	''' The rows run from 0 to 6, and the three insulation rows sit between the pipe wall and
	''' external convection.
	''' </summary>
	Private Enum htGridRowEnum
		htGridRowHeader
		htGridRowFluidConvection
		htGridRowPipeWall
		htGridRowInsulation1
		htGridRowInsulation2
		htGridRowInsulation3
		htGridRowExternalConvection
		htGridRowLast = htGridRowEnum.htGridRowExternalConvection
	End Enum

	Private Enum intConvSourceEnum
		intConvSourceUserSpecified
		intConvSourceCorrelation
	End Enum

	''' <summary>
	''' The values run from 0 to 9, and none of them combines more than three insulation layers,
	''' which matches the three insulation rows in htGridRowEnum.
	''' </summary>
	Private Enum numInsulationsEnum
		numInsulationsNone
		numInsulationsExternal1
		numInsulationsExternal2
		numInsulationsExternal3
		numInsulationsInternal1
		numInsulationsInternal2
		numInsulationsInternal3
		numInsulationsInternal1_External1
		numInsulationsInternal2_External1
		numInsulationsInternal1_External2
		numInsulationsLast = numInsulationsEnum.numInsulationsInternal1_External2
	End Enum

#Region "Filling/Draining"
	'-------------------------------------------------------------------------------------------------------------'
	' Procedure: CMB_FillingDraining_InterfaceLocationUnits_SelectedIndexChanged
	'
	' Purpose: Recalculate the Pipe Fraction filled with a different unit type.
	'
	'-------------------------------------------------------------------------------------------------------------'

	Private Sub CMB_FillingDraining_InterfaceLocationUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_FillingDraining_InterfaceLocationUnits.SelectedIndexChanged
		' The same SelectedIndexChanged event is also wired to ValidateControlInputs, so both
		' handlers run on a unit change.
		UpdatePipeFillingInterface()
	End Sub
#End Region

#Region "Helper Methods"

	'----------------------------------------------------------------------------------'
	' Procedure: ShowTooltip
	'
	' Purpose: Generic Wrapper Function for showing tooltips. 
	' (From developerexpress's website)
	'----------------------------------------------------------------------------------'
	Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Bitmap = Nothing)
		' The hint is offset from the cursor, so a cursor at (200, 300) puts it at (210, 270).
		Dim ScreenPosition As Point = Cursor.Position
		ScreenPosition.X += 10
		ScreenPosition.Y -= 30

		' With AllowHtmlText set, Tip may carry DevExpress HTML-style tags, and because AutoHide
		' is False the hint stays up until HideHint is called from the mouse-leave handler.
		Dim Args As DevExpress.Utils.ToolTipControllerShowEventArgs = New DevExpress.Utils.ToolTipControllerShowEventArgs()
		Args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
		Args.Title = Title
		Args.ToolTip = Tip
		Args.ImageOptions.Image = Image
		Args.ShowBeak = True
		Args.AutoHide = False
		' Show tooltip at the required location.
		TTController.ShowHint(Args, ScreenPosition)
	End Sub

	'----------------------------------------------------------------------------------'
	' Procedure: GRD_PipeElev_LeaveCell
	'
	' Purpose: Hide tooltip.
	'----------------------------------------------------------------------------------'
	Private Sub GRD_PipeElev_LeaveCell(sender As C1FlexGrid, e As RowColEventArgs) Handles GRD_PipeElev.MouseLeaveCell
		' This runs on every cell the mouse leaves, whether or not a hint was shown.
		TTController.HideHint()
	End Sub

	'----------------------------------------------------------------------------------'
	' Procedure: GRD_PipeElev_EnterCell
	'
	' Purpose: Show a tooltip when the cell under the mouse holds invalid data.
	'----------------------------------------------------------------------------------'

	Private Sub GRD_PipeElev_EnterCell(sender As C1FlexGrid, e As RowColEventArgs) Handles GRD_PipeElev.MouseEnterCell
		' Row 0 and column 0 are skipped, and so is the last row, which the grid's own comments
		' say is solved for regardless.
		Dim info As String
		'We need to NOT show a tooltip for the last row:
		If (e.Row >= 1 AndAlso e.Col >= 1) AndAlso (e.Row <> GRD_PipeElev.Rows - 1) Then

			' An unset cell converts to Nothing, which counts as empty and shows no hint.
			info = CStr(sender.GetData(e.Row, e.Col))
			If String.IsNullOrEmpty(info) Then Return

			' The numeric test comes first so that CSingle below only ever sees numeric text.
			If Not IsNumeric(info) Then
				ShowTooltip("", "Only real numbers are allowed.")
				Return
			End If

			' Only column 1 must be non-negative, and zero passes. The hint only warns and does
			' not stop the entry.
			If e.Col = 1 And CommonNumbers.CSingle(info, False, False) < 0.0 Then
				ShowTooltip("", "Lengths must be positive.")
			End If
		End If
	End Sub

	'------------------------------------------------------------------------------------------------------------------'
	'   Procedure:      CheckGRD_PipeElev
	'
	'   Inputs:         ErrorsExist flag.
	'
	'   Outputs:        ErrorsExist is set when non-numeric data is found.
	'
	'   Calls:          ShowMessage
	'
	'   Purpose:        Ensure values in GRD_PipeElev are numeric.
	'
	'------------------------------------------------------------------------------------------------------------------'
	Private Sub CheckGRD_PipeElev(ByRef ErrorsExist As Boolean)
		'Abort if any values are found that are not numeric.
		Dim i As Integer, j As Integer
		'The last row does not get checked here because it is solved for regardless.
		For i = 1 To GRD_PipeElev.Rows - 2 'Rows start at One, indices start at 0, data length for loops starts at 1
			' For a grid with Rows = 5, i runs over rows 1 to 3, which leaves out header row 0 and
			' last row 4.
			For j = 1 To GRD_PipeElev.Cols - 1
				Dim value As String = CStr(GRD_PipeElev.GetData(i, j))
				'Don't bother if there is no bound data.
				If String.IsNullOrEmpty(value) Then Continue For

				' The check stops at the first non-numeric cell, so the user sees only one
				' message. ErrorsExist is never set back to False, so a caller's earlier True
				' survives a clean pass.
				If Not IsNumeric(value) Then
					ShowMessage("Intermediate pipe elevation data must be numeric.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
					ErrorsExist = True
					Exit Sub
				End If
			Next 'j
		Next 'i
	End Sub

	Private Sub ValidateControlInputs(sender As Object, e As EventArgs) _
Handles TXT_C1.TextChanged, TXT_C1.ReadOnlyChanged, OPT_Wavespeed_User.CheckedChanged, TXT_Wavespeed.TextChanged, TXT_ModulusElasticity.ReadOnlyChanged, TXT_ModulusElasticity.TextChanged, TXT_WallThickness.EnabledChanged, TXT_WallThickness.ReadOnlyChanged, TXT_WallThickness.TextChanged, TXT_PoissonRatio.ReadOnlyChanged, TXT_PoissonRatio.TextChanged, TXT_ScalingFactor.TextChanged, TXT_NonCylinder1.EnabledChanged, TXT_NonCylinder1.TextChanged, TXT_NonCylinder2.EnabledChanged, TXT_NonCylinder2.TextChanged, CMB_Geometry.SelectedIndexChanged, TXT_InnerDiameter.TextChanged, TXT_InnerDiameter.EnabledChanged, CMB_InnerDiameterUnits.SelectedIndexChanged, TXT_HTAreaRatio.TextChanged, TXT_PartiallyFull.EnabledChanged, TXT_PartiallyFull.TextChanged, TXT_ParallelPipes.TextChanged, TXT_InitialFlow.TextChanged, TXT_DesignFactorHeatTransfer.TextChanged, TXT_DesignFactorPipeLosses.TextChanged, TXT_DesignFactorPipe.TextChanged, TXT_PipeNumber.TextChanged, CMB_FillingDraining_InterfaceLocationUnits.SelectedIndexChanged, TXT_FillingDraining_InitialGasPressure_UserSpecified.TextChanged, TXT_FillingDraining_InitialGasPressure_UserSpecified.EnabledChanged, TXT_FillingDraining_InitialGasTemperature_UserSpecified.TextChanged, TXT_FillingDraining_InitialGasTemperature_UserSpecified.EnabledChanged

	End Sub

	Private Sub GRD_PipeElev_Draw(sender As C1FlexGrid, E As OwnerDrawCellEventArgs) Handles GRD_PipeElev.OwnerDrawCell
		'We need to NOT flag the last row:
		If (E.Row >= 1 AndAlso E.Col >= 1) AndAlso (E.Row <> GRD_PipeElev.Rows - 1) Then
			' The same skip rules as the tooltip handler apply, so the icon and the hint always
			' mark the same cells.
			Dim info As String = CStr(sender.GetData(E.Row, E.Col))
			Dim size As New Size(16, 16)
			' The 16x16 icon starts 7 px left of the cell and is centered vertically, so a cell
			' with top 40 and height 20 gets icon top 40 + (20 - 16) / 2 = 42.
			Dim left As Integer = E.Bounds.Left - 7
			Dim top As Integer = CInt(E.Bounds.Top + (E.Bounds.Height - size.Height) / 2)
			Dim imagebounds As New Rectangle(left, top, size.Width, size.Height)

			If String.IsNullOrEmpty(info) Then Return

			If Not IsNumeric(info) Then
				' The cell is drawn before the icon so that the icon sits on top of the cell's
				' content.
				E.DrawCell()
				E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, imagebounds)
				Return
			End If

			' A negative length in column 1 gets the same icon as non-numeric text.
			If (E.Col = 1) And CommonNumbers.CSingle(info, False, False) < 0.0 Then
				E.DrawCell()
				E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, imagebounds)
			End If

		End If 'special row check on grid
	End Sub

	''' <summary>
	''' Both sizes are scaled to feet by their unit combos before they are compared, and equal sizes
	''' fail as well, so 2 in against 2 in returns the message.
	''' </summary>
	Private Function ValidateInnerOuterDiameter() As String
		If (Convert_To_Feet(CMB_NonCylinder1Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)) <= (Convert_To_Feet(CMB_NonCylinder2Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder2.Text, False, False)) Then Return "Outer Pipe inner diameter must be greater than the Inner Pipe outer diameter."

		Return vbNullString
	End Function

	Private Function ValidateTubeDiameter() As String
		' If either box is empty there is nothing to compare, and the method reports no error.
		If String.IsNullOrEmpty(TXT_InnerDiameter.Text) OrElse String.IsNullOrEmpty(TXT_NonCylinder1.Text) Then Return vbNullString

		' A tube diameter equal to the coil diameter also fails, because the test is >=.
		If (Convert_To_Feet(CMB_InnerDiameterUnits.Text) * CommonNumbers.CSingle(TXT_InnerDiameter.Text, False, False)) >= (Convert_To_Feet(CMB_NonCylinder1Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)) Then Return "A tube diameter greater than a coil diameter is not physically meaningful."

		Return vbNullString
	End Function

	'-------------------------------------------------------------------------------------------------------------'
	' Procedure: BTN_IgnoreVarianceHelp_Click
	'
	' Purpose: Displays help for IgnoreVariance option.
	'-------------------------------------------------------------------------------------------------------------'
	Private Sub BTN_IgnoreVarianceHelp_Click(sender As Object, e As EventArgs) Handles BTN_IgnoreVarianceHelp.Click
		' The blank AppendLine calls split the text into three paragraphs, and the StringBuilder
		' is passed straight to ShowMessage.
		Dim txt As New StringBuilder
		txt.AppendLine("Ignoring Variance for this pipe will allow the variance to be outside of the 'maximum' specified in sectioning.")
		txt.AppendLine()
		txt.AppendLine("This is useful in cases where a pipe may be representing a non-pipe physical element, such as a pulsation bottle, and negatively impacts the sectioning scheme.")
		txt.AppendLine()
		txt.AppendLine("This is an advanced feature, and caution is recommended in its use.")
		ShowMessage(txt, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
	End Sub

#End Region

End Class
