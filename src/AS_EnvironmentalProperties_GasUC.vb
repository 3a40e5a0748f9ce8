' Provides an editor panel for a working copy of environmental properties: ambient pressure,
' acceleration source and its value, standard-condition pressure and temperature, and the laminar
' and turbulent transition Reynolds numbers. The constructor fills a fresh EnvironmentalPropData
' from the caller's data, and the Load handler fills the unit combos before pushing that copy into
' the boxes. While the user types, one handler re-checks every box and shows or hides an undefined
' icon beside each. DataOnCloseOK runs the close-time range checks, and TransferSystemData writes
' the boxes back into EnvironmentalPropData, which the caller then reads. The "same as parent"
' menu copies values from the parent scenario and reloads the panel.
Option Compare Text
Option Explicit On
Partial Friend Class AS_EnvironmentalProperties_GasUC
    Inherits System.Windows.Forms.UserControl

    Private SaveSystemData As ComponentData.SystemProperties

    Private CloseFormFlag As Boolean
    Private Loaded As Boolean
    Private LoadFlag As Boolean

    Private TempNumChempakFluids As Integer
    Private CPFluidName() As String
    Private CPFluidNameAlias() As String
    Private NumFluidAlias As Integer
    Private DemoChempakFluids() As String
    Private FluidFlag As Integer
    Private LastDatabaseChoice As Integer
    Private mvarFormUsageType As Integer
    Private TempMaxTemperature As Single
    Private TempMinTemperature As Single

    Public Cancelled As Boolean
    ''' <summary>
    ''' Working copy that this panel both loads from and writes to; it is a separate instance from
    ''' the object passed to the constructor.
    ''' </summary>
    Friend EnvironmentalPropData As AnalysisSetup.EnvironmentalPropertiesData


    Private Enum formusageEnum
        formusageSystemProperties = 1
        formusagePipeProperties = 2
    End Enum

    ''' <summary>
    ''' Disposes the child controls when the panel is disposed; any exception from that is swallowed
    ''' so disposal never fails here.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        Try
            CommonControls.DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub New(ByVal EnvironmentalPropDataIn As AnalysisSetup.EnvironmentalPropertiesData)
        MyBase.New()
        LoadFlag = True
        InitializeComponent()

        EnvironmentalPropData = New AnalysisSetup.EnvironmentalPropertiesData
        ' Edits land in this new instance, so the caller's object is untouched until the caller
        ' takes EnvironmentalPropData back.
        EnvironmentalPropData.CopyMeFrom(EnvironmentalPropDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

        'If this is ArrowFlow, turn off the option buttons for rotational
        Dim tempsoftware As String = ""
        ' When GetAppNumber returns 20, the environment frame is hidden, the standard-conditions
        ' frame takes its place, and the transition frame sits 10 pixels below it.
        If GetAppNumber(tempsoftware) = 20 Then
            FRM_Environment.Visible = False
            FRM_StandardConditions.Top = FRM_Environment.Top
            FRM_Transition.Top = FRM_StandardConditions.Bottom + 10
        End If
        LoadFlag = False
    End Sub

    Friend Function TransferSystemData() As Boolean
        ' In EXE_Mode any runtime error in the transfer is skipped, so the function still returns
        ' True.
        If EXE_Mode Then On Error Resume Next

        TransferEnvironmentalProperties()

        Return True
    End Function

    Friend Sub TransferEnvironmentalProperties()
        With EnvironmentalPropData.SystemProps

            If Not String.IsNullOrEmpty(TXT_AtmosphericPressure.Text) Then
                ' Only the text is converted here; the pressure units are taken from the combo
                ' exactly as displayed.
                .AmbientPressure = CSingle(TXT_AtmosphericPressure.Text, False, False)
                .AmbientPressureUnits = CMB_AtmosphericPressureUnits.Text
                'Compute this value in English Units for convenience
                .PAmbientPSIA = ConvertPressure(.AmbientPressure, .AmbientPressureUnits, "psia", -1.0F)
            Else
                ' For an empty box AmbientPressure keeps its previous value, while the units
                ' become "None" and PAmbientPSIA falls back to 14.7.
                .AmbientPressureUnits = "None"      'WARNING: new for 8.0 - this isn't allowed
                .PAmbientPSIA = 14.7F
            End If

            ' If neither option is checked, AccelerationSource keeps whatever value it already
            ' had.
            If OPT_AccerelerationType_Gravitational.Checked Then
                .AccelerationSource = AccelerationSourceEnum.accel_gravitational
            ElseIf OPT_AccerelerationType_Rotational.Checked Then
                .AccelerationSource = AccelerationSourceEnum.accel_rotational
            End If

            If Not String.IsNullOrEmpty(TXT_Gravity.Text) Then
                ' The same box holds g's or rpm, depending on the option, and both land in
                ' Gravity.
                .Gravity = CSingle(TXT_Gravity.Text, False, False)
            Else
                .Gravity = 0
            End If

            If Not String.IsNullOrEmpty(TXT_STPPressure.Text) Then
                .STPPressure = CSingle(TXT_STPPressure.Text, False, False)
                .STPPressureUnits = CMB_STPPressureUnits.Text
            Else
                ' As with ambient pressure, an empty box leaves STPPressure unchanged and only the
                ' units become "None"; the temperature branch below works the same way.
                .STPPressureUnits = "None"      'WARNING: new for 8.0 - this isn't allowed
            End If

            If Not String.IsNullOrEmpty(TXT_STPTemperature.Text) Then
                .STPTemperature = CSingle(TXT_STPTemperature.Text, False, False)
                .STPTemperatureUnits = CMB_STPTemperatureUnits.Text
            Else
                .STPTemperatureUnits = "None"   'WARNING: new for 8.0 - this isn't allowed
            End If


            .ReTransLam = CSingle(TXT_Laminar.Text, False, False)
            .ReTransTurb = CSingle(TXT_Turbulent.Text, False, False)

        End With

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.System_Properties).OpenHelpFile()
    End Sub


    ''' <summary>
    ''' Returns True only when no check raises ErrFlag and CloseFormFlag, reset to True just below,
    ''' is still True once all the checks have run.
    ''' </summary>
    Friend Function DataOnCloseOK() As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim ErrFlag As Boolean

        DataOnCloseOK = True        'Say OK unless told otherwise

        ErrFlag = False
        CloseFormFlag = True

        CheckSpecWinPressure(TXT_AtmosphericPressure, CMB_AtmosphericPressureUnits, "Atmospheric Pressure", ErrFlag, True)
        CheckSpecWinPressure(TXT_STPPressure, CMB_STPPressureUnits, "Pressure", ErrFlag, True)
        CheckSpecWinTemperature(TXT_STPTemperature, CMB_STPTemperatureUnits, ErrFlag, True, "")
        ' The laminar value must be above 0 and below the turbulent value, which is converted from
        ' its box before the check runs.
        CheckParameterMagnitude(TXT_Laminar, "Laminar Reynolds Number", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, CSingle(TXT_Turbulent.Text, False, False), GlobalDeclarations.magnitudeValueTypeEnum.magnitudeLessThan, ErrFlag, False, True, "")
        CheckParameterMagnitude(TXT_Turbulent, "Turbulent Reynolds Number", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrFlag, False, True, "")

        If Not CloseFormFlag Then ErrFlag = True
        If ErrFlag Then DataOnCloseOK = False
    End Function

    Private Sub BTN_SameAsParent_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_SameAsParent.Click
        ' Opens the copy menu directly under the button by placing it at x 0 and y equal to the
        ' button's height.
        Me.cmData.Show(CType(eventSender, Control), 0, CType(eventSender, Button).Height)        'Display the context menu strip
    End Sub

    Private Sub SystemPropertiesForm_Arrow_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        If EXE_Mode Then On Error Resume Next

        ' The panel stays hidden while fonts, styles, unit lists and values are applied, and is
        ' shown only once all of them are in place.
        Me.Visible = False

        SetFonts(Me)
        SetFormStyles(Me, CommonControls.ControlArrangeModeEnum.pad_screen_top)

        'Initialize controls, fill combo boxes
        LoadUnits()

        ' This must come after LoadUnits, because selecting a stored unit needs the combo lists to
        ' be filled.
        Load_EnvironmentalProperties()

        'Don't let the user copy these values if this is scenario 1
        If ComponentData.ScenarioMgr.CurrentNumber = 1 Then
            BTN_SameAsParent.Enabled = False
        End If

        Me.Visible = True
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Pushes EnvironmentalPropData.SystemProps into the boxes; each unit combo is first pointed at
    ''' the stored unit, and the stored number is shown as is only when that selection succeeds.
    ''' </summary>
    Private Sub Load_EnvironmentalProperties()
        If EXE_Mode Then On Error Resume Next
        Dim dummy1 As Boolean

        LoadFlag = True
        With EnvironmentalPropData.SystemProps
            'Atmospheric pressure
            dummy1 = Change_ComboBox_ListIndex(CMB_AtmosphericPressureUnits, .AmbientPressureUnits.Trim, False, False, False)
            ' If the stored atmospheric unit cannot be selected, the pressure box is left as it
            ' was, because there is no conversion fallback here.
            If dummy1 = True Then
                TXT_AtmosphericPressure.Text = CStr(.AmbientPressure)
            End If

            'Gravitational acceleration and elevations
            TXT_Gravity.Text = CStr(.Gravity)
            ' Any other AccelerationSource value leaves both option buttons as they are.
            Select Case .AccelerationSource
                Case AccelerationSourceEnum.accel_gravitational          'Gravitation accel.
                    OPT_AccerelerationType_Gravitational.Checked = True
                Case AccelerationSourceEnum.accel_rotational            'Rotational accel.
                    OPT_AccerelerationType_Rotational.Checked = True
            End Select

            'Standard conditions pressure
            dummy1 = Change_ComboBox_ListIndex(CMB_STPPressureUnits, .STPPressureUnits.Trim, False, False, False)
            If dummy1 = True Then
                TXT_STPPressure.Text = CStr(.STPPressure)
            Else
                ' If the stored unit could not be selected but both it and the combo's current
                ' unit are known, the stored value is converted into the combo's unit instead of
                ' being left out.
                If UnitsExist(CMB_STPPressureUnits.Text) And UnitsExist(.STPPressureUnits) Then
                    'Calculate the other pressures
                    TXT_STPPressure.Text = CStr(ConvertPressure(.STPPressure, .STPPressureUnits, CMB_STPPressureUnits.Text, -1.0F))
                End If
            End If

            'Standard conditions temperature
            dummy1 = Change_ComboBox_ListIndex(CMB_STPTemperatureUnits, .STPTemperatureUnits.Trim, False, False, False)
            If dummy1 = True Then
                TXT_STPTemperature.Text = CStr(.STPTemperature)
            Else
                ' This is the same fallback as for STP pressure, but it goes through
                ' ConvertTemperature.
                If UnitsExist(CMB_STPTemperatureUnits.Text) And UnitsExist(.STPTemperatureUnits) Then
                    'Calculate the other temperatures
                    TXT_STPTemperature.Text = CStr(ConvertTemperature(.STPTemperature, .STPTemperatureUnits, CMB_STPTemperatureUnits.Text))
                End If
            End If

            'Transitional laminar and turbulent Reynolds numbers
            TXT_Laminar.Text = CStr(.ReTransLam)
            TXT_Turbulent.Text = CStr(.ReTransTurb)
        End With
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Both pressure combos get absolute-pressure units, which matches the psia conversion done
    ''' during the transfer.
    ''' </summary>
    Private Sub LoadUnits()
        'Absolute pressures
        Load_PressureAbsolute_Units(CMB_AtmosphericPressureUnits)
        Load_PressureAbsolute_Units(CMB_STPPressureUnits)

        'Temperature
        Load_Temperature_Units(CMB_STPTemperatureUnits)
    End Sub

    Private Sub OPT_AccerelerationType_Gravitational_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AccerelerationType_Gravitational.CheckedChanged
        'Option button used to tell Arrow to use Rotational Pressures(True) or Gravitational Pressures(False)

        LBL_Gravity.Text = "&Gravitational Acceleration (g's):"
        ' Only the labels change with the option; the value in TXT_Gravity is kept and is read in
        ' the newly chosen meaning.
        LBL_AccelerationComment.Text = "With the gravitational acceleration option, all junction elevations are vertical with respect to the direction of the gravity force."
    End Sub

    Private Sub OPT_AccerelerationType_Rotational_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AccerelerationType_Rotational.CheckedChanged
        'Option button used to tell Arrow to use Rotational Pressures(True) or Gravitational Pressures(False)
        LBL_Gravity.Text = "&Rotation Rate (rpm):"
        LBL_AccelerationComment.Text = "With the rotational option, all junction elevations are the radial distance with respect to the rotation centerline, and gravity effects are ignored."
    End Sub

    Private Sub cmData_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles cmData.ItemClicked
        Me.Cursor = Cursors.WaitCursor

        ' Each menu item passes its own selector (1, 3 or 0) to the current scenario's copy. An
        ' unmatched item copies nothing, but the panel still reloads below.
        Select Case e.ClickedItem.Name
            Case Me.mFluidData.Name : ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Arrow(1)
            Case Me.mSystemData.Name : ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Arrow(3)
            Case Me.mAllData.Name : ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Arrow(0)
        End Select

        ' The System Data and All Data copies go into the model's system data, so
        ' EnvironmentalPropData takes the environmental values from there. The panel then reloads
        ' from EnvironmentalPropData, replacing whatever is shown in the boxes.
        If e.ClickedItem IsNot Me.mFluidData Then EnvironmentalPropData.SystemProps.CopyMeFrom(ComponentData.SystemData, AnalysisSetup.Section.EnvironmentalProperties, True)
        Load_EnvironmentalProperties()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles all six boxes and re-checks every one of them on each change, so editing one box
    ''' also updates the icons on boxes whose limits depend on it.
    ''' </summary>
    Private Sub TXT_AtmosphericPressure_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TXT_AtmosphericPressure.TextChanged, TXT_Gravity.TextChanged, TXT_STPPressure.TextChanged, TXT_STPTemperature.TextChanged, TXT_Turbulent.TextChanged, TXT_Laminar.TextChanged
        If Not ValueOK(TXT_AtmosphericPressure.Text, 0, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_AtmosphericPressure, ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_AtmosphericPressure)
        End If

        If Not ValueOK(TXT_Gravity.Text, 0, False, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_Gravity, ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_Gravity)
        End If

        If Not ValueOK(TXT_STPTemperature.Text, Single.MinValue, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_STPTemperature, ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_STPTemperature)
        End If

        If Not ValueOK(TXT_STPPressure.Text, Single.MinValue, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_STPPressure, ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_STPPressure)
        End If

        ' The laminar limit depends on the turbulent box. If turbulent holds a valid integer,
        ' laminar is checked against it; for example, turbulent "4000" with laminar "5000" puts
        ' the icon on laminar.
        If ValueOK(TXT_Turbulent.Text, 0, False, Integer.MaxValue, True, CommonNumbers.ValidationDataType.Int) Then
            If Not ValueOK(TXT_Laminar.Text, 0, False, TXT_Turbulent.Text, False, CommonNumbers.ValidationDataType.Int) Then
                ShowControlUndefinedIcon(TXT_Laminar, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_Laminar)
            End If
            HideControlUndefinedIcon(TXT_Turbulent)
        Else
            ' When the turbulent text is invalid, laminar is checked only against
            ' Integer.MaxValue, and the icon goes on turbulent instead.
            If Not ValueOK(TXT_Laminar.Text, 0, False, Integer.MaxValue, True, CommonNumbers.ValidationDataType.Int) Then
                ShowControlUndefinedIcon(TXT_Laminar, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_Laminar)
            End If
            ShowControlUndefinedIcon(TXT_Turbulent, ArrowDirection.Right, Nothing, "")
        End If
    End Sub

End Class
