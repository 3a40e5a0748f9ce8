''' <summary>
''' A user control for editing the global minimum and maximum temperature and pressure limits of a
''' solution setup, each pair shown in units chosen from a combo box. The constructor fills a
''' private SolutionControlData from the caller's data and loads the text boxes from it, falling
''' back to built-in defaults stored in deg. R and psia. Changing a units combo converts the entered
''' values from the last-shown units to the new ones, tracked in CurrentTempUnits and
''' CurrentPresUnits. TextChanged marks bad entries with an icon, DataOnCloseOK runs the checks, and
''' TransferPressureTemperatureLimits writes the text back, using -10000 to mean "not used".
''' </summary>
Public Class AS_PressureTemperatureLimitsUC
    Inherits System.Windows.Forms.UserControl


#Region "DataStructures"


    ''' <summary>
    ''' Working data for this control, filled by CopyMeFrom in the constructor;
    ''' TransferPressureTemperatureLimits writes the edited limits into its SolutionCtrlInfo.
    ''' </summary>
    Friend PressureTemperatureLimitsData As AnalysisSetup.SolutionControlData

    'CurrentTempUnits and CurrentPresUnits variables store the display strings for the
    'temperature and pressure units last displayed on the screen.  This data is needed
    'because when the temperature units combobox changes, the entries in the text boxes
    'are converted from the unit name in CurrentTempUnits to the unit name actually
    'selected in the temperature units combobox.  Likewise for the pressure units.
    Private CurrentTempUnits As String
    Private CurrentPresUnits As String

    ''' <summary>
    ''' True while the constructor runs, so the units handlers skip converting while the combos are
    ''' filled and selected; set False once loading is done.
    ''' </summary>
    Private LoadFlag As Boolean = True

#End Region

#Region "Default definitions"

    ''' <summary>
    ''' Default limits used when a stored limit is unset (-10000 or lower) or no units are stored;
    ''' the code treats the temperature pair as deg. R and the pressure pair as psia and converts
    ''' them into the selected units before showing them.
    ''' </summary>
    Friend Const DefaultTempMax As Single = 10000!
    Friend Const DefaultTempMin As Single = 0.00001!
    Friend Const DefaultPresMax As Single = 100000.0!
    Friend Const DefaultPresMin As Single = 0.001!

#End Region

