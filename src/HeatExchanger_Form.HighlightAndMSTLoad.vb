' Handles the heat exchanger form's keyboard shortcuts and fills its material, size, type and
' friction controls from stored component data. F2 flips the shared highlight flag and repaints
' input fields either with the highlight color or with plain window colors, choosing which fields
' to mark from the loss, base area, transient start, heat exchanger type and overall-U options. F5
' picks a junction through FindNextJct and runs the jump button handler, and F1 runs the help
' handler. SetupFormBeforeLoad binds and resets form state before tabs and grids are built, and
' LoadMSTandFrictionData fills the tube combos from a HeatExchanger object, then picks a friction
' source and shows the stored friction value only when no database entry was selected. Because of
' Option Compare Text, string comparisons here such as "(User Specified)" ignore case.
Option Compare Text

Imports System.Runtime.InteropServices 'DLL Support
Imports System.Math 'System.Math.Abs(Double) Returns the Absolute Value of a Double Number.
Imports CodeBase.GlobalDeclarations
Imports CodeBase.CommonControls
Imports CodeBase.Junction_Mod
Imports CodeBase.ComponentData
Imports CodeBase.CommonStrings
Imports CodeBase.Units_Mod

Partial Friend Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Holds the raw data file name for this form; SetupFormBeforeLoad resets it to "None" each
    ''' time the form is prepared.
    ''' </summary>
    Friend RawDataFileName As String

