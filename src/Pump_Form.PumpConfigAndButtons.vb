' Handles the pump, compressor and fan configuration area of Pump_Form and the form's buttons: it
' fills the speed and impeller (or IGV angle) combos, works out the reference density for the
' current configuration, keeps one temporary raw curve data set per configuration, and opens,
' closes or moves the form to another object. SetCurrentConfigCombos fills the speed combo through
' LoadConfigCombos(0) and selects a speed. It then selects the matching impeller or IGV entry by
' rebuilding the same label text, so the label formats in both methods must agree. The
' mvarTempRawData arrays hold NumTempRawData slots, and slot 0 is not used. SetupConfigRawData
' fills these slots before BTN_PumpConfig_Click maps them to the new configuration numbers.
' LoadFlag is true while a custom junction is loading, and other handlers check it to ignore
' changes made during that load.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Numerics
Imports System.Web.UI.WebControls
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraTreeList
Imports EGIS.Projections
Imports MatLibArrow11
Imports RENVEVIA
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar.ViewInfo
Imports System.Windows.Forms
Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform


    ''' <summary>
    ''' Two modes, chosen by ComboType. In mode 0, the speed combo gets one entry for each distinct
    ''' speed label across configurations 1 to NumConfigs, each with value -1. In any other mode,
    ''' the impeller combo gets every configuration whose RPM equals the speed in the speed combo's
    ''' text, each with its configuration index as value. Example: configurations with RPM 1750,
    ''' 1750 and 3500 give two speed entries, and picking the 1750 entry adds impeller entries 1 and
    ''' 2.
    ''' </summary>
    Private Sub LoadConfigCombos(ByRef ComboType As Integer)
        ' Runtime errors are skipped only when EXE_Mode is set; otherwise they propagate as
        ' normal.
        If EXE_Mode = True Then On Error Resume Next

        'ComboType = 0 RPM
        '         1 Impeller
        Dim index As Integer
        Dim ConfigName As String
        Dim ExistsFlag As Boolean
        Dim ConfigIndex As Integer
        Dim RPM As Single

        If ComboType = 0 Then
            CMB_PumpConfig_RPM.BindStart()
            ' With no configurations, the combo still gets a single "Unspecified" entry, which is
            ' selected so the combo is never empty.
            If FormJctObj.JPump.NumConfigs = 0 Then
                With CMB_PumpConfig_RPM
                    .RENVEVIAListAdd("Unspecified", -1)
                    .BindEnd()
                    .SelectedIndex = 0
                End With
            Else
                With FormJctObj.JPump

                    For ConfigIndex = 1 To .NumConfigs
                        With .PumpConfig(ConfigIndex)
                            ' A compressor map or a fan labels its speed by the map type, and
                            ' anything else labels it in RPM; a negative RPM means the speed is
                            ' not specified.
                            If OPT_Type_CompressorMap.Checked = True OrElse
                                   FormJctObj.JPump.PumpCategory = PumpCategoryEnum.Fan Then
                                If .RPM < 0 Then
                                    ConfigName = "Unspecified Speed"
                                Else
                                    Select Case .CompressorMapType
                                        Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                                            ConfigName = .RPM & " Non-dimensional Speed"
                                        Case CompressorMapTypeEnum.TYPE_CORRECTED
                                            ConfigName = .RPM & " Corrected Speed"
                                    End Select
                                End If
                            Else
                                If .RPM < 0 Then
                                    ConfigName = "Unspecified RPM"
                                Else
                                    ConfigName = ToSTR(.RPM) & " RPM"
                                End If
                            End If
                        End With
                        ' Several configurations can share one speed, so a label already in the
                        ' list is skipped. With Option Compare Text, this string test ignores
                        ' case.
                        ExistsFlag = False
                        For index = 0 To CMB_PumpConfig_RPM.RENVEVIAList.Count - 1
                            If CMB_PumpConfig_RPM.RENVEVIAList(index).Name = ConfigName Then
                                ExistsFlag = True
                                Exit For
                            End If
                        Next index
                        If ExistsFlag = False Then
                            CMB_PumpConfig_RPM.RENVEVIAListAdd(ConfigName, -1)
                        End If
                    Next ConfigIndex
                End With
                CMB_PumpConfig_RPM.BindEnd()
            End If
        Else
            CMB_PumpConfig_Impeller.BindStart()
            If FormJctObj.JPump.NumConfigs = 0 Then
                With CMB_PumpConfig_Impeller
                    .RENVEVIAListAdd("Unspecified", -1)
                    .BindEnd()
                    .SelectedIndex = 0
                End With
            Else
                With FormJctObj.JPump
                    If OPT_Type_CompressorMap.Checked = True OrElse
                                  FormJctObj.JPump.PumpCategory = PumpCategoryEnum.Fan Then
                        ' The selected label is turned back into a number. The "unspecified" label
                        ' maps to -1, the same negative marker stored in configurations that have
                        ' no speed.
                        If CMB_PumpConfig_RPM.Text = "Unspecified Speed" Then
                            RPM = -1
                        Else
                            RPM = CSingle(CMB_PumpConfig_RPM.Text, False, False)
                        End If

                        For ConfigIndex = 1 To .NumConfigs
                            With .PumpConfig(ConfigIndex)

                                ' This is an exact Single comparison, so a configuration matches
                                ' only when its stored RPM equals the number parsed from the
                                ' label.
                                If .RPM = RPM Then
                                    If .IGV_Angle < 0 Then
                                        ConfigName = "Unspecified IGV Angle."
                                    Else
                                        ConfigName = ToSTR(.IGV_Angle)
                                    End If
                                    ' The configuration index is kept as the item's value, so a
                                    ' selection leads straight back to its configuration.
                                    CMB_PumpConfig_Impeller.RENVEVIAListAdd(ConfigName, ConfigIndex)
                                End If
                            End With
                        Next ConfigIndex
                    Else
                        If CMB_PumpConfig_RPM.Text = "Unspecified RPM" Then
                            RPM = -1
                        Else
                            RPM = CSingle(CMB_PumpConfig_RPM.Text, False, False)
                        End If

                        For ConfigIndex = 1 To .NumConfigs
                            With .PumpConfig(ConfigIndex)

                                If .RPM = RPM Then
                                    ' SetCurrentConfigCombos builds this label using UnitsExist
                                    ' rather than the "None" test. Both tests must produce the
                                    ' same text, or the later lookup by label finds nothing.
                                    If .ImpellerDia < 0 Or .ImpellerDiaUnits = "None" Then
                                        ConfigName = "Unspecified Dia."
                                    Else
                                        ConfigName = ToSTR(.ImpellerDia) & " " & GetCustomDisplayUnit(UnitTypeEnum.UNITS_Length, .ImpellerDiaUnits.Trim)
                                    End If
                                    CMB_PumpConfig_Impeller.RENVEVIAListAdd(ConfigName, ConfigIndex)
                                End If
                            End With
                        Next ConfigIndex
                    End If
                End With
                CMB_PumpConfig_Impeller.BindEnd()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the config combos only when there is a real choice: more than one configuration, or a
    ''' single one with a positive RPM. Then, for the selected configuration, it computes
    ''' CurveRefDensitySolver in lbm/ft3, refreshes the best efficiency point and shows the end of
    ''' the curve.
    ''' </summary>
    Private Sub LoadCurrentConfig()
        If EXE_Mode Then On Error Resume Next
        Dim PipeIndex As Integer

        With FormJctObj.JPump

            If .NumConfigs <= 0 Then
                ShowConfigCombos(False)
            Else '.NumConfigs > 0
                If (.NumConfigs = 1) And (.PumpConfig(1).RPM <= 0) Then
                    ShowConfigCombos(False)
                Else
                    ShowConfigCombos(True)
                End If
            End If

            ' The steps below need a selected configuration; a CurrentConfig of 0 means none is
            ' selected.
            If .NumConfigs = 0 Or .CurrentConfig = 0 Then Exit Sub

            ' Each density step below overwrites the one before, so the last step that applies
            ' wins. The order is system density, then the upstream pipe's fluid, then
            ' RefDensityType. Without a parent junction, the value is fixed at 62.375, the same
            ' value the WaterAtSTP case uses.
            If .ParentJctIndex <> 0 Then
                If UnitsExist(SystemData.DensityUnits) Then
                    ' Every branch converts to lbm/ft3, so CurveRefDensitySolver always holds the
                    ' same unit.
                    FormJctObj.CurveRefDensitySolver = SystemData.Density * Convert_To_lbm_ft3(SystemData.DensityUnits)
                Else
                    FormJctObj.CurveRefDensitySolver = 62.375
                End If

                Select Case (SystemData.VariableProperties)
                    Case VariablePropertyEnum.VariableProperty_None  ' Do nothing

                    Case VariablePropertyEnum.VariableProperty_FluidCurve ' Use upstream pipe
                        ' Math.Abs lets a negative parent index reach the same junction. A
                        ' PipeIndex of 0 means there is no pipe, and the system density is kept.
                        PipeIndex = JctObj(Math.Abs(.ParentJctIndex)).PipeIndex(1)
                        If PipeIndex <> 0 Then
                            With PipeObj(PipeIndex)
                                ' The pipe's fluid density replaces the system value only when its
                                ' units are known and ConstantDensity is 0.
                                If UnitsExist(.FluidDensityUnits) And SystemData.ConstantDensity = 0 Then FormJctObj.CurveRefDensitySolver = .FluidDensity * Convert_To_lbm_ft3(.FluidDensityUnits)
                            End With
                        End If


                End Select

                ' NoCorrection, and UserSpecified without known units, keep the density worked out
                ' above.
                Select Case .RefDensityType
                    Case refdensityEnum.NoCorrection

                    Case refdensityEnum.WaterAtSTP
                        FormJctObj.CurveRefDensitySolver = 62.375

                    Case refdensityEnum.UserSpecified
                        If UnitsExist(.RefDensityUserUnits) Then
                            FormJctObj.CurveRefDensitySolver = .RefDensityUserValue * Convert_To_lbm_ft3(.RefDensityUserUnits)
                        Else
                        End If


                End Select
            Else
                FormJctObj.CurveRefDensitySolver = 62.375
            End If

            ' This must come after the density steps, because UpdateBEP receives the density just
            ' computed.
            .UpdateBEP(.CurrentConfig, 0#, FormJctObj.CurveRefDensitySolver, 0)

            With .PumpConfig(.CurrentConfig)
                ' A RunoutFlowType of 1 shows mass flow units; any other value shows volumetric
                ' flow. With a runout flow, both maximum axis boxes are set to it and locked;
                ' without one, they stay editable.
                If UnitsExist(.RunoutFlowUnits) Then
                    LBL_EndofCurve.Text = "End of Curve:" & vbCrLf & ToSTR(.RunoutFlow) & " " & GetCustomDisplayUnit(If(.RunoutFlowType = 1, UnitTypeEnum.UNITS_Mass_RateLbm, UnitTypeEnum.UNITS_Volume_Rate), .RunoutFlowUnits)
                    TXT_MaxAxisValue_Pump.Text = ToSTR(.RunoutFlow)
                    EnableTextBox(TXT_MaxAxisValue_Pump, False, False, False)
                    TXT_MaxAxisValue_NPSHR.Text = ToSTR(.RunoutFlow)
                    EnableTextBox(TXT_MaxAxisValue_NPSHR, False, False, False)
                Else
                    LBL_EndofCurve.Text = "End of Curve:" & vbCrLf & "None"
                    EnableTextBox(TXT_MaxAxisValue_Pump, True, False, False)
                    EnableTextBox(TXT_MaxAxisValue_NPSHR, True, False, False)
                End If
                LBL_ConfigName.Text = .ConfigName
                UpdatePumpCurveGraph(0)
            End With
        End With
    End Sub
    ''' <summary>
    ''' Syncs the two config combos with CurrentConfig. With no current configuration, the first
    ''' speed is selected, and the combos show only if there are several configurations. Otherwise
    ''' the current configuration's speed label is rebuilt exactly as LoadConfigCombos builds it,
    ''' that entry is selected, and then the impeller or IGV entry is chosen by its label.
    ''' </summary>
    Private Sub SetCurrentConfigCombos()
        If EXE_Mode = True Then On Error Resume Next
        Dim DummyFlag As Boolean
        Dim ConfigName As String
        Dim ComboIndex As Integer
        Dim ConfigType As Integer

        If FormJctObj.JPump.NumConfigs = 0 Then
            ShowConfigCombos(False)
        ElseIf FormJctObj.JPump.CurrentConfig = 0 Then
            ConfigType = 0 'RPM
            LoadConfigCombos(ConfigType)
            CMB_PumpConfig_RPM.SelectedIndex = 0
            If FormJctObj.JPump.NumConfigs > 1 Then
                ShowConfigCombos(True)
            Else
                ShowConfigCombos(False)
            End If
        Else
            With FormJctObj.JPump
                With .PumpConfig(.CurrentConfig)
                    ConfigType = 0 'RPM
                    LoadConfigCombos(ConfigType)

                    If OPT_Type_CompressorMap.Checked = True OrElse
                                     FormJctObj.JPump.PumpCategory = PumpCategoryEnum.Fan Then
                        If .RPM < 0 Then
                            ConfigName = "Unspecified Speed"
                        Else
                            Select Case .CompressorMapType
                                Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                                    ConfigName = .RPM & " Non-dimensional Speed"
                                Case CompressorMapTypeEnum.TYPE_CORRECTED
                                    ConfigName = .RPM & " Corrected Speed"
                            End Select
                        End If
                    Else
                        If .RPM < 0 Then
                            ConfigName = "Unspecified RPM"
                        Else
                            ConfigName = ToSTR(.RPM) & " RPM"
                        End If
                    End If
                    ComboIndex = Find_ComboBox_ListIndex(CMB_PumpConfig_RPM, ConfigName, False, False)
                    ' Setting SelectedIndex to the value it already has does not raise
                    ' SelectedIndexChanged. The handler is therefore called directly in that case,
                    ' so it runs either way before the impeller entry is chosen.
                    If CMB_PumpConfig_RPM.SelectedIndex = ComboIndex Then
                        CMB_PumpConfig_RPM_SelectedIndexChanged(CMB_PumpConfig_RPM, New System.EventArgs())
                    Else
                        CMB_PumpConfig_RPM.SelectedIndex = ComboIndex
                    End If
                    If OPT_Type_CompressorMap.Checked = True OrElse
                                      FormJctObj.JPump.PumpCategory = PumpCategoryEnum.Fan Then
                        If .IGV_Angle < 0 Then
                            ConfigName = "Unspecified IGV Angle."
                        Else
                            ConfigName = ToSTR(.IGV_Angle)
                        End If
                    Else
                        If .ImpellerDia < 0 Or UnitsExist(.ImpellerDiaUnits) = False Then
                            ConfigName = "Unspecified Dia."
                        Else
                            ConfigName = ToSTR(.ImpellerDia) & " " & GetCustomDisplayUnit(UnitTypeEnum.UNITS_Length, .ImpellerDiaUnits.Trim)
                        End If
                    End If
                    ' The impeller list depends on the selected speed, so this selection must
                    ' follow the speed selection above.
                    DummyFlag = Change_ComboBox_ListIndex(CMB_PumpConfig_Impeller, ConfigName, False, False, False)
                End With
            End With
        End If
    End Sub
    ''' <summary>
    ''' If no pump list is selected or optimisation is off, the combo gets the whole compressor
    ''' custom library. Otherwise, when automated sizing is used, it holds only the pumps in the
    ''' selected list, each with its custom component index as value. The previous selection is
    ''' restored if it is still present; if not, a warning is shown and the first entry is selected.
    ''' </summary>
    Private Sub LoadCustomJcts()
        If EXE_Mode = True Then On Error Resume Next
        Dim CurSelection As String
        Dim OptionIndex As Integer
        Dim PumpListIndex As Integer
        Dim Retval As Integer
        Dim Message As String
        Dim PumpIndex As Integer
        ' The selected tab is saved here and restored after the combo is rebuilt.
        OptionIndex = TAB_Specs.SelectedIndex
        If LST_PumpList.SelectedIndex = -1 Or OPT_Optimize_Optimize.Checked = False Then
            LoadCustomData(CMB_CustomList, ComponentTypeEnum.DB_Compressor)
            SetCustomCombo(Me)
        Else
            If IsAutomatedSizingUsedAny Then
                ' SettingOptimizationList stays true while the list is rebuilt and is reset at the
                ' end, including when automated sizing is not used.
                SettingOptimizationList = True
                CurSelection = CMB_CustomList.Text
                CMB_CustomList.BindStart()
                PumpListIndex = GetPumpListIndex(LST_PumpList.Text)

                With PumpLists(PumpListIndex)

                    For PumpIndex = 1 To .NumPumpsInList
                        CMB_CustomList.RENVEVIAListAdd(.PumpName(PumpIndex), GetCustomCompIndex(.PumpName(PumpIndex)))
                    Next PumpIndex
                End With
                CMB_CustomList.BindEnd()

                If EmptyString(CurSelection) = False Then
                    Retval = Change_ComboBox_ListIndex(CMB_CustomList, CurSelection, False, False, False)
                    ' A return of 0 means the previous name is not in the new list. The warning
                    ' repeats that name, indented by two spaces.
                    If Retval = 0 Then
                        Message = "The current custom junction is not included in the compressor/fan list selected."
                        Message = Message & vbCrLf & Space(2) & CurSelection
                        ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                        CMB_CustomList.SelectedIndex = 0
                    End If
                Else
                    CMB_CustomList.SelectedIndex = 0
                End If
            End If
            TAB_Specs.SelectedIndex = OptionIndex
            SettingOptimizationList = False
        End If
    End Sub
    ''' <summary>
    ''' A negative coordinate centres the form instead. Because BoundsSpecified.Location is given,
    ''' the zero width and height are ignored and the form's size is kept.
    ''' </summary>
    Public Sub PositionForm(ByRef FormPositionLeft As Single, ByRef FormPositionTop As Single)
        If FormPositionLeft < 0 Or FormPositionTop < 0 Then
            CenterForm(Me)
        Else
            Me.SetBounds(FormPositionLeft, FormPositionTop, 0, 0, BoundsSpecified.Location)
        End If
    End Sub
    ''' <summary>
    ''' Makes one temporary raw data slot for each configuration. Slot i starts mapped to
    ''' configuration i, gets a new data set with two Y groups, and takes that configuration's file
    ''' name. If RawDataManager knows the file (index above 0), its data is parsed into the slot,
    ''' the manager index is kept, and a reference for this junction and scenario is added.
    ''' </summary>
    Private Sub SetupConfigRawData()
        If EXE_Mode = True Then On Error Resume Next
        Dim RawIndex As Integer
        Dim RecordString As String
        Dim tempLong As Integer
        Dim RawDataSetConfigIndex As Integer
        ' BTN_PumpConfig_Click treats a NumTempRawData of 0 as a sign that this setup has not run
        ' yet.
        NumTempRawData = FormJctObj.JPump.NumConfigs

        ReDim mvarTempRawDataObj(NumTempRawData)
        ReDim mvarRawDataConfigIndex(NumTempRawData)
        ReDim mvarRawDataFileName(NumTempRawData)
        ReDim mvarTempRawDataOverwrite(NumTempRawData)
        For RawDataSetConfigIndex = 1 To NumTempRawData
            mvarTempRawDataObj(RawDataSetConfigIndex) = New RawDataSet
            mvarTempRawDataObj(RawDataSetConfigIndex).ResetNumYGroups(2)
            mvarRawDataConfigIndex(RawDataSetConfigIndex) = RawDataSetConfigIndex
            mvarRawDataFileName(RawDataSetConfigIndex) = FormJctObj.JPump.PumpConfig(RawDataSetConfigIndex).RawDataFileName

            If EmptyString(mvarRawDataFileName(RawDataSetConfigIndex)) = False Then
                tempLong = ComponentData.RawDataManager.GetDataSetIndex(mvarRawDataFileName(RawDataSetConfigIndex))

                If tempLong > 0 Then
                    RecordString = ComponentData.RawDataManager(tempLong).BuildDataSetData(True)

                    'Load Raw Data
                    RawIndex = 1

                    With mvarTempRawDataObj(RawDataSetConfigIndex)
                        .ParseDataSetData(RecordString, RawIndex, True)
                        .TempObjIndex = tempLong
                        .AddRefObj(FormJctObj.JctIndex, ScenarioMgr.CurrentNumber, CType(SupportedConfigurationEnum.CONFIG_Jct, Integer))
                    End With
                End If
            Else
                ' An empty file name calls ClearConfigs only when it belongs to the current
                ' configuration. Any other configuration keeps an empty data set.
                If RawDataSetConfigIndex = FormJctObj.JPump.CurrentConfig Then
                    FormJctObj.JPump.ClearConfigs()
                End If
            End If
        Next RawDataSetConfigIndex
    End Sub
    ''' <summary>
    ''' With no configurations, a compressor map forces stagnation pressure and disables static.
    ''' Otherwise the curve data's PressureType decides: Static checks static and disables
    ''' stagnation, and Unspecified checks stagnation and disables static. Stagnation only enables
    ''' the stagnation option and leaves the static option as it is.
    ''' </summary>
    Private Sub SetStagnationEnabled()

        If FormJctObj.JPump.NumConfigs < 1 Then
            If OPT_Type_CompressorMap.Checked = True Then
                OPT_Stagnation_Static.Enabled = False
                OPT_Stagnation_Stagnation.Checked = True
            Else
                OPT_Stagnation_Static.Enabled = True
            End If
            Exit Sub
        End If
        Select Case (FormJctObj.JPump.PressureType)
            Case PressureTypeEnum.Stagnation
                OPT_Stagnation_Stagnation.Enabled = True
            Case PressureTypeEnum.Static
                OPT_Stagnation_Static.Checked = True
                OPT_Stagnation_Stagnation.Enabled = False
            Case PressureTypeEnum.Unspecified
                OPT_Stagnation_Stagnation.Enabled = True
                OPT_Stagnation_Stagnation.Checked = True
                OPT_Stagnation_Static.Enabled = False
        End Select
    End Sub

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        ' The icon size controls are enabled only when the default size is unchecked.
        LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled
        If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Try
                ' Unchecking loads the workspace's default icon size. If that fails, the current
                ' selection is kept.
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        ' Callers can read Cancelled as well as DialogResult to tell that the form was cancelled.
        Cancelled = True
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
        TXT_Notes.Text = ""
        ' Refreshes the notes tab to match the now empty text.
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub
    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub
    Private Sub BTN_SizingSummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SizingSummary.Click
        Dim JctCostForm As CodeBase.CostSummary_Form
        JctCostForm = New CodeBase.CostSummary_Form
        JctCostForm.ShowDialog(Me)
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Pump_Compressor_Fan_Specifications_Window).OpenHelpFile()
    End Sub
    ''' <summary>
    ''' Calls UnloadJctData first; if it fails, pending jump targets are cleared and the form stays
    ''' open. If no target is preset, the jump dialog is shown; otherwise the preset pipe or
    ''' junction becomes the target. A junction of the same type is reloaded in this form, which
    ''' stays open. A different junction type or a pipe is stored as the target, and the form closes
    ''' with OK.
    ''' </summary>
    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
        Dim JumpForm As CodeBase.FindWkspcObjects_Form
        Dim lastjct As Integer
        JumpForm = New CodeBase.FindWkspcObjects_Form
        If EXE_Mode = True Then On Error Resume Next
        If UnloadJctData() = False Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If

        lastjct = CurrentJctIndex
        If (JumpToPipeIndex = 0) And (JumpToJctIndex = 0) Then
            JumpForm.ShowJump(Me)
            JumpForm.ShowDialog(Me)
        ElseIf JumpToPipeIndex > 0 Then
            JumpForm.JumpToPipeIndex = JumpToPipeIndex
            JumpForm.JumpToJctIndex = 0
        ElseIf JumpToJctIndex > 0 Then
            JumpForm.JumpToPipeIndex = 0
            JumpForm.JumpToJctIndex = JumpToJctIndex
        End If
        ' When a target is preset, the dialog is never shown, so this test rests only on whether
        ' the target is the junction already open.
        If JumpForm.DialogResult = System.Windows.Forms.DialogResult.Cancel Or JumpForm.JumpToJctIndex = lastjct Then
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
        Else
            If JumpForm.JumpToJctIndex > 0 Then 'New JctIndex
                If JctObj(JumpForm.JumpToJctIndex).JctType = JctObj(lastjct).JctType Then
                    ' These run before CurrentJctIndex changes; New_JctLoad then loads the newly
                    ' chosen junction into this same form.
                    SetFormObj()
                    SetupConfigRawData()
                    CurrentJctIndex = JumpForm.JumpToJctIndex
                    FORMInput.JumpToJctIndex = CurrentJctIndex
                    SelectObjectGraphics(CurrentJctIndex, False)
                    New_JctLoad()
                    JumpToPipeIndex = 0
                    JumpToJctIndex = 0
                    Exit Sub ' return to modal form.
                Else 'exit form, 
                    JumpToJctIndex = JumpForm.JumpToJctIndex
                    JumpToPipeIndex = JumpForm.JumpToPipeIndex
                    FORMInput.JumpToJctIndex = JumpToJctIndex
                    SelectObjectGraphics(JumpToJctIndex, False)
                    DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else
                JumpToJctIndex = JumpForm.JumpToJctIndex
                JumpToPipeIndex = JumpForm.JumpToPipeIndex
                FORMInput.JumpToPipeIndex = JumpToPipeIndex
                ' The pipe index is passed negated, which selects the pipe rather than a junction
                ' with that number.
                SelectObjectGraphics(-JumpToPipeIndex, False)
                DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_Mode = True Then On Error Resume Next

        ' If UnloadJctData fails, the form stays open so the input can be corrected.
        If UnloadJctData() = False Then Exit Sub
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the curve fit dialog for the type shown on the form. On OK, it copies the data back
    ''' and remaps the temporary raw data slots to the new configuration numbers. Example: the
    ''' original configurations are 1 and 2, and the user deletes 1 and adds one. Slot 1 is marked
    ''' -1; dialog configuration 1 (originally 2) reuses slot 2, now mapped to 1; dialog
    ''' configuration 2 is new and gets a new slot 3 mapped to 2.
    ''' </summary>
    Private Sub BTN_PumpConfig_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PumpConfig.Click
        If EXE_Mode = True Then On Error Resume Next
        Dim Index As Integer
        Dim RetVal As System.Windows.Forms.DialogResult
        Dim NewIndex As Integer
        Dim RawDataSetConfigIndex As Integer
        Dim PumpCurveForm As CodeBase.CurveFit_Form

        ButtonFlash(False)
        ' Builds the slots only on first use, so edits from an earlier visit are kept.
        If NumTempRawData = 0 Then SetupConfigRawData()
        PumpCurveForm = New CodeBase.CurveFit_Form
        If OPT_Category_Centrifugal.Checked = True Then
            If OPT_Type_CompressorMap.Checked = True Then
                PumpCurveForm.PumpCompType = CurveFit_Form.pumpcomptypeEnum.pumpcomptypeCompressorMap
            Else
                PumpCurveForm.PumpCompType = CurveFit_Form.pumpcomptypeEnum.pumpcomptypeCompressor
            End If
        Else
            PumpCurveForm.PumpCompType = CurveFit_Form.pumpcomptypeEnum.pumpcomptypeFan
        End If
        PumpCurveForm.ShowPumpData(FormJctObj, Me)
        RetVal = PumpCurveForm.ShowDialog(Me)
        Me.BringToFront()
        If RetVal <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        PumpCurveForm.XferPumpDataFromForm(FormJctObj)

        For Index = 1 To NumTempRawData
            If mvarRawDataConfigIndex(Index) > 0 Then
                ' A configuration that received no new number was deleted, and its slot is marked
                ' -1.
                If PumpCurveForm.NewConfigNumber(mvarRawDataConfigIndex(Index)) = 0 Then
                    mvarRawDataConfigIndex(Index) = -1
                End If
            End If
        Next Index
        For Index = 1 To PumpCurveForm.NumConfigs
            If PumpCurveForm.OrigainalConfigIndex(Index) > 0 Then
                NewIndex = 0
                For RawDataSetConfigIndex = 1 To NumTempRawData
                    If mvarRawDataConfigIndex(RawDataSetConfigIndex) = PumpCurveForm.OrigainalConfigIndex(Index) Then
                        NewIndex = RawDataSetConfigIndex
                        Exit For
                    End If
                Next RawDataSetConfigIndex
                If NewIndex > 0 Then
                    mvarTempRawDataObj(NewIndex) = Nothing
                End If
            Else
                ' A configuration that did not exist before gets a new slot at the end. Its file
                ' name starts as "None".
                NumTempRawData = NumTempRawData + 1
                ReDim Preserve mvarTempRawDataObj(NumTempRawData)
                ReDim Preserve mvarRawDataConfigIndex(NumTempRawData)
                ReDim Preserve mvarRawDataFileName(NumTempRawData)
                ReDim Preserve mvarTempRawDataOverwrite(NumTempRawData)
                NewIndex = NumTempRawData
                mvarRawDataFileName(NumTempRawData) = "None"
            End If

            ' The slot now holds the dialog's data set for this configuration, mapped to the
            ' configuration's new number.
            mvarTempRawDataObj(NewIndex) = PumpCurveForm(Index)
            mvarRawDataConfigIndex(NewIndex) = Index
        Next Index
        ' A single configuration is selected automatically.
        If FormJctObj.JPump.NumConfigs = 1 Then
            FormJctObj.JPump.CurrentConfig = 1
        End If
        SetCurrentConfigCombos()
        PumpCurveForm.Close()
        SetStagnationEnabled()

        ' With no configuration selected, the graphs are cleared so they don't show an old curve.
        If FormJctObj.JPump.CurrentConfig = 0 Then
            ' NO Curve fit.
            GRA_Curve.Series.Clear()
            GRA_Efficiency.Series.Clear()
            GRA_NPSHR.Series.Clear()
        End If
        TAB_Curve.SelectedTab = TAB_Curve_PumpGraph
    End Sub
    Private Sub CHK_ViscosityCorrection_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ViscosityCorrection.CheckStateChanged


    End Sub
    Private Sub CMB_ControlSetpointUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The grid headers show the units, so they are rebuilt when the units change.
        LoadTransientGridHeaders()
    End Sub
    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        If EXE_Mode = True Then On Error Resume Next
        Dim Message As String
        Dim CustIndex As Integer

        ' The help entry opens the help file, then reloads the list with LoadFlag set. The
        ' reload's own change events then leave at the LoadFlag check below.
        If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
            HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
            LoadFlag = True
            LoadCustomData(CMB_CustomList, ComponentTypeEnum.DB_Compressor)
            LoadFlag = False
            Exit Sub
        ElseIf CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
            Exit Sub
        ElseIf LoadFlag = True Then
            Exit Sub
        End If

        LoadFlag = True
        CustIndex = GetCustomCompIndex(CMB_CustomList.Text)
        ' An index of 0 or less means the name is not in the user library. LoadFlag is reset so
        ' later selections are handled.
        If CustIndex <= 0 Then
            Message = "Could not find specified custom junction type in user library."

            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            LoadFlag = False
            Exit Sub
        End If
        ' LoadFlag is still true here, so changes raised while the custom data loads are ignored
        ' by these handlers.
        LoadDataFromCustomObj(CustIndex)
    End Sub
    Private Sub CMB_FlowPressureUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        'UPGRADE_ISSUE: ComboBox event CMB_FlowPressureUnits.SelectedIndexChanged was not upgraded. More Information: "ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A""'
        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)
    End Sub
    Private Sub CMB_SameAs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Every key press is discarded, so the combo cannot be changed by typing.
        e.Handled = True
    End Sub

End Class
