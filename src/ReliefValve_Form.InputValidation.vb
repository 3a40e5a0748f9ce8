' Checks the relief valve junction's inputs every time one of the watched controls changes. Each
' field gets its own list of checks, which goes to ValidateInput together with the
' TTP_InputInvalid tooltip. The checks are lambdas, so ValidateInput decides when each one runs.
' Each check returns Nothing when it passes and a message when it fails. Cross-field rules, such
' as set pressure against overpressure and orifice area against the connected pipe areas, live in
' helper functions that read other controls directly. Option Compare Text makes string comparisons
' here case-insensitive, so a pipe label of "none" matches "None".
Option Compare Text

Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization
    Implements iFillingDraining

    ''' <summary>
    ''' A change to any single control re-runs every check below, not just that control's own. This
    ''' is how a dependent field's error appears or clears when a field it depends on changes, for
    ''' example set pressure when the overpressure changes.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles CHK_ElevationSame.CheckedChanged, TXT_Elevation.TextChanged, TXT_ElevationOut.TextChanged, TXT_JctNumber.TextChanged, TXT_xt.TextChanged, TXT_FL.TextChanged, TXT_FD.TextChanged, TXT_ID.TextChanged, TXT_Loss.TextChanged, TXT_OrificeCd.TextChanged, CMB_OrificeEffArea_Units.SelectedIndexChanged, TXT_FullOpenLoss.TextChanged, TXT_FullOpenLoss.EnabledChanged, OPT_AreaSource_User.CheckedChanged, TXT_OrificeEffArea.TextChanged, TXT_InitialPressure.TextChanged, CMB_InitialTemperatureUnits.SelectedIndexChanged, TXT_InitialTemperature.TextChanged, TXT_RemoteSetpoint_Low.TextChanged, TXT_RemoteSetpoint_Low.EnabledChanged, CMB_RemoteSetpointUnits_Low.SelectedIndexChanged, TXT_RemoteSetpoint_High.EnabledChanged, CMB_RemoteSetpointUnits_High.SelectedIndexChanged, TXT_RemoteSetpoint_High.TextChanged, TXT_BackPressure.TextChanged, CMB_BackPressureUnits.SelectedIndexChanged, TXT_Pressure.TextChanged, TXT_Pressure.EnabledChanged, CMB_PressureUnits.SelectedIndexChanged, TXT_Overpressure.TextChanged, CMB_OverpressureUnits.SelectedIndexChanged, TXT_BlowdownPressure.TextChanged, CMB_BlowdownPressureUnits.SelectedIndexChanged, OPT_InitialPressure_Pressure.CheckedChanged, TXT_RestrictedArea.TextChanged, TXT_UserBaseArea.TextChanged, TXT_UserBaseArea.EnabledChanged, TXT_BackPressure.EnabledChanged, CMB_ExitTemperatureUnits.SelectedIndexChanged, TXT_ExitTemperature.TextChanged
        ' While IsLoadingUnits is set, no check runs and the current tooltip state is left as it
        ' is.
        If IsLoadingUnits Then Exit Sub

        ' The junction number is checked through a shared routine that takes the whole form rather
        ' than one text box.
        ValidateJctNum(Me, TTP_InputInvalid)

        ' CdA has no required-input check here, so it is checked for being numeric and for its
        ' magnitude but is never flagged as missing.
        ValidateInput(TXT_RestrictedArea, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_RestrictedArea),
            Function() CommonControls.ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

        ' The required check applies only while the box is enabled, so a disabled exit pressure
        ' may be blank. The pressure-control-type flag goes to the shared pressure check so that
        ' its result can depend on the selected mode.
        ValidateInput(TXT_BackPressure, New List(Of Func(Of String)) From {
            Function() If(TXT_BackPressure.Enabled, ValidateRequiredInput(TXT_BackPressure), Nothing),
            Function() ValidateNumericInput(TXT_BackPressure),
            Function() ValidateSpecWinPressure(TXT_BackPressure, CMB_BackPressureUnits, "Exit Pressure", OPT_PressureControlType_Pressure.Checked)
        }, TTP_InputInvalid)

        ValidateInput(TXT_ExitTemperature, New List(Of Func(Of String)) From {
            Function() If(TXT_ExitTemperature.Enabled, ValidateRequiredInput(TXT_ExitTemperature), Nothing),
            Function() ValidateNumericInput(TXT_ExitTemperature),
            Function() ValidateSpecWinTemperature(TXT_ExitTemperature, CMB_ExitTemperatureUnits)
        }, TTP_InputInvalid)

        ' After the generic checks, ValidateSetPressure compares this value against the
        ' overpressure. The whole form is rechecked on any change, so editing either field updates
        ' this error.
        ValidateInput(TXT_Pressure, New List(Of Func(Of String)) From {
            Function() If(TXT_Pressure.Enabled, ValidateRequiredInput(TXT_Pressure), Nothing),
            Function() ValidateNumericInput(TXT_Pressure),
            Function() ValidateSpecWinPressure(TXT_Pressure, CMB_PressureUnits, "Set Pressure", OPT_PressureControlType_Pressure.Checked),
            Function() ValidateSetPressure()
        }, TTP_InputInvalid)

        ' Blowdown pressure has two cross-field checks, one against the back pressure and one
        ' against the set pressure. Both come after the basic numeric and pressure checks.
        ValidateInput(TXT_BlowdownPressure, New List(Of Func(Of String)) From {
            Function() If(TXT_BlowdownPressure.Enabled, ValidateRequiredInput(TXT_BlowdownPressure), Nothing),
            Function() ValidateNumericInput(TXT_BlowdownPressure),
            Function() ValidateSpecWinPressure(TXT_BlowdownPressure, CMB_BlowdownPressureUnits, "Blowdown Pressure", OPT_PressureControlType_Pressure.Checked),
            Function() ValidateBlowdownPressureVsBack(),
            Function() ValidateBlowdownPressureVsSet()
        }, TTP_InputInvalid)

        ValidateInput(TXT_Overpressure, New List(Of Func(Of String)) From {
            Function() If(TXT_Overpressure.Enabled, ValidateRequiredInput(TXT_Overpressure), Nothing),
            Function() ValidateNumericInput(TXT_Overpressure),
            Function() ValidateSpecWinPressure(TXT_Overpressure, CMB_OverpressureUnits, "Over Pressure", OPT_PressureControlType_Pressure.Checked),
            Function() ValidateOverPressure()
        }, TTP_InputInvalid)

        ' Only the high setpoint carries the high/low comparison. The low setpoint below gets just
        ' the required and numeric checks.
        ValidateInput(TXT_RemoteSetpoint_High, New List(Of Func(Of String)) From {
            Function() If(TXT_RemoteSetpoint_High.Enabled, ValidateRequiredInput(TXT_RemoteSetpoint_High), Nothing),
            Function() ValidateNumericInput(TXT_RemoteSetpoint_High),
            Function() ValidateHighLow()
            }, TTP_InputInvalid)

        ValidateInput(TXT_RemoteSetpoint_Low, New List(Of Func(Of String)) From {
            Function() If(TXT_RemoteSetpoint_Low.Enabled, ValidateRequiredInput(TXT_RemoteSetpoint_Low), Nothing),
            Function() ValidateNumericInput(TXT_RemoteSetpoint_Low)
        }, TTP_InputInvalid)

        ' The base area must be greater than zero while enabled. The same label is used whether
        ' the value is an area or a diameter.
        ValidateInput(TXT_UserBaseArea, New List(Of Func(Of String)) From {
            Function() If(TXT_UserBaseArea.Enabled, ValidateRequiredInput(TXT_UserBaseArea), Nothing),
            Function() ValidateNumericInput(TXT_UserBaseArea),
            Function() CommonControls.ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

        ' The label in any message follows the selected loss option: K gives "Loss Factor", Cv
        ' gives "Valve Cv", and anything else gives "Valve Kv". Unlike the area fields, this
        ' minimum uses magnitudeGreaterThanOrEqualTo, so a loss of 0 passes the minimum check.
        ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_Loss),
            Function() ValidateNumericInput(TXT_Loss),
            Function() CommonControls.ValidateParameterMagnitude(TXT_Loss, If(OPT_Loss_KConstant.Checked, "Loss Factor", If(OPT_Loss_CvConstant.Checked, "Valve Cv", "Valve Kv")), 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

        ' The effective area is required only when the user area source is selected.
        ' ValidateEffectiveOrificeArea then compares it with the connected pipes.
        ValidateInput(TXT_OrificeEffArea, New List(Of Func(Of String)) From {
            Function() If(OPT_AreaSource_User.Checked, ValidateRequiredInput(TXT_OrificeEffArea), Nothing),
            Function() ValidateNumericInput(TXT_OrificeEffArea),
            Function() CommonControls.ValidateParameterMagnitude(TXT_OrificeEffArea, "Orrifice Effective Area", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum),
            Function() ValidateEffectiveOrificeArea()
        }, TTP_InputInvalid)

        ' The discharge coefficient uses the same bound pair as xt, FL and FD: 0 with
        ' magnitudeGreaterThan as the minimum and 1 with magnitudeGreaterThanOrEqualTo as the
        ' maximum.
        ValidateInput(TXT_OrificeCd, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_OrificeCd),
            Function() ValidateNumericInput(TXT_OrificeCd),
            Function() CommonControls.ValidateParameterMagnitude(TXT_OrificeCd, "Discharge Coefficent", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
        }, TTP_InputInvalid)

        ValidateInput(TXT_FullOpenLoss, New List(Of Func(Of String)) From {
            Function() If(TXT_FullOpenLoss.Enabled, ValidateRequiredInput(TXT_FullOpenLoss), Nothing),
            Function() ValidateNumericInput(TXT_FullOpenLoss)
        }, TTP_InputInvalid)

        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_Elevation),
            Function() ValidateNumericInput(TXT_Elevation)
        }, TTP_InputInvalid)

        ' The outlet elevation is required only when it is not marked as equal to the inlet
        ' elevation.
        ValidateInput(TXT_ElevationOut, New List(Of Func(Of String)) From {
            Function() If(Not CHK_ElevationSame.Checked, ValidateRequiredInput(TXT_ElevationOut), Nothing),
            Function() ValidateNumericInput(TXT_ElevationOut)
        }, TTP_InputInvalid)

        ' Initial pressure and temperature have no required check. The true flag passed to the
        ' shared pressure check is fixed here instead of following the control-type option.
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialPressure),
            Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)
        }, TTP_InputInvalid)

        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialTemperature),
            Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)
        }, TTP_InputInvalid)

        ValidateInput(TXT_xt, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_xt),
            Function() ValidateNumericInput(TXT_xt),
            Function() CommonControls.ValidateParameterMagnitude(TXT_xt, "Valve xt", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
        }, TTP_InputInvalid)

        ValidateInput(TXT_FL, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_FL),
            Function() CommonControls.ValidateParameterMagnitude(TXT_FL, "FL", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
        }, TTP_InputInvalid)

        ValidateInput(TXT_FD, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_FD),
            Function() CommonControls.ValidateParameterMagnitude(TXT_FD, "FD", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
        }, TTP_InputInvalid)

        ' ID uses the same 0/1 arguments as FL and FD, but its second mode is magnitudeNoMinimum
        ' instead of magnitudeGreaterThanOrEqualTo.
        ValidateInput(TXT_ID, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_ID),
            Function() CommonControls.ValidateParameterMagnitude(TXT_ID, "ID", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_DesignFactorJct),
            Function() CommonControls.ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

    End Sub

    ''' <summary>
    ''' Converts the entered area to square feet and checks it against the reduced-input area of the
    ''' upstream pipe, then of the downstream pipe. The upstream message is returned first, so it
    ''' wins if both are exceeded. Example: 0.5 in feet squared against an upstream area of 0.3
    ''' returns the upstream message, and the downstream pipe is never looked at.
    ''' </summary>
    Private Function ValidateEffectiveOrificeArea() As String
        ' With no unit or no value there is nothing to compare. Blank input is left to the
        ' required check.
        If CMB_OrificeEffArea_Units.Text = "" OrElse TXT_OrificeEffArea.Text = "" Then
            Return Nothing
        End If

        ' Arguments are passed as False, False, the same as in ValidateSetPressure.
        Dim effectiveArea = CommonNumbers.CSingle(TXT_OrificeEffArea.Text, False, False) * Units_Mod.Convert_To_Feet_Squared(CMB_OrificeEffArea_Units.Text)

        'Compare against upstream pipe
        Dim index As Integer
        Dim upstreamArea As Single
        ' A blank label or "None" means no pipe is connected. The area is then 0, which the test
        ' below treats as no limit.
        If Not String.IsNullOrEmpty(LBL_ConnectedPipe_Upstream.Text) And LBL_ConnectedPipe_Upstream.Text <> "None" Then
            ' The label holds the pipe's tag, which is turned into an index into PipeObj.
            index = Workspace_Mod.PipeIndexFromTag(LBL_ConnectedPipe_Upstream.Text)
            upstreamArea = PipeObj(index).Area(GlobalDeclarations.diaChangeEnum.diaInputReduced)
        Else
            upstreamArea = 0
        End If
        ' A zero upstream area always passes. An area exactly equal to the pipe area also passes,
        ' because only a strictly larger one fails.
        If upstreamArea > 0 And effectiveArea > upstreamArea Then
            Return "Effective orifice area cannot be larger than the upstream pipe area."
        End If

        'Compare against downstream pipe
        Dim downstreamArea As Single
        If Not String.IsNullOrEmpty(LBL_ConnectedPipe_Downstream.Text) And LBL_ConnectedPipe_Downstream.Text <> "None" Then
            index = Workspace_Mod.PipeIndexFromTag(LBL_ConnectedPipe_Downstream.Text)
            downstreamArea = PipeObj(index).Area(GlobalDeclarations.diaChangeEnum.diaInputReduced)
        Else
            downstreamArea = 0
        End If
        If downstreamArea > 0 And effectiveArea > downstreamArea Then
            Return "Effective orifice area cannot be larger than the downstream pipe area."
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' This check runs only when both fields are enabled. Otherwise it returns Nothing and the
    ''' relation is not enforced. Both values are brought to a common basis first so that their
    ''' units can differ. Example with the same units: set 110 and overpressure 100 fails, while 100
    ''' and 100 passes.
    ''' </summary>
    Private Function ValidateSetPressure() As String
        If TXT_Overpressure.Enabled AndAlso TXT_Pressure.Enabled Then
            Dim overpressure, setPressure As Single
            ' In head mode both values are converted to feet. In the other mode both go through
            ' ConvertPressure with the same extra arguments, so the comparison always uses
            ' matching conversions.
            If OPT_PressureControlType_Head.Checked Then
                overpressure = CommonNumbers.CSingle(TXT_Overpressure.Text, False, False) * Units_Mod.Convert_To_Feet(CMB_OverpressureUnits.Text)
                setPressure = CommonNumbers.CSingle(TXT_Pressure.Text, False, False) * Units_Mod.Convert_To_Feet(CMB_PressureUnits.Text)
            Else
                overpressure = Units_Mod.ConvertPressure(CommonNumbers.CSingle(TXT_Overpressure.Text, False, False), CMB_OverpressureUnits.Text, "", -1)
                setPressure = Units_Mod.ConvertPressure(CommonNumbers.CSingle(TXT_Pressure.Text, False, False), CMB_PressureUnits.Text, "", -1)
            End If

            If setPressure > overpressure Then
                Return "Set pressure must be less than or equal to the overpressure."
            End If
        End If

        Return Nothing
    End Function

End Class