#Region "Windows Form Designer generated code "
#End Region


    '*********************************************************************
    'Name:    HexForm_KeyDown()
    '
    'Abstract: When F2 is pressed the highlighting "switch" for invalid data
    '          is set to its opposite state, and any invalid input data is highlighted when
    '          the switch is on.
    '          When the switch is turned on or off the form is refreshed to show changes.
    '
    'History:  Written
    '*********************************************************************
    Private Sub HexForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 keeps only the modifier bits, so Shift gives 1, Control
        ' gives 2, Control+Shift gives 3 and Alt gives 4; the F5 branch below relies on these
        ' values.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        Dim InValid As System.Drawing.Color
        Dim Valid As System.Drawing.Color

        ' Only in EXE_Mode do runtime errors in this handler get skipped so the form keeps
        ' working; otherwise they propagate.
        If EXE_Mode Then On Error Resume Next

        '- If F2 is pressed
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            ' HighlightOn is a shared flag, so flipping it here affects every form that reads it.
            HighlightOn = Not HighlightOn 'Toggle between 0 and -1

            '- Bring form to same state as other forms
            If HighlightOn <> ParameterData.Highlight Then GlobalDeclarations.FORMMDI.MNU_OptionsHighlight(True)
            '- Turn ON, Highlight Specific Potentially Invalid Fields
            If HighlightOn = True Then
                ' With highlighting on, both colors start as the highlight color, so any field set
                ' to Valid in this pass is also highlighted unless Valid is reset later.
                InValid = GetHighlightColor()
                Valid = InValid
                Dim baseAreaIdx As Integer


                ' A K-constant loss needs a value from the user, so its text box is marked.
                If OPT_Loss_KConstant.Checked Then
                    TXT_Loss.BackColor = InValid
                End If

                ' The base area field is marked only when the selected base area type asks the
                ' user to supply the area, either total or per tube.
                baseAreaIdx = CMB_BaseAreaType.RENVEVIAListSelectedValue()
                If baseAreaIdx = BaseAreaType.UserSpecified Or baseAreaIdx = BaseAreaType.UserSpecifiedPerTube Then TXT_UserBaseArea.BackColor = InValid
                ' Any transient start option other than none needs a first event value; the two
                ' dual options also need a second one, checked next.
                If (OPT_StartTransient_Single.Checked = True) Or (OPT_StartTransient_DualCyclic.Checked = True) Or (OPT_StartTransient_DualSequential.Checked = True) Then
                    TXT_EventValue_FirstEvent.BackColor = InValid
                End If
                If (OPT_StartTransient_DualCyclic.Checked = True) Or (OPT_StartTransient_DualSequential.Checked = True) Then
                    TXT_EventValue_SecondEvent.BackColor = InValid
                End If
            Else
                ' Turning highlighting off restores the normal colors: Window for editable fields
                ' and Control for read-only ones.
                InValid = System.Drawing.SystemColors.Window
                Valid = System.Drawing.SystemColors.Control

                TXT_BaseArea.BackColor = Valid
                TXT_Loss.BackColor = InValid
                ' The user base area box keeps the editable look only while it is enabled, so a
                ' disabled box stays grey after highlighting is removed.
                With TXT_UserBaseArea
                    If .Enabled Then
                        .BackColor = InValid
                    Else
                        .BackColor = Valid
                    End If
                End With
                TXT_EventValue_FirstEvent.BackColor = InValid
                TXT_EventValue_SecondEvent.BackColor = InValid
            End If


            ' Thermal fields are only repainted when heat transfer is modeled; in that case Valid
            ' is forced back to Control so non-required fields show grey whether highlighting is
            ' on or off.
            If Output_Mod.IsHeatTransferModeled() Then

                Valid = System.Drawing.SystemColors.Control
                ' Each heat exchanger type marks only the inputs it needs: a constant heat input
                ' marks the heat flow, the controlled temperature and enthalpy rise types mark the
                ' outlet temperature, and the variable heat input type marks none of these fields.
                Select Case CMB_HeatExchangerType.SelectedItem.Value
                    Case HexEnum.HexHeatInConstant    ' fixed heat input
                        TXT_Thermal_HeatFlowIn.BackColor = Valid
                        TXT_Thermal_HeatFlowIn.BackColor = InValid
                        TXT_Thermal_HeatTransferArea.BackColor = Valid
                        TXT_ConstantOverallU.BackColor = Valid
                        TXT_Thermal_FlowRate.BackColor = Valid
                        TXT_Thermal_SpecificHeat.BackColor = Valid
                        TXT_Thermal_InletTemperature.BackColor = Valid
                        TXT_Thermal_ControlledOutletTemperature.BackColor = Valid
                        TXT_ConductionCoefficient.BackColor = Valid
                        TXT_MetalThickness.BackColor = Valid
                        TXT_RefConvectionCoefficient.BackColor = Valid
                        TXT_RefMassFlow.BackColor = Valid
                        TXT_RefDynamicViscosity.BackColor = Valid
                        TXT_ReynoldsRatioExponent.BackColor = Valid
                        TXT_SecondaryConvectionCoeff.BackColor = Valid
                        ' don't optionally edit wet/dry or density
                    Case HexEnum.HexControlledDischargeTempStatic, HexEnum.HexControlledDischargeTempStag, HexEnum.HexTemperatureStagRise, HexEnum.HexEnthalpyStagRise
                        ' controlled discharge temperature
                        TXT_Thermal_HeatFlowIn.BackColor = Valid
                        TXT_Thermal_HeatTransferArea.BackColor = Valid
                        TXT_ConstantOverallU.BackColor = Valid
                        TXT_Thermal_FlowRate.BackColor = Valid
                        TXT_Thermal_SpecificHeat.BackColor = Valid
                        TXT_Thermal_InletTemperature.BackColor = Valid
                        TXT_Thermal_ControlledOutletTemperature.BackColor = Valid
                        TXT_Thermal_ControlledOutletTemperature.BackColor = InValid
                        TXT_ConductionCoefficient.BackColor = Valid
                        TXT_MetalThickness.BackColor = Valid
                        TXT_RefConvectionCoefficient.BackColor = Valid
                        TXT_RefMassFlow.BackColor = Valid
                        TXT_RefDynamicViscosity.BackColor = Valid
                        TXT_ReynoldsRatioExponent.BackColor = Valid
                        TXT_SecondaryConvectionCoeff.BackColor = Valid
                        ' don't optionally edit wet/dry or density
                    Case HexEnum.HexHeatInVariable    ' fixed heat input VS flow
                        TXT_Thermal_HeatFlowIn.BackColor = Valid
                        TXT_Thermal_HeatTransferArea.BackColor = Valid
                        TXT_ConstantOverallU.BackColor = Valid
                        TXT_Thermal_FlowRate.BackColor = Valid
                        TXT_Thermal_SpecificHeat.BackColor = Valid
                        TXT_Thermal_InletTemperature.BackColor = Valid
                        TXT_Thermal_ControlledOutletTemperature.BackColor = Valid
                        TXT_ConductionCoefficient.BackColor = Valid
                        TXT_MetalThickness.BackColor = Valid
                        TXT_RefConvectionCoefficient.BackColor = Valid
                        TXT_RefMassFlow.BackColor = Valid
                        TXT_RefDynamicViscosity.BackColor = Valid
                        TXT_ReynoldsRatioExponent.BackColor = Valid
                        TXT_SecondaryConvectionCoeff.BackColor = Valid
                        ' don't optionally edit wet/dry or density
                    Case HexEnum.HexParallelFlow To HexEnum.HexShellOnePassTubeTwoPass, HexEnum.HexShellTwoPassTubeFourPass
                        ' Net effect for the exchanger geometry types: area, flow rate, specific
                        ' heat and inlet temperature end up marked, while heat flow and outlet
                        ' temperature are set back to Valid two lines later.
                        TXT_Thermal_HeatFlowIn.BackColor = InValid
                        TXT_Thermal_HeatTransferArea.BackColor = InValid
                        TXT_Thermal_FlowRate.BackColor = InValid
                        TXT_Thermal_SpecificHeat.BackColor = InValid
                        TXT_Thermal_InletTemperature.BackColor = InValid
                        TXT_Thermal_ControlledOutletTemperature.BackColor = InValid
                        TXT_Thermal_HeatFlowIn.BackColor = Valid
                        TXT_Thermal_ControlledOutletTemperature.BackColor = Valid

                        ' constant or estimated U
                        Select Case True
                            ' Select Case True runs the first checked option only; a constant U
                            ' marks just that one value, a flow-varying U marks nothing, and an
                            ' estimated U marks all the coefficient and tube inputs used to
                            ' compute it.
                            Case OPT_ConstantOverallU.Checked
                                TXT_ConstantOverallU.BackColor = InValid
                                TXT_ConductionCoefficient.BackColor = Valid
                                TXT_MetalThickness.BackColor = Valid
                                TXT_RefConvectionCoefficient.BackColor = Valid
                                TXT_RefMassFlow.BackColor = Valid
                                TXT_RefDynamicViscosity.BackColor = Valid
                                TXT_ReynoldsRatioExponent.BackColor = Valid
                                TXT_SecondaryConvectionCoeff.BackColor = Valid

                            Case OPT_VariableWithFlowOverallU.Checked
                                TXT_ConstantOverallU.BackColor = Valid
                                TXT_ConductionCoefficient.BackColor = Valid
                                TXT_MetalThickness.BackColor = Valid
                                TXT_RefConvectionCoefficient.BackColor = Valid
                                TXT_RefMassFlow.BackColor = Valid
                                TXT_RefDynamicViscosity.BackColor = Valid
                                TXT_ReynoldsRatioExponent.BackColor = Valid
                                TXT_SecondaryConvectionCoeff.BackColor = Valid

                            Case OPT_EstimatedOverallU.Checked
                                TXT_ConstantOverallU.BackColor = Valid
                                TXT_ConductionCoefficient.BackColor = InValid
                                TXT_MetalThickness.BackColor = InValid
                                TXT_RefConvectionCoefficient.BackColor = InValid
                                TXT_RefMassFlow.BackColor = InValid
                                TXT_RefDynamicViscosity.BackColor = InValid
                                TXT_ReynoldsRatioExponent.BackColor = InValid
                                TXT_SecondaryConvectionCoeff.BackColor = InValid

                        End Select

                        ' When secondary heat transfer is checked, the primary flow rate, specific
                        ' heat, inlet temperature and secondary coefficient are unmarked,
                        ' overriding what the type and U selections set above.
                        If (CHK_HeatTransferSecondary.CheckState = System.Windows.Forms.CheckState.Checked) Then
                            TXT_Thermal_FlowRate.BackColor = Valid
                            TXT_Thermal_SpecificHeat.BackColor = Valid
                            TXT_Thermal_InletTemperature.BackColor = Valid
                            TXT_SecondaryConvectionCoeff.BackColor = Valid
                        End If

                End Select
            End If

            ' When heat transfer is not modeled and highlighting is on, Valid still equals the
            ' highlight color here, so the connected pipe labels take that color.
            LBL_ConnectedPipe_Upstream.BackColor = Valid
            LBL_ConnectedPipe_Downstream.BackColor = Valid
            TXT_Elevation.BackColor = InValid
            ' Both checks run after every F2 toggle, on or off, once the color pass above is
            ' complete.
            EventOperatorUndefinedCheck()
            ValidateControlInputs()


            '- If Control + K is pressed
        ElseIf ((Shift = 2) And (KeyCode = System.Windows.Forms.Keys.K)) Then
            'JUNCTION JUMP IS CURRENTLY DISABLED UNTIL IT IS PROPERLY IMPLEMENTED, CONSIDERING MEMORY MANAGEMENT
        ElseIf ((KeyCode = System.Windows.Forms.Keys.F5) And (MaxJctIndex > 1) And (FormUsage <> GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump)) Then
            'jump to Jct key hit
            If Shift = 2 Then
                ' Control passes the negated current junction index and Shift passes True as the
                ' second argument; for example Control+Shift (3) on junction 5 calls
                ' FindNextJct(-5, True).
                JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
            ElseIf Shift = 1 Then
                JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
            ElseIf Shift = 3 Then
                JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
            Else
                JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
            End If
            ' The jump is carried out by running the jump button's click handler directly with the
            ' chosen JumpToJctIndex.
            BTN_Jump_Click(BTN_Jump, New System.EventArgs())
            KeyCode = 0
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If

    End Sub


    ''' <summary>
    ''' Selects the default material from ParameterData, or "(User Specified)" when none is set,
    ''' without letting the selection change LoadFlag.
    ''' </summary>
    Private Sub SetInitialMaterialData()
        Dim something As Boolean
        ' LoadFlag is saved here and restored at the end, so whatever the combo selection does to
        ' it leaves the caller's value unchanged.
        Dim SavedLoadFlag As Boolean = LoadFlag


        With ParameterData
            If Not EmptyString(.DefaultMaterial) Then
                ' The success result of Change_ComboBox_ListIndex is stored but not checked, so a
                ' default material missing from the list leaves the selection as it was.
                something = Change_ComboBox_ListIndex(CMB_Material, .DefaultMaterial, False, False, False)
            Else
                something = Change_ComboBox_ListIndex(CMB_Material, "(User Specified)", False, False, False)
            End If
        End With

        LoadFlag = SavedLoadFlag
    End Sub

    ''' <summary>
    ''' Returns False when the material box is empty or shows "(User Specified)", so material, size
    ''' and type data apply only to a real listed material; for example "(user specified)" also
    ''' gives False because of text comparison.
    ''' </summary>
    Private Function IsMSTSelected() As Boolean

        'There are two ways to disable the MST selection
        ' 1) if there is no material data loaded
        ' 2) if (user specified) is selected

        If String.IsNullOrEmpty(CMB_Material.Text) Or CMB_Material.Text = "(User Specified)" Then
            IsMSTSelected = False
        Else
            IsMSTSelected = True
        End If

    End Function

    ''' <summary>
    ''' Runs the one-time preparation before data is loaded: property binding, reset of cancel and
    ''' jump state, form object mapping, tab icons and heights, junction loading and grid sizing.
    ''' </summary>
    Private Sub SetupFormBeforeLoad()

        'call the property binding function
        CMB_HeatTransferSecondary.BindStart()
        CMB_HeatTransferSecondary.BindEnd()

        'set local variables not set in declaration
        Cancelled = False
        ' Zero means no jump target has been chosen for either a junction or a pipe.
        JumpToJctIndex = 0 'zero is the bogus value
        JumpToPipeIndex = 0 'Junctions can access this variable

        'Store initial FORE COLOR for Graphical Highlighting
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        'Dimension FORM objects (TXT_Pressure, TXT_Elevation, etc.) to Component Objects
        SetFormObj()

        'always start with the filename set to None
        RawDataFileName = "None"

        ' The tab icons are set up before TAB_Specs is given TabIcons as its image list.
        SetTabIconImages()

        'set the tab icons
        TAB_Specs.ImageList = TabIcons

        'Set the heights of the tab objects
        ArrangeForm()

        ' New_JctLoad runs after ArrangeForm, once the tab heights are in place, and before the
        ' two grids are sized.
        New_JctLoad()

        'size grid and columns
        '- GRD_Constants
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)

        '- GRD_LossMultiplier
        SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)

    End Sub

    ''' <summary>
    ''' Fills the tube material, size, type and inner diameter controls from LocalHexObj when
    ''' LoadMSTData is True, then always sets up the friction source and value; LoadDefaultFriction
    ''' not zero sends an empty RoughnessDB into the database path.
    ''' </summary>
    Private Sub LoadMSTandFrictionData(ByRef LocalHexObj As HeatExchanger, Optional ByRef LoadMSTData As Boolean = False, Optional ByRef LoadDefaultFriction As Integer = 0)

        Dim Index_MatTypeGrps As Integer
        Dim Index_Size As Integer 'Matching pipe size in ComponentData.PipeMaterialList(LoadMatl).Size(IDX)
        Dim Type_Index As Integer
        Dim OhlStr As String
        Dim BadLoad As Boolean
        Dim something As Boolean
        Dim CustomUnits As String

        With LocalHexObj

            ' Friction text is cleared first so a value from an earlier load never survives when
            ' the new data supplies none.
            TXT_Friction.Text = ""

            If LoadMSTData Then

                TXT_InnerDiameter.Text = ""

                ' An empty tube material selects "(User Specified)", and size and type are then
                ' left untouched.
                If EmptyString(.TubeMaterial) Then
                    something = Change_ComboBox_ListIndex(CMB_Material, "(User Specified)", False, False, False)
                Else
                    something = Change_ComboBox_ListIndex(CMB_Material, .TubeMaterial, False, False, False)
                End If

                If Not EmptyString(.TubeMaterial) Then
                    something = Change_ComboBox_ListIndex(CMB_Size, .TubeSize, False, False, False)
                    ' Only the type selection passes True as the fourth argument, unlike the
                    ' material and size selections.
                    something = Change_ComboBox_ListIndex(CMB_Type, .TubeType, False, True, False)
                End If

                ' A selected tube type supplies the diameter, so only its units are restored; with
                ' no type, the stored diameter is shown in its own units instead.
                If CMB_Type.SelectedIndex >= 0 Then
                    something = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, .TubeIDUnits, False, False, False)
                Else 'show the specified data in this length units even though the physical data does not apply
                    If UnitsExist(.TubeIDUnits) Then
                        CustomUnits = GetCustomDisplayUnit(10, .TubeIDUnits)
                        something = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, .TubeIDUnits, False, False, False)
                        ' If the stored units are not in the list, a custom entry is added with
                        ' the stored units as its value and then selected again.
                        If Not something Then
                            CMB_InnerDiameterUnits.RENVEVIAListAdd(CustomUnits, .TubeIDUnits, -1)
                            something = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, .TubeIDUnits, False, False, False)
                        End If
                        TXT_InnerDiameter.Text = ToSTR(.TubeID)
                    End If

                    ' If no diameter unit could be selected, the diameter is blanked and the
                    ' standard diameter unit list is loaded, so a number is never shown without
                    ' units.
                    If CMB_InnerDiameterUnits.SelectedIndex < 0 Then
                        TXT_InnerDiameter.Text = ""
                        Load_Diameter_Units(CMB_InnerDiameterUnits)
                    End If

                End If

            End If

            '****************************
            '* Load Pipe MAterial Types *
            '****************************
            Index_MatTypeGrps = CMB_Material.RENVEVIAListSelectedValue()

            ' A missing size or type selection gives -1 as its index.
            If CMB_Size.SelectedItem Is Nothing Then Index_Size = -1 Else Index_Size = CMB_Size.RENVEVIAListSelectedValue()

            If CMB_Type.SelectedItem Is Nothing Then Type_Index = -1 Else Type_Index = CMB_Type.RENVEVIAListSelectedValue()

            'Clear Friction Options
            ClearOptions(Me.FRM_FrictionDatabase)
            ' The database option is re-enabled on every load; branches below may disable it
            ' again.
            OPT_FrictionDatabase_Database.Enabled = True

            ' BadLoad ends True only when a friction database entry was selected, and True skips
            ' the manual friction block below.
            If EmptyString(.RoughnessDB) And LoadDefaultFriction = 0 Then
                'Default to unspecified
                OPT_FrictionDatabase_Unspecified.Checked = True
                BadLoad = False
            Else
                'Load Friction Database
                OPT_FrictionDatabase_Database.Checked = True

                'Load friction database name
                something = Change_ComboBox_ListIndex(CMB_FrictionDatabase, .RoughnessDB, False, False, False)
                'Successful Load
                If (something = True) Then
                    'Check Friction Units
                    'Load Friction Val and Units from ohl,
                    BadLoad = True
                    ' The stored database name selected, so only its units are restored and the
                    ' value comes from the database.
                    something = Change_ComboBox_ListIndex(CMB_FrictionUnits, .RoughnessUnits, False, False, False)
                ElseIf Type_Index > 0 Then
                    ' When the stored name does not select and a type above index 0 is chosen, the
                    ' default friction data set of that material, size and type is tried instead.
                    OhlStr = ComponentData.PipeMaterialList(Index_MatTypeGrps).PipeSize(Index_Size).PipeType(Type_Index).FrictionDataSetDefault

                    'Attempt to load the default friction database
                    'Part of loading it will be to call CMB_FrictionDatabase_SelectionChangeCommitted to setup the friction data units combobox
                    something = Change_ComboBox_ListIndex(CMB_FrictionDatabase, OhlStr, False, False, False)
                    ' If even the default set cannot be selected, friction falls back to
                    ' unspecified and the stored value is loaded manually below.
                    If (Not something) Then
                        OPT_FrictionDatabase_Unspecified.Checked = True
                        BadLoad = False
                    Else
                        'Load Friction Units
                        'The function CMB_FrictionDatabase_SelectionChangeCommitted defaults it to Friction Type
                        If UnitsExist(.RoughnessUnits) Then
                            something = Change_ComboBox_ListIndex(CMB_FrictionUnits, .RoughnessUnits, False, False, False)
                        End If
                        'Successful Load
                        BadLoad = True
                    End If
                    ' A type with no friction data sets disables the database option, even when
                    ' the default name did select.
                    If ComponentData.PipeMaterialList(Index_MatTypeGrps).PipeSize(Index_Size).PipeType(Type_Index).NumFrictionDataSets(-1, -1) = 0 Then
                        OPT_FrictionDatabase_Database.Enabled = False
                    End If
                Else
                    'Type index is out of range
                    BadLoad = False
                    ' With no usable type index there is no database to choose, so the option is
                    ' both unchecked and disabled.
                    OPT_FrictionDatabase_Unspecified.Checked = True
                    OPT_FrictionDatabase_Database.Enabled = False
                End If

            End If

            'Load Friction Database Friction Data
            If Not BadLoad Then

                'Index into friction type class = closest to file (according to Load_Friction_Units)
                CMB_FrictionType.SelectedIndex = CMB_FrictionType.RENVEVIAListGetIndex(.RoughnessType)

                'Frictions that do not require a value are cleared here.
                TXT_Friction.Text = ""

                'Load Friction and Units from arw file
                Select Case .RoughnessType
                    ' Diameter and resistance values are shown only with valid stored units; if no
                    ' unit ends up selected, the matching unit list is reloaded and the value is
                    ' blanked.
                    Case FrictionTypeEnum.Diameters
                        If UnitsExist(.RoughnessUnits) Then
                            TXT_Friction.Text = ToSTR(.Roughness)
                            something = Change_ComboBox_ListIndex(CMB_FrictionUnits, .RoughnessUnits, False, False, False)
                        End If
                        If CMB_FrictionUnits.SelectedIndex < 0 Then
                            Load_Diameter_Units(CMB_FrictionUnits)
                            TXT_Friction.Text = ""
                        End If
                    Case FrictionTypeEnum.Resistance
                        If UnitsExist(.RoughnessUnits) Then
                            TXT_Friction.Text = ToSTR(.Roughness)
                            something = Change_ComboBox_ListIndex(CMB_FrictionUnits, .RoughnessUnits, False, False, False)
                        End If
                        If CMB_FrictionUnits.SelectedIndex < 0 Then
                            Load_Resistance_Units(CMB_FrictionUnits)
                            TXT_Friction.Text = ""
                        End If
                    ' Absolute roughness accepts zero, but relative roughness and friction factor
                    ' need a positive value; for example Roughness = 0 shows "0" for Roughness but
                    ' leaves the box blank for RelativeRoughness.
                    Case FrictionTypeEnum.Roughness
                        If .Roughness >= 0 Then TXT_Friction.Text = ToSTR(.Roughness)
                    Case FrictionTypeEnum.RelativeRoughness
                        If .Roughness > 0 Then TXT_Friction.Text = ToSTR(.Roughness)
                    Case FrictionTypeEnum.FrictionFactor
                        If .Roughness > 0 Then TXT_Friction.Text = ToSTR(.Roughness)
                    ' Direct friction needs no value, so the text box stays empty as cleared
                    ' above.
                    Case FrictionTypeEnum.Direct
                End Select

            End If

        End With

    End Sub



End Class