#Region "Form Close Code"

    ''' <summary>
    ''' Runs when the control is disposed; any exception from DisposeControls is caught and ignored,
    ''' so the dispose path is not interrupted.
    ''' </summary>
    Private Sub FrmClosing(ByVal eventSender As Object, ByVal eventArgs As EventArgs) _
            Handles Me.Disposed
        Try
            CommonControls.DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Pressure Temperature Limits"
    ''' <summary>
    ''' Order matters: the unit lists must be filled before Load_PressureTemperatureLimits selects
    ''' the stored units in them, and LoadFlag stays True until loading ends so the units handlers
    ''' do not convert half-loaded text.
    ''' </summary>
    Friend Sub New(ByVal PressureTemperatureLimitsDataIn As AnalysisSetup.SolutionControlData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ForeColor = System.Drawing.SystemColors.WindowText

        PressureTemperatureLimitsData = New AnalysisSetup.SolutionControlData
        ' The argument is passed as a DataSection with ALL_SECTIONS_IN_GROUP, so the new instance
        ' gets every section of the group, not only the solution control limits.
        PressureTemperatureLimitsData.CopyMeFrom(CType(PressureTemperatureLimitsDataIn, AnalysisSetup.DataSection), AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)


        'Loading fields with pressure units
        Units_Mod.Load_Pressure_Units(CMB_PressureLimitUnits)

        'Loading fields with temperature units
        Units_Mod.Load_Temperature_Units(CMB_TemperatureLimitUnits)


        'Changing the title of the Application Specified Defaults button to match un-translated App Name
        BTN_AppDefaults.Text = AFTAppName & " Defaults"

        'Initializing unit name variables
        CurrentTempUnits = CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameDisplayText

        ' These starting values cover the case where Load_PressureTemperatureLimits leaves the
        ' pressure part untouched because its frame is disabled.
        CurrentPresUnits = CMB_PressureLimitUnits.RENVEVIAListSelectedNameDisplayText

        'Hide the temperature frame if heat transfer is not being modeled
        If Not Output_Mod.IsHeatTransferModeled() Then
            ' With no heat transfer, the temperature frame is hidden and the pressure frame takes
            ' its place; the temperature fields are still loaded and transferred.
            FRM_GlobalTemperatureLimits.Visible = False
            FRM_GlobalPressureLimits.Top = FRM_GlobalTemperatureLimits.Top

        End If


        Load_PressureTemperatureLimits()

        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Fills each text box pair from SolutionCtrlInfo in one of three ways. If the stored units are
    ''' found in the combo, stored values are shown as they are, with any value of -10000 or lower
    ''' replaced by the converted default. If the units are stored but not found, both values are
    ''' converted from the stored units into whatever the combo shows. If no units are stored, both
    ''' defaults are shown. For example, stored units psia with MaxPressureLimit -10000 shows 100000
    ''' converted from psia into the selected units.
    ''' </summary>
    Private Sub Load_PressureTemperatureLimits()

        With PressureTemperatureLimitsData.SolutionCtrlInfo

            TXT_MaximumTemperatureLimit.Text = ""
            TXT_MinimumTemperatureLimit.Text = ""
            If CommonStrings.UnitsExist(.MaxMinTemperatureLimitUnits) Then
                ' Change_ComboBox_ListIndex returns whether the stored units could be selected,
                ' which decides if the stored numbers already match the combo.
                Dim TempComboBoxIndex As Boolean
                'Selecting temperature limit units
                TempComboBoxIndex = CommonControls.Change_ComboBox_ListIndex(CMB_TemperatureLimitUnits, .MaxMinTemperatureLimitUnits.Trim)

                If TempComboBoxIndex Then

                    ' Values of -10000 or lower are the "not used" signal written by
                    ' TransferPressureTemperatureLimits, so the default is shown instead.
                    If .MaxTemperatureLimit > -10000 Then
                        TXT_MaximumTemperatureLimit.Text = CommonStrings.ToSTR(.MaxTemperatureLimit)
                    Else
                        TXT_MaximumTemperatureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertTemperature(DefaultTempMax, "deg. R", CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText))
                    End If

                    If .MinTemperatureLimit > -10000 Then
                        TXT_MinimumTemperatureLimit.Text = CommonStrings.ToSTR(.MinTemperatureLimit)
                    Else
                        TXT_MinimumTemperatureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertTemperature(DefaultTempMin, "deg. R", CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText))
                    End If


                Else
                    TXT_MaximumTemperatureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertTemperature(.MaxTemperatureLimit, .MaxMinTemperatureLimitUnits, CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText))
                    TXT_MinimumTemperatureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertTemperature(.MinTemperatureLimit, .MaxMinTemperatureLimitUnits, CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText))
                End If
            Else
                TXT_MaximumTemperatureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertTemperature(DefaultTempMax, "deg. R", CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText))
                TXT_MinimumTemperatureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertTemperature(DefaultTempMin, "deg. R", CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText))
            End If

            ' Records the units the text is now in, so a later units change converts from the
            ' right units.
            CurrentTempUnits = CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText

            ' When the pressure frame is disabled, the pressure boxes and CurrentPresUnits keep
            ' what the constructor gave them.
            If FRM_GlobalPressureLimits.Enabled Then

                TXT_MaximumPressureLimit.Text = ""
                TXT_MinimumPressureLimit.Text = ""
                If CommonStrings.UnitsExist(.MaxMinPressureLimitUnits) Then

                    Dim PresComboBoxIndex As Boolean
                    'Selecting pressure limit units
                    PresComboBoxIndex = CommonControls.Change_ComboBox_ListIndex(CMB_PressureLimitUnits, .MaxMinPressureLimitUnits.Trim)


                    If PresComboBoxIndex Then
                        If .MaxPressureLimit > -10000 Then
                            TXT_MaximumPressureLimit.Text = CommonStrings.ToSTR(.MaxPressureLimit)
                        Else
                            TXT_MaximumPressureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertPressure(DefaultPresMax, "psia", CMB_PressureLimitUnits.RENVEVIAListSelectedNameText))
                        End If
                        If .MinPressureLimit > -10000 Then
                            TXT_MinimumPressureLimit.Text = CommonStrings.ToSTR(.MinPressureLimit)
                        Else
                            TXT_MinimumPressureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertPressure(DefaultPresMin, "psia", CMB_PressureLimitUnits.RENVEVIAListSelectedNameText))
                        End If
                    Else
                        'Loading pressure limits in selected pressure limit units
                        TXT_MaximumPressureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertPressure(.MaxPressureLimit, .MaxMinPressureLimitUnits, CMB_PressureLimitUnits.RENVEVIAListSelectedNameText))
                        TXT_MinimumPressureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertPressure(.MinPressureLimit, .MaxMinPressureLimitUnits, CMB_PressureLimitUnits.RENVEVIAListSelectedNameText))
                    End If
                Else
                    TXT_MaximumPressureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertPressure(DefaultPresMax, "psia", CMB_PressureLimitUnits.RENVEVIAListSelectedNameText))
                    TXT_MinimumPressureLimit.Text = CommonStrings.ToSTR(Units_Mod.ConvertPressure(DefaultPresMin, "psia", CMB_PressureLimitUnits.RENVEVIAListSelectedNameText))
                End If

                CurrentPresUnits = CMB_PressureLimitUnits.RENVEVIAListSelectedNameText
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reverse of Load_PressureTemperatureLimits: each limit is set to -10000 first and replaced
    ''' only by a non-empty, defined text box, so a blank box means unused. The units saved are
    ''' those the text is in (CurrentTempUnits or CurrentPresUnits), not converted. For example, max
    ''' "5000" with an empty min stores 5000 and -10000 in the current units; both empty store
    ''' -10000 twice and units "None".
    ''' </summary>
    Friend Sub TransferPressureTemperatureLimits()

        'This procedure will check the condition of the fields that collect input data and enable the
        'transfer of that data to the appropriate data array to be used when solving the problem

        With PressureTemperatureLimitsData.SolutionCtrlInfo

            .MaxTemperatureLimit = -10000 'variable.value < -10000 will be used as a signal lower than all
            .MinTemperatureLimit = -10000 'the permissible values that would indicate the value is not used.

            ' Both conditions must hold: a box marked undefined by ControlDefined is left at
            ' -10000 even when it has text.
            If String.IsNullOrEmpty(TXT_MaximumTemperatureLimit.Text) = False And Graphics.ControlDefined(TXT_MaximumTemperatureLimit) Then
                .MaxMinTemperatureLimitUnits = CurrentTempUnits
                .MaxTemperatureLimit = CommonNumbers.CSingle(TXT_MaximumTemperatureLimit.Text)

            End If
            If String.IsNullOrEmpty(TXT_MinimumTemperatureLimit.Text) = False And Graphics.ControlDefined(TXT_MinimumTemperatureLimit) Then
                .MaxMinTemperatureLimitUnits = CurrentTempUnits
                .MinTemperatureLimit = CommonNumbers.CSingle(TXT_MinimumTemperatureLimit.Text)

            End If

            ' With neither limit set, the unit name is replaced by "None" so no stale unit name is
            ' kept with two unused values.
            If .MaxTemperatureLimit = -10000 And .MinTemperatureLimit = -10000 Then .MaxMinTemperatureLimitUnits = "None"
            If String.IsNullOrEmpty(TXT_MaximumTemperatureLimit.Text) Then .MaxTemperatureLimit = -10000
            If String.IsNullOrEmpty(TXT_MinimumTemperatureLimit.Text) Then .MinTemperatureLimit = -10000

            ' The pressure pair follows the same rules as the temperature pair above, using
            ' CurrentPresUnits.
            .MaxPressureLimit = -10000  'variable.value < -10000 will be used as a signal lower than all
            .MinPressureLimit = -10000  'the permissible values that would indicate the value is not used.

            If String.IsNullOrEmpty(TXT_MaximumPressureLimit.Text) = False And Graphics.ControlDefined(TXT_MaximumPressureLimit) Then
                .MaxMinPressureLimitUnits = CurrentPresUnits
                .MaxPressureLimit = CommonNumbers.CSingle(TXT_MaximumPressureLimit.Text)

            End If
            If String.IsNullOrEmpty(TXT_MinimumPressureLimit.Text) = False And Graphics.ControlDefined(TXT_MinimumPressureLimit) Then
                .MaxMinPressureLimitUnits = CurrentPresUnits
                .MinPressureLimit = CommonNumbers.CSingle(TXT_MinimumPressureLimit.Text)

            End If

            If .MaxPressureLimit = -10000 And .MinPressureLimit = -10000 Then .MaxMinPressureLimitUnits = "None"
            If String.IsNullOrEmpty(TXT_MaximumPressureLimit.Text) Then .MaxPressureLimit = -10000
            If String.IsNullOrEmpty(TXT_MinimumPressureLimit.Text) Then .MinPressureLimit = -10000
        End With

    End Sub

    ''' <summary>
    ''' Validates all four boxes and returns ErrorFound2, so True means a problem was found, not
    ''' that closing is fine. ErrorFound2 is passed to each units check in turn, and the order check
    ''' between the temperature limits can also set it.
    ''' </summary>
    Friend Function DataOnCloseOK() As Boolean
        Dim ErrorFound2 As Boolean
        Junction_Mod.CheckSpecWinTemperature(TXT_MaximumTemperatureLimit, CMB_TemperatureLimitUnits, ErrorFound2)

        Junction_Mod.CheckSpecWinTemperature(TXT_MinimumTemperatureLimit, CMB_TemperatureLimitUnits, ErrorFound2)

        ' The order check runs only when both temperature boxes hold text; a single limit is never
        ' compared.
        If String.IsNullOrEmpty(TXT_MaximumTemperatureLimit.Text) = False And String.IsNullOrEmpty(TXT_MinimumTemperatureLimit.Text) = False Then
            ' Equal values also fail: max 500 with min 500 sets the error, since the test is less
            ' than or equal.
            If CommonNumbers.CSingle(TXT_MaximumTemperatureLimit.Text) <= CommonNumbers.CSingle(TXT_MinimumTemperatureLimit.Text) Then
                Dim ErrMsg As String
                ErrMsg = "Minimum temperature limit cannot be greater than the maximum limit."
                Common_Mod.ShowMessage(ErrMsg, vbOKOnly, vbExclamation, Me)
                ErrorFound2 = True
            End If
        End If

        ' Pressure checks run even when a temperature check has already found an error, so every
        ' problem is reported in one pass.
        Junction_Mod.CheckSpecWinPressure(TXT_MaximumPressureLimit, CMB_PressureLimitUnits, "Max Pressure Limit", ErrorFound2, True)
        Junction_Mod.CheckSpecWinPressure(TXT_MinimumPressureLimit, CMB_PressureLimitUnits, "Min Pressure Limit", ErrorFound2, True)

        Return ErrorFound2
    End Function

    ''' <summary>
    ''' One handler for all four boxes; every change re-checks both pairs, so the icons always match
    ''' the current text of all four boxes.
    ''' </summary>
    Private Sub TXT_MaximumPressureLimit_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles TXT_MaximumPressureLimit.TextChanged, TXT_MinimumPressureLimit.TextChanged, TXT_MaximumTemperatureLimit.TextChanged, TXT_MinimumTemperatureLimit.TextChanged

        ' If the max is a valid float, the min is checked with the max text as its upper bound;
        ' otherwise the max is flagged (if not empty) and the min is checked only as a float. For
        ' example, max "100" with min "200" puts the icon on the min box.
        If CommonNumbers.ValueOK(TXT_MaximumPressureLimit.Text, Single.MinValue, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) = True Then
            If CommonNumbers.ValueOK(TXT_MinimumPressureLimit.Text, Single.MinValue, False, TXT_MaximumPressureLimit.Text, False, CommonNumbers.ValidationDataType.Float) = False And Not String.IsNullOrEmpty(TXT_MinimumPressureLimit.Text) Then
                Graphics.ShowControlUndefinedIcon(TXT_MinimumPressureLimit, ArrowDirection.Left)
            Else
                Graphics.HideControlUndefinedIcon(TXT_MinimumPressureLimit)
            End If
            Graphics.HideControlUndefinedIcon(TXT_MaximumPressureLimit)

        Else
            If String.IsNullOrEmpty(TXT_MaximumPressureLimit.Text) = False Then
                Graphics.ShowControlUndefinedIcon(TXT_MaximumPressureLimit, ArrowDirection.Left)
            Else
                Graphics.HideControlUndefinedIcon(TXT_MaximumPressureLimit)
            End If
            If CommonNumbers.ValueOK(TXT_MinimumPressureLimit.Text, Single.MinValue, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) = False And Not String.IsNullOrEmpty(TXT_MinimumPressureLimit.Text) Then
                Graphics.ShowControlUndefinedIcon(TXT_MinimumPressureLimit, ArrowDirection.Left)
            Else
                Graphics.HideControlUndefinedIcon(TXT_MinimumPressureLimit)
            End If

        End If

        ' The same checks as for the pressure pair, applied to the temperature boxes.
        If CommonNumbers.ValueOK(TXT_MaximumTemperatureLimit.Text, Single.MinValue, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) = True Then
            If CommonNumbers.ValueOK(TXT_MinimumTemperatureLimit.Text, Single.MinValue, False, TXT_MaximumTemperatureLimit.Text, False, CommonNumbers.ValidationDataType.Float) = False And Not String.IsNullOrEmpty(TXT_MinimumTemperatureLimit.Text) Then
                Graphics.ShowControlUndefinedIcon(TXT_MinimumTemperatureLimit, ArrowDirection.Left)
            Else
                Graphics.HideControlUndefinedIcon(TXT_MinimumTemperatureLimit)
            End If
            Graphics.HideControlUndefinedIcon(TXT_MaximumTemperatureLimit)

        Else
            If String.IsNullOrEmpty(TXT_MaximumTemperatureLimit.Text) = False Then
                Graphics.ShowControlUndefinedIcon(TXT_MaximumTemperatureLimit, ArrowDirection.Left)
            Else
                Graphics.HideControlUndefinedIcon(TXT_MaximumTemperatureLimit)
            End If
            If CommonNumbers.ValueOK(TXT_MinimumTemperatureLimit.Text, Single.MinValue, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) = False And Not String.IsNullOrEmpty(TXT_MinimumTemperatureLimit.Text) Then
                Graphics.ShowControlUndefinedIcon(TXT_MinimumTemperatureLimit, ArrowDirection.Left)
            Else
                Graphics.HideControlUndefinedIcon(TXT_MinimumTemperatureLimit)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Converts both temperature boxes from CurrentTempUnits to the newly chosen units. It handles
    ''' SelectionChangeCommitted, so it runs on user selections but not when code sets the index. An
    ''' empty box stays empty. A box still equal to the default in the old units is rebuilt from the
    ''' deg. R constant rather than converted again, so repeated switching does not build up
    ''' rounding error.
    ''' </summary>
    Private Sub CMB_TemperatureLimitUnits_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) _
            Handles CMB_TemperatureLimitUnits.SelectionChangeCommitted

        If LoadFlag = False Then

            If String.IsNullOrEmpty(TXT_MaximumTemperatureLimit.Text) Then
            ElseIf Units_Mod.ConvertTemperature(DefaultTempMax, "deg. R", CurrentTempUnits) = CommonNumbers.CSingle(TXT_MaximumTemperatureLimit.Text) Then
                ' The default max is written with G8 and other values with G7, which is about the
                ' precision a Single holds.
                TXT_MaximumTemperatureLimit.Text = Units_Mod.ConvertTemperature(DefaultTempMax, "deg. R", CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText).ToString("G8")
            Else
                TXT_MaximumTemperatureLimit.Text = (Units_Mod.ConvertTemperature(CommonNumbers.CSingle(TXT_MaximumTemperatureLimit.Text), CurrentTempUnits, CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText).ToString("G7"))
            End If

            If String.IsNullOrEmpty(TXT_MinimumTemperatureLimit.Text) Then
            ElseIf Units_Mod.ConvertTemperature(DefaultTempMin, "deg. R", CurrentTempUnits) = CommonNumbers.CSingle(TXT_MinimumTemperatureLimit.Text) Then
                ' The default min is tiny, so it is rounded to 13 decimal places instead of using
                ' a G format; when deg. R is chosen and the result is exactly DefaultTempMin, the
                ' text is set to "1E-05".
                Dim ToTempmin As Single
                ToTempmin = Units_Mod.ConvertTemperature(DefaultTempMin, "deg. R", CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText)
                If ToTempmin = DefaultTempMin And CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText = "deg. R" Then
                    TXT_MinimumTemperatureLimit.Text = "1E-05"
                Else
                    TXT_MinimumTemperatureLimit.Text = System.Math.Round(CDbl(ToTempmin), 13).ToString()
                End If

            Else
                TXT_MinimumTemperatureLimit.Text = (Units_Mod.ConvertTemperature(CommonNumbers.CSingle(TXT_MinimumTemperatureLimit.Text), CurrentTempUnits, CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText).ToString("G7"))
            End If

            ' Must come after both conversions: they read CurrentTempUnits as the units to convert
            ' from.
            CurrentTempUnits = CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText
        End If

    End Sub
    ''' <summary>
    ''' Same conversion as the temperature handler, but on SelectedIndexChanged, which also fires
    ''' when code changes the index; LoadFlag stops that during the constructor.
    ''' </summary>
    Private Sub CMB_PressureLimitUnits_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) _
             Handles CMB_PressureLimitUnits.SelectedIndexChanged

        If LoadFlag = False Then


            If String.IsNullOrEmpty(TXT_MaximumPressureLimit.Text) Then
            ElseIf Units_Mod.ConvertPressure(DefaultPresMax, "psia", CurrentPresUnits) = CommonNumbers.CSingle(TXT_MaximumPressureLimit.Text) Then
                ' The default max pressure is rebuilt from the psia constant and rounded to 12
                ' decimal places; a value already in the box is converted and shown with G7.
                TXT_MaximumPressureLimit.Text = System.Math.Round(CDbl(Units_Mod.ConvertPressure(DefaultPresMax, "psia", CMB_PressureLimitUnits.RENVEVIAListSelectedNameText)), 12).ToString()
            Else
                TXT_MaximumPressureLimit.Text = Units_Mod.ConvertPressure(CommonNumbers.CSingle(TXT_MaximumPressureLimit.Text), CurrentPresUnits, CMB_PressureLimitUnits.RENVEVIAListSelectedNameText).ToString("G7")
            End If

            If String.IsNullOrEmpty(TXT_MinimumPressureLimit.Text) Then
            ElseIf Units_Mod.ConvertPressure(DefaultPresMin, "psia", CurrentPresUnits) = CommonNumbers.CSingle(TXT_MinimumPressureLimit.Text) Then
                ' When psia is chosen and the converted minimum equals DefaultPresMin exactly, the
                ' text is set to "0.001"; otherwise it is rounded to 12 decimal places.
                Dim ToPresMin As Single
                ToPresMin = Units_Mod.ConvertPressure(DefaultPresMin, "psia", CMB_PressureLimitUnits.RENVEVIAListSelectedNameText)
                If ToPresMin = DefaultPresMin And CMB_PressureLimitUnits.RENVEVIAListSelectedNameText = "psia" Then
                    TXT_MinimumPressureLimit.Text = "0.001"
                Else
                    TXT_MinimumPressureLimit.Text = System.Math.Round(CDbl(ToPresMin), 12).ToString()
                End If

            Else
                TXT_MinimumPressureLimit.Text = Units_Mod.ConvertPressure(CommonNumbers.CSingle(TXT_MinimumPressureLimit.Text), CurrentPresUnits, CMB_PressureLimitUnits.RENVEVIAListSelectedNameText).ToString("G7")
            End If

            ' Updated last, because both conversions above convert from the old units it holds.
            CurrentPresUnits = CMB_PressureLimitUnits.RENVEVIAListSelectedNameText

        End If

    End Sub

    ''' <summary>
    ''' Overwrites all four boxes with the defaults converted into the selected units, whatever was
    ''' entered. CurrentTempUnits and CurrentPresUnits are not changed, since the text is already in
    ''' the selected units.
    ''' </summary>
    Private Sub BTN_AppDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles BTN_AppDefaults.Click

        TXT_MaximumTemperatureLimit.Text = Units_Mod.ConvertTemperature(DefaultTempMax, "deg. R", CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText).ToString("G8")

        ' The minimum temperature default is written as "1E-05" when the current units are deg. R,
        ' and as a value rounded to 13 decimal places otherwise.
        If CurrentTempUnits = "deg. R" Then
            TXT_MinimumTemperatureLimit.Text = "1E-05"
        Else
            TXT_MinimumTemperatureLimit.Text = System.Math.Round(CDbl(Units_Mod.ConvertTemperature(DefaultTempMin, "deg. R", CMB_TemperatureLimitUnits.RENVEVIAListSelectedNameText)), 13).ToString()
        End If


        TXT_MaximumPressureLimit.Text = System.Math.Round(CDbl(Units_Mod.ConvertPressure(DefaultPresMax, "psia", CMB_PressureLimitUnits.RENVEVIAListSelectedNameText)), 12).ToString()

        ' The same for pressure: "0.001" in psia, or the converted default rounded to 12 decimal
        ' places otherwise.
        If CurrentPresUnits = "psia" Then
            TXT_MinimumPressureLimit.Text = "0.001"
        Else
            TXT_MinimumPressureLimit.Text = System.Math.Round(CDbl(Units_Mod.ConvertPressure(DefaultPresMin, "psia", CMB_PressureLimitUnits.RENVEVIAListSelectedNameText)), 12).ToString()
        End If

    End Sub
#End Region




End Class
