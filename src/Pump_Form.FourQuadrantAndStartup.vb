' Manages the part of the pump window that deals with the Four Quadrant hydraulic model, trip and
' startup transient options, rotating inertia and the operating-point trackbar. Most members are
' event handlers that read the junction's pump data through FormJctObj.JPump and the form's
' controls, then update labels, enable states or the stored tested operating point.
' GetCalculatedEstimatedSpecificSpeed turns best-efficiency-point flow and head into three
' specific-speed figures for automatic curve selection. SetSSOPValueOnTrackbar sizes and positions
' TRK_4QOP, and the trackbar's mouse-up handler writes the chosen point back to the pump. Several
' handlers depend on the shared LoadFlag, FromTabSpecsPageChangedEvent, FourQuadSSOPOnEntry and
' SetTrackbarToSSOP flags so they don't cascade events while the form loads.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Math
Imports C1.Win.C1FlexGrid

Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraLayout
Imports System.Linq
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraCharts.Native

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform

    'Required by the Windows Form Designer


#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' LBL_4QDisableInfo_Click reads OPT_Speed_Variable to block the Four Quadrant model, and
    ''' LBL_wInertDisableInfo_Click reads the Enabled state of OPT_Trans_Startup and OPT_Trans_Trip
    ''' to pick its explanation.
    ''' </summary>
    Public WithEvents OPT_Speed_Variable As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Trans_Startup As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Trans_Trip As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Scans YValue(i, 1) for every index from 0 through NumDataPoints and returns the range
    ''' through the ByRef arguments. For example, Y values 3, 7 and 5 give max 7 and min 3. Both
    ''' outputs are -1 when the scan fails or never updates them.
    ''' </summary>
    Private Sub GetMaxMinYValuesFromMC(ByVal data As RawDataSet, ByRef max As Double, ByRef min As Double)
        ' Seeded with the opposite extremes so that the first point examined replaces both.
        max = Double.MinValue
        min = Double.MaxValue
        Try
            For i As Integer = 0 To data.NumDataPoints
                If data.YValue(i, 1) < min Then min = data.YValue(i, 1)
                If data.YValue(i, 1) > max Then max = data.YValue(i, 1)
            Next

        Catch ex As Exception
            ' If reading any point throws, both outputs fall back to the -1 sentinel instead of a
            ' partial range.
            max = -1.0
            min = -1.0
        End Try

        ' A bound still holding its seed means no point updated it, so it is reported with the
        ' same -1 sentinel.
        If max = Double.MinValue Then max = -1.0
        If min = Double.MaxValue Then min = -1.0
    End Sub

    ''' <summary>
    ''' Only mirrors the position into the text box while dragging; the pump object is changed only
    ''' by the mouse-up handler below.
    ''' </summary>
    Private Sub TRK_4QOP_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TXT_4QOP_OP.Text = CStr(TRK_4QOP.Value)
    End Sub

    Private Sub TRK_4QOP_mouseup(ByVal sender As Object, ByVal e As System.EventArgs)
        TXT_4QOP_OP.Text = CStr(TRK_4QOP.Value)
        ' Commits the released position to the pump as the tested operating point used by the Four
        ' Quadrant transform.
        FormJctObj.JPump.FourQuadEntry_TransformTestedOP = CSng(TRK_4QOP.Value)

        ' prevent possible initial error when there are no curves/data entered
        If TRK_4QOP.Value = 0 Then
            ' A zero position is replaced by half the maximum, rounded down, in the text, the
            ' trackbar and the pump. For example, a maximum of 101 gives 50.
            TXT_4QOP_OP.Text = CStr(Floor(TRK_4QOP.Maximum / 2.0))
            TRK_4QOP.Value = CInt(Floor(TRK_4QOP.Maximum / 2.0))
            FormJctObj.JPump.FourQuadEntry_TransformTestedOP = CSng(TRK_4QOP.Value)
        End If
    End Sub

    ''' <summary>
    ''' Returns early while the form is loading or before a junction is attached; nothing else runs
    ''' after these guards.
    ''' </summary>
    Private Sub GRA_Curve_SelectedTabChanged(sender As Object, e As EventArgs)
        If LoadFlag Then Exit Sub
        If FormJctObj Is Nothing Then Exit Sub

    End Sub

    Private Sub UpdatePeriodicFlowGraph()

    End Sub


    Private Sub LBL_MCDisableInfo_Click(sender As Object, e As EventArgs)
        MsgBox("In order to use the Standard Pump Curve on a trip or startup event, reverse flow must be prevented. This can be accomplished by selecting 'Model Combined Check Valve and Pump' and ensuring close velocity >= 0." &
               vbCrLf & vbCrLf & "Alternatively, a trip or startup event with a Standard Pump Curve Hydraulic Model and without a Combined Check Valve may be simulated (without inertial data) by using the 'Speed vs. Time' event.",
               MsgBoxStyle.Information, AFTAppName)
    End Sub

    ''' <summary>
    ''' Passes Nothing as the second argument, so only GRA_Periodic is given to the copy helper.
    ''' </summary>
    Private Sub BTN_CopySet_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CopyGraphData(GRA_Periodic, Nothing)
    End Sub

    Private Sub BTN_CopyImage_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CopyGraph(GRA_Periodic)
    End Sub

    ''' <summary>
    ''' Re-runs the Estimated option's handler once the unit list closes, but only when that option
    ''' is selected.
    ''' </summary>
    Private Sub CMB_InertRotUnits_DropDownClosed(sender As Object, e As EventArgs)
        If OPT_InertRot_Estimated.Checked Then OPT_InertRot_Estimated_CheckedChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Acts only when the automatic Four Quadrant option is selected and the text parses to a
    ''' positive number. Blank, non-numeric, zero or negative speeds leave the model untouched.
    ''' Because this runs on LostFocus, the automatic handler fires once per edit and not per
    ''' keystroke.
    ''' </summary>
    Private Sub TXT_Inert_PumpSpeed_LostFocus(sender As Object, e As EventArgs)
        Dim TempRPM As Single = -1
        If OPT_HydroModel_4Q_Automatic.Checked Then
            If Single.TryParse(TXT_Inert_PumpSpeed.Text, TempRPM) Then
                If TempRPM > 0 Then
                    OPT_HydroModel_4Q_Automatic_CheckedChanged(Nothing, Nothing)
                End If
            End If
        End If
    End Sub

    Private Sub TXT_Inert_PumpSpeed_TextChanged(sender As Object, e As EventArgs)
        If CanTotalRotatingInertiaBeCalculated_Form() Then
            If OPT_InertRot_Estimated.Checked Then
                ' The estimate is recomputed only when the pump helper says it can be calculated
                ' and the Estimated option is chosen. It uses the speed text and the selected
                ' inertia unit.
                Dim tempRotatingInertia As Single = FormJctObj.JPump.RecalcTotalRotatingInertia(FormJctObj, CommonNumbers.CSingle(TXT_Inert_PumpSpeed.Text, False, False), CMB_InertRotUnits.SelectedItem.ToString, True)
                ' Decimal places depend on size: below 1 shows two, from 1 up to 10 shows one, and
                ' 10 or more shows none. So 0.456 shows as 0.46, 4.56 as 4.6 and 45.6 as 46.
                TXT_InertRot.Text = FormatNumber(tempRotatingInertia.ToString, CInt(IIf(tempRotatingInertia < 10, IIf(tempRotatingInertia < 1.0, 2, 1), 0)))
            End If
        End If

        ' The raw text is echoed without validation, and only an empty string shows Undefined.
        ' Text of spaces only is shown as it is.
        If Not String.IsNullOrEmpty(TXT_Inert_PumpSpeed.Text) Then
            LBL_Visc_RatedRPM.Text = TXT_Inert_PumpSpeed.Text
        Else
            LBL_Visc_RatedRPM.Text = "Undefined"
        End If

        If Not String.IsNullOrEmpty(TXT_Inert_PumpSpeed.Text) Then
            ' Uses the same "(N  rpm)" format as the rated-speed option handler so both paths give
            ' an identical label.
            LBL_Trans_Startup_RatedSpeed.Text = "(" + TXT_Inert_PumpSpeed.Text + "  rpm)"
        Else
            LBL_Trans_Startup_RatedSpeed.Text = "(Undefined)"
        End If
        SetFourQuadrantModelEnableState()
    End Sub

    Private Sub LBL_EstDisableInfo_Click(sender As Object, e As EventArgs)

        ' Pump as Turbine gets a single fixed message and skips the numbered list of reasons.
        If OPT_Category_PAT.Checked Then
            ShowMessage("Estimated Total Rotating Inertia is not available for Pump as Turbine", MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        Dim Msg As String = "The Total Rotating Inertia cannot be estimated for the following reasons:" & vbCrLf
        ' Incremented after each appended reason so the list stays numbered 1, 2, 3 with no gaps.
        ' For example, a missing fluid plus missing curve data gives items 1 and 2.
        Dim errorNumber As Integer = 1

        Dim UpstreamPipeIndex As Integer = FormJctObj.GetUpstreamPipeIndex(False)

        With FormJctObj.JPump

            ' With variable properties the density comes from the upstream pipe, which needs an
            ' index above zero. Otherwise it comes from the system-wide fluid data.
            If SystemData.VariableProperties = VariablePropertiesEnum.PropertiesVariable Then
                If UpstreamPipeIndex > 0 Then
                    With PipeObj(UpstreamPipeIndex)
                        ' A negative density or unknown units count as undefined, and a zero
                        ' density passes this test.
                        If (.FluidDensity < 0 Or Not UnitsExist(.FluidDensityUnits)) Then
                            Msg = Msg & vbCrLf & errorNumber.ToString & ". System fluid must be defined."
                            errorNumber += 1
                        End If
                    End With
                Else
                    Msg = Msg & vbCrLf & errorNumber.ToString & ". An upstream pipe must be attached to this pump junction."
                    errorNumber += 1
                End If
            Else
                With SystemData
                    If (.Density < 0 Or Not UnitsExist(.DensityUnits)) Then
                        Msg = Msg & vbCrLf & errorNumber.ToString & ". System fluid must be defined."
                        errorNumber += 1
                    End If
                End With
            End If

            ' A configuration index of zero or less means no curve exists. The efficiency check
            ' runs only when a curve exists, so at most one curve reason is listed.
            If .CurrentConfig <= 0 Then
                Msg += vbCrLf & errorNumber.ToString & ". Standard " + If(OPT_Category_PAT.Checked, "Turbine", "Pump") + " Curve data is not entered. (click 'Enter Curve Data...')"
                errorNumber += 1
            ElseIf Not .EfficiencyDataExists(0) Then
                Msg += vbCrLf & errorNumber.ToString & ". Standard " + If(OPT_Category_PAT.Checked, "Turbine", "Pump") + " Curve efficiency/power data is not entered. (click 'Enter Curve Data...')"
                errorNumber += 1
            End If

            Dim RPMTXT As System.Windows.Forms.TextBox
            RPMTXT = If(OPT_Category_PAT.Checked, TXT_PAT_RatedTurbineSpeed, TXT_Inert_PumpSpeed)
            Dim tempRotatingSpeed As Single = 0.0F
            ' Only a failed parse is reported, so a zero or negative speed does not add a reason
            ' here.
            If Not Single.TryParse(CStr(RPMTXT.Text), tempRotatingSpeed) Then
                Msg += vbCrLf & errorNumber.ToString & ". Rated " + If(OPT_Category_PAT.Checked, "Turbine", "Pump") + " Speed value is not entered."
                errorNumber += 1
            End If

        End With
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    Private Sub LBL_4QDisableInfo_Click(sender As Object, e As EventArgs)

        ' check if controlled pump was selected
        If OPT_Speed_Variable.Checked Then
            ' Controlled-pump mode gets its own message, and the curve, speed and pipe checks are
            ' skipped.
            ShowMessage("Four Quadrant Curve cannot be used when Controlled Pump is selected.", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        Dim ErrorString As String
        ErrorString = "The Four Quadrant model cannot be selected for the following reasons:" & vbCrLf
        Dim errorNumber As Integer = 1

        With FormJctObj.JPump
            ' Check for PumpCurveSet
            If .CurrentConfig <= 0 Then
                ErrorString += vbCrLf & errorNumber.ToString & ". Standard Pump Curve data is not entered. (click 'Enter Curve Data...')"
                errorNumber += 1
            ElseIf Not .EfficiencyDataExists(0) Then
                ErrorString += vbCrLf & errorNumber.ToString & ". Standard Pump Curve efficiency/power data is not entered. (click 'Enter Curve Data...')"
                errorNumber += 1
            End If

            ' Check for Pump RPM
            Dim tempRotatingSpeed As Single = 0.0F
            Dim RPMTXT As System.Windows.Forms.TextBox
            RPMTXT = TXT_Inert_PumpSpeed

            ' Only an unparsable speed counts; the parsed value itself is not range-checked.
            If Not Single.TryParse(CStr(RPMTXT.Text), tempRotatingSpeed) Then
                ErrorString += vbCrLf & errorNumber.ToString & ". Rated Pump Speed value is not entered."
                errorNumber += 1
            End If

        End With

        Dim UpstreamPipeIndex As Integer = FormJctObj.GetUpstreamPipeIndex(False)
        ' This reason is always appended last, so the counter is not advanced after it.
        If UpstreamPipeIndex <= 0 Then
            ErrorString += vbCrLf & errorNumber.ToString & ". An upstream pipe must be attached to this pump junction (this is only required to draw the Four Quadrant Comparison Curve)."
        End If

        ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

    End Sub

    ''' <summary>
    ''' The shaft speed reference disables the rated-speed label and the synchronous RPM box and
    ''' reloads the transient grid headers. It fires the start transient events only outside form
    ''' loading and tab-change handling, so setting the option in code does not cascade.
    ''' </summary>
    Private Sub OPT_Trans_StartupSpeedShaft_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_Trans_StartupSpeedShaft.Checked Then
            LBL_Trans_Startup_RatedSpeed.Enabled = False
            LoadTransientGridHeaders()
            ToggleHighlightTwice()
            TXT_Trans_StartupSpeedSyncRPM.Enabled = False 'always disable this textbox unless startup at synchronous speed is selected
            If (LoadFlag = False) And (FromTabSpecsPageChangedEvent = False) Then
                FireStartTransientRadioButtonEvents()
            End If
            ' Disabled a second time after the fired events, so the box ends disabled whatever
            ' those events changed.
            TXT_Trans_StartupSpeedSyncRPM.Enabled = False 'always disable this textbox unless startup at synchronous speed is selected
        End If
    End Sub

    Private Sub OPT_Trans_StartupSpeedRatedPump_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_Trans_StartupSpeedRatedPump.Checked Then
            ' The rated-speed reference enables the label and refreshes it from the speed text in
            ' the same format used by the speed TextChanged handler.
            LBL_Trans_Startup_RatedSpeed.Enabled = True
            If Not String.IsNullOrEmpty(TXT_Inert_PumpSpeed.Text) Then
                LBL_Trans_Startup_RatedSpeed.Text = "(" + TXT_Inert_PumpSpeed.Text + "  rpm)"
            Else
                LBL_Trans_Startup_RatedSpeed.Text = "(Undefined)"
            End If
            LoadTransientGridHeaders()
            ToggleHighlightTwice()
            If (LoadFlag = False) And (FromTabSpecsPageChangedEvent = False) Then
                FireStartTransientRadioButtonEvents()
            End If
            TXT_Trans_StartupSpeedSyncRPM.Enabled = False 'always disable this textbox unless startup at synchronous speed is selected
        End If
    End Sub

    Private Sub OPT_Trans_StartupSpeedSyncMotor_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_Trans_StartupSpeedSyncMotor.Checked Then
            LBL_Trans_Startup_RatedSpeed.Enabled = False
            LoadTransientGridHeaders()
            ' The synchronous reference is the only one that enables the RPM box. It is enabled
            ' again after the fired events and given focus so the user can type the speed at once.
            TXT_Trans_StartupSpeedSyncRPM.Enabled = True
            ToggleHighlightTwice()

            If (LoadFlag = False) And (FromTabSpecsPageChangedEvent = False) Then
                FireStartTransientRadioButtonEvents()
            End If
            TXT_Trans_StartupSpeedSyncRPM.Enabled = True
            TXT_Trans_StartupSpeedSyncRPM.Focus()
        End If
    End Sub


    Private Sub BTN_Help_4Q_Click(sender As Object, e As EventArgs)
        Dim HelpMessage As String = "Accurately accounting for operation outside the Standard Pump Curve region requires a Four Quadrant Curve. This includes operation in reverse flow and rotation, as well as past runout flow." & vbCrLf & vbCrLf &
        "The Standard Pump Curve can be used to estimate reverse flow in some cases, but for any significant or sustained reverse flow a Four Quadrant Curve is necessary." & vbCrLf & vbCrLf &
         "Typical use of a Four Quadrant model involves estimating the behavior of the pump in all regions – if reverse flow is never encountered, the Standard Pump Curve is more accurate." & vbCrLf & vbCrLf &
         "The ""Automatically Selected"" option uses an estimate of specific speed to choose a Four Quadrant Curve. This assumes the impeller is at maximum diameter and the pump is a single stage. It is recommended that the user visually review to verify that the selected Four Quadrant Curve qualitatively matches the Standard Pump Curve in the normal zone of operation."
        ' Each help button shows a fixed text; the HelpEnum argument selects the help topic linked
        ' from the message box.
        ShowMessage(HelpMessage, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.Simulated_Performance_Curve, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    Private Sub BTN_Help_PumpBehavior_Click(sender As Object, e As EventArgs)
        Dim HelpMessage As String = "This visual representation shows the possible flow and rotation through the pump with the current settings. The indication of reverse flow or rotation in this diagram does not guarantee they will occur during the transient." & vbCrLf & vbCrLf &
        "Similarly, the 'Quadrants Used' or 'Hydraulic Characteristics' graphs are only a qualitative indication of which data are used during simulation."
        ShowMessage(HelpMessage, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    Private Sub BTN_Help_TransData_Click(sender As Object, e As EventArgs)
        Dim HelpMessage As String = "The torque applied to the shaft by the Motor or Driver must be known at all speeds." & vbCrLf & vbCrLf & "Note that this is NOT pump torque, which increases unbounded." & vbCrLf & vbCrLf &
            "Motor or Driver torque starts at a large non-zero value, and drops to zero at maximum speed." & vbCrLf & vbCrLf &
            "It is most common that synchronous motor manufacturers supply torque information vs. percent of synchronous speed. Be careful with the selection of speed reference, as Rated Pump Speed is not the same as Rated Synchronous speed."
        ShowMessage(HelpMessage, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.Transient_Data, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    Private Sub BTN_Help_Inertia_Click(sender As Object, e As EventArgs)
        Dim HelpMessage As String = "To accurately account for speed changes during a trip or startup, an accurate value of total rotating inertia is required." & vbCrLf & vbCrLf &
            "This value must include the rotating inertia of all rotating components – the motor rotor, shaft, impeller, entrained liquid, and any other connected components." & vbCrLf & vbCrLf &
            "If this value is not available, an estimate can be made based on statistical analysis of common pumps and motors. If the system is sensitive to speed change it is recommended to carry out sensitivity tests from double to half of the estimated inertia value."
        ShowMessage(HelpMessage, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.Total_Rotating_Inert, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    Private Sub LBL_wInertDisableInfo_Click(sender As Object, e As EventArgs)
        ' With both trip and startup disabled, the reason depends on the pump category: positive
        ' displacement gets one message, and the Standard Curve case the reverse-flow one.
        ' Otherwise only the startup option is unavailable, explained by Pump as Turbine or by
        ' controlled-pump mode.
        If Not OPT_Trans_Startup.Enabled And Not OPT_Trans_Trip.Enabled Then
            If OPT_Category_PD.Checked Then
                ShowMessage("Trip and Startup transient events are not available with the positive displacement model.", MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Else
                ShowMessage("Trip and Startup transient events are not available while using the Standard Pump Curve while reverse flow is possible. Please try a Four Quadrant Curve or prevent reverse flow with a Combined Check Valve (Close Velocity >= 0) to enable these events.", MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            End If
        Else 'it is the speed controlled pump option that is disabled
            If OPT_Category_PAT.Checked Then
                ShowMessage("Startup transient event is not available for a Pump as Turbine.", MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Else
                ShowMessage("Startup transient event is not available for a controlled pump.", MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            End If
        End If
    End Sub

    Private Sub BTN_Category_PAT_Temp_Click(sender As Object, e As EventArgs)
        ' Shows a fixed notice only; no state changes.
        ShowMessage("The Pump as Turbine model is currently unavailable. This model will be coming soon in a future maintenance release of Contoso Impulse.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Only for centrifugal pumps, it stacks the three frames below FRM_Type with a 3-pixel gap in
    ''' this order. For example, if FRM_Type.Bottom is 100, FRM_Stagnation.Top becomes 103, and each
    ''' later frame follows the one above it.
    ''' </summary>
    Private Sub ArrangePumpModelCheckboxFrames()
        If OPT_Category_Centrifugal.Checked Then
            FRM_Stagnation.Top = FRM_Type.Bottom + 3
            FRM_CompressionThermodynamics.Top = FRM_Stagnation.Bottom + 3
            FRM_CloseVelocity.Top = FRM_CompressionThermodynamics.Bottom + 3
        End If
    End Sub

    ''' <summary>
    ''' Growing happens only when the Four Quadrant option is checked, while shrinking happens
    ''' whenever Selected is False. In both states FRM_HydroModel is 53 pixels taller than
    ''' GroupBox1. The frames below are re-stacked after every height change.
    ''' </summary>
    Private Sub SetFourQuadrantModelFrameHeight(ByVal Selected As Boolean)
        If Selected Then
            If OPT_HydroModel_4Q.Checked Then
                GroupBox1.Height = 111
                FRM_HydroModel.Height = 164
                ArrangePumpModelCheckboxFrames()
            End If
        Else
            GroupBox1.Height = 22
            FRM_HydroModel.Height = 75
            ArrangePumpModelCheckboxFrames()
        End If
    End Sub

    Private Sub SetFourQuadrantModelEnableState()

    End Sub

    ''' <summary>
    ''' Returns {dimensionless, US, metric} specific speed for the pump's best efficiency point.
    ''' Non-positive stage count or trim ratio gives three zeros. It returns Nothing when mass flow
    ''' needs a density that is unavailable or when the calculation throws.
    ''' </summary>
    Private Function GetCalculatedEstimatedSpecificSpeed(ByVal NumberOfStages As Integer, Optional ByVal DiameterTrimRatio As Single = 1.0F) As List(Of Single)
        Dim SpecificSpeeds As List(Of Single) = Nothing
        Dim BEPFlowGPM As Single
        Dim BEPHeadFeet As Single
        Dim FluidDensityLbmFt3 As Single

        If DiameterTrimRatio <= 0 Or NumberOfStages <= 0 Then
            ' An array declared with upper bound 2 has three elements, all zero.
            SpecificSpeeds = New List(Of Single)(New Single(2) {})
        Else
            Dim BEPEfficiency As Single
            Dim PumpSpeed As Single
            Dim DensityCopy As Single
            Dim StageHead As Single
            Dim StageFlow As Single
            Dim FlowUnits As String
            Dim HeadUnits As String
            Dim MassFlowLbmSec As Single

            With FormJctObj.JPump
                If .EfficiencyDataExists(0) Then
                    ' FlowType 0 converts the BEP flow directly to gal/min. FlowType 1 converts it
                    ' to lbm/sec, divides by density to get ft3/sec, then converts to gal/min. For
                    ' example, 10 lbm/sec at 62.4 lbm/ft3 is about 0.160 ft3/sec, or roughly 71.9
                    ' gal/min.
                    Select Case .FlowType
                        Case 0
                            BEPFlowGPM = .BEP_Flow * GetConversionFactor(4, .FlowUnits, "gal/min")
                        Case 1
                            If SystemData.VariableProperties = VariablePropertiesEnum.PropertiesVariable Then
                                ' Mass flow needs a density, so without an upstream pipe the user
                                ' is warned and the method returns Nothing.
                                If FormJctObj.GetUpstreamPipeIndex(False) <= 0 Then
                                    ShowMessage("An upstream pipe must be attached to this pump junction in order to select a four quadrant model with performance curves using mass flow rate.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                    Return Nothing
                                End If
                                With PipeObj(FormJctObj.GetUpstreamPipeIndex(False))
                                    FluidDensityLbmFt3 = .FluidDensity * GetConversionFactor(8, .FluidDensityUnits, "lbm/ft3")
                                End With
                            Else
                                With SystemData
                                    ' Missing system fluid units end the method in the same way,
                                    ' since no density can be converted.
                                    If Not UnitsExist(.DensityUnits) Then
                                        ShowMessage("A fluid must be defined in order to select a four quadrant model with performance curves using mass flow rate.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                        Return Nothing
                                    End If
                                    FluidDensityLbmFt3 = .Density * GetConversionFactor(8, .DensityUnits, "lbm/ft3")
                                End With
                            End If
                            MassFlowLbmSec = .BEP_Flow * GetConversionFactor(5, .FlowUnits, "lbm/sec")
                            BEPFlowGPM = MassFlowLbmSec / FluidDensityLbmFt3 * GetConversionFactor(4, "ft3/sec", "gal/min")
                    End Select

                    ' PressureType 1 takes BEP_DH as already in feet; PressureType 0 converts it
                    ' from the pump's pressure units into feet.
                    Select Case .PressureType
                        Case 1
                            BEPHeadFeet = .BEP_DH
                        Case 0
                            BEPHeadFeet = .BEP_DH * GetConversionFactor(0, .PressureUnits, "feet")
                    End Select
                    BEPEfficiency = .MaxEfficiency
                Else
                    ' Without efficiency data the BEP values become -1. Raising a negative number
                    ' to a fractional power below gives NaN rather than an exception, so the list
                    ' then holds NaN values.
                    BEPFlowGPM = -1
                    BEPHeadFeet = -1
                    BEPEfficiency = -1
                End If
            End With

            Dim FourQuadInfo As New FourQuadEntryInfo
            FourQuadInfo.LoadInfoInto4QInfoObj(FormJctObj, Convert.ToSingle(TXT_Inert_PumpSpeed.Text), FourQuadSSOPOnEntry)

            Try
                Dim TrimRatio As Single
                Dim DimensionlessNs As Single
                Dim USNs As Single
                Dim MetricNs As Single

                ' The speed is read again with CommonNumbers.CSingle for the calculation.
                PumpSpeed = CommonNumbers.CSingle(TXT_Inert_PumpSpeed.Text, False, False)
                DensityCopy = FluidDensityLbmFt3
                TrimRatio = 1
                StageFlow = BEPFlowGPM
                ' Head is divided among the stages while flow is not, because every stage passes
                ' the same flow. Flow is then scaled by the trim ratio and head by its square.
                ' With TrimRatio 1 both stay unchanged.
                StageHead = BEPHeadFeet / NumberOfStages
                StageFlow *= TrimRatio
                StageHead = CSng(StageHead * TrimRatio ^ 2)
                FlowUnits = "gal/min"
                HeadUnits = "feet"
                ' Flow is converted to m3/sec and head to meters, going through cubic feet per
                ' second and feet.
                StageFlow = StageFlow * Convert_To_CFS(FlowUnits) * Convert_From_CFS("m3/sec")
                StageHead = StageHead * Convert_To_Feet(HeadUnits) * Convert_From_Feet("meters")
                ' Metric specific speed is N·√Q / H^0.75. For example, 1780 rpm, 0.1 m3/sec and 30
                ' m give 1780 × 0.3162 / 12.82 ≈ 43.9. Dividing by 52.919 gives about 0.830, and
                ' multiplying that by 2733.016 gives about 2268.
                MetricNs = CSng(PumpSpeed * StageFlow ^ 0.5 / StageHead ^ 0.75)
                DimensionlessNs = CSng(MetricNs / 52.919)
                USNs = CSng(DimensionlessNs * 2733.016)
                SpecificSpeeds = New List(Of Single)(New Single() {DimensionlessNs, USNs, MetricNs})
            Catch ex As Exception
                ' The error is shown and SpecificSpeeds stays Nothing, so callers receive Nothing
                ' on failure.
                ShowMessage(ex, Me, "An error was encountered while calculating specific speed. Cannot automatically select a Four Quadrant dataset." & vbCrLf & "Please select 'User Specified' and click 'Specify Model...' to see the available Four Quadrant datasets.")
            End Try
        End If

        Return SpecificSpeeds
    End Function

    Private Sub LoadFourQuadDataSetToFormJctObj(ByVal iFourQuadData As Object)

    End Sub

    ''' <summary>
    ''' Anchors the shared flyout to the given control at a fixed 265 by 34 size before showing it.
    ''' The hover handler below reopens this same flyout with its last message.
    ''' </summary>
    Private Sub ShowPopupMessage(ByVal Message As String, ByVal Control As System.Windows.Forms.Control, ByVal AnchorType As DevExpress.Utils.Win.PopupToolWindowAnchor)
        FLY_InfoPopup.OwnerControl = Control
        FLY_InfoPopup.Options.AnchorType = AnchorType
        LBL_InfoPopup.Text = Message
        FLY_InfoPopup.Width = 265
        FLY_InfoPopup.Height = 34
        FLY_InfoPopup.ShowBeakForm()
    End Sub

    ''' <summary>
    ''' With no MaxX passed, the current configuration's MaxGraphX is used when it exceeds 1. The
    ''' trackbar maximum becomes that value, or 100 when no usable value exists, and the default
    ''' point is half of MaxX rounded down. For example, MaxGraphX 250.6 gives maximum 251 and point
    ''' 125.
    ''' </summary>
    Private Sub SetSSOPValueOnTrackbar(Optional ByVal MaxX As Double = 0)
        If MaxX = 0 Then
            If FormJctObj.JPump.CurrentConfig > 0 Then
                If FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).MaxGraphX > 1 Then
                    MaxX = FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).MaxGraphX
                End If
            End If
        End If

        Dim OPValue As Double
        With FormJctObj.JPump
            If .CurrentConfig > 0 Then
                If MaxX > 1 Then
                    TRK_4QOP.Maximum = CInt(MaxX)
                Else
                    TRK_4QOP.Maximum = 100
                End If
                OPValue = Floor(MaxX / 2)
            Else
                ' Without a curve the point is fixed at 1.
                OPValue = 1
                TRK_4QOP.Value = 1
            End If

            ' A stored tested point other than the -1 sentinel overrides the default, but only
            ' when it does not exceed the trackbar maximum.
            If .FourQuadEntry_TransformTestedOP <> -1 Then
                If Not (TRK_4QOP.Maximum < .FourQuadEntry_TransformTestedOP) Then
                    OPValue = .FourQuadEntry_TransformTestedOP
                    TRK_4QOP.Value = CInt(.FourQuadEntry_TransformTestedOP)
                End If
            End If
        End With

        ' With steady-state entry the trackbar is set from solver output, but only when output
        ' exists and SetTrackbarToSSOP is set. The flag is then cleared so this happens once per
        ' request.
        If FourQuadSSOPOnEntry Then
            If OutputData.IsThereOutput And SetTrackbarToSSOP Then
                ' The output helper works with 1-based arrays, so only element 1 is used.
                Dim JctIndexList(1) As Integer
                Dim OutputValues(1) As Double
                JctIndexList(1) = FormJctObj.JctIndex
                Dim OutputType As pumpsumOutputEnum = If(FormJctObj.JPump.FlowType = 0, pumpsumOutputEnum.pumpsumVolumeFlow, pumpsumOutputEnum.pumpsumMassFlow)
                GetPumpSumOutputVars(1, JctIndexList, OutputValues, OutputType, FormJctObj.JPump.FlowUnits, 0, False, True, -1, False)
                ' A flow below 1 falls back to the midpoint. Otherwise the value is rounded to two
                ' decimals, converted to an integer and capped at the maximum, so 340.567 becomes
                ' 341.
                If Convert.ToDouble(OutputValues(1)) < 1 Then
                    TRK_4QOP.Value = CInt(Floor(TRK_4QOP.Maximum / 2))
                Else
                    TRK_4QOP.Value = Min(CInt(FormatNumber(OutputValues(1), 2)), TRK_4QOP.Maximum)
                End If
                SetTrackbarToSSOP = False
            End If
        Else
            ' A point above the maximum falls back to the midpoint. For example, a maximum of 100
            ' with a point of 150 gives 50.
            If OPValue > TRK_4QOP.Maximum Then
                TRK_4QOP.Value = CInt(Floor(TRK_4QOP.Maximum / 2))
            Else
                TRK_4QOP.Value = CInt(OPValue)
            End If
        End If
    End Sub

    Private Sub OPT_HydroModel_4Q_Automatic_MouseHover(sender As Object, e As EventArgs)
        ' Reopens the flyout only when the automatic option is selected and the flyout is not
        ' already open, and MouseLeave always hides it.
        If OPT_HydroModel_4Q_Automatic.Checked Then
            If Not FLY_InfoPopup.IsPopupOpen Then FLY_InfoPopup.ShowBeakForm()
        End If
    End Sub

    Private Sub OPT_HydroModel_4Q_Automatic_MouseLeave(sender As Object, e As EventArgs)
        FLY_InfoPopup.HideBeakForm()
    End Sub

    Private Sub GRD_EfficiencyData_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles GRD_EfficiencyData.PreviewKeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+V does not trigger this paste. Focus
        ' moves to BTN_EditLossGrid before the paste helper runs on the efficiency grid.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditLossGrid.Focus()
            SpecWindowPasteMultipliers(GRD_EfficiencyData, False)
        End If
    End Sub

End Class
