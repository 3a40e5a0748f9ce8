' Drives the heat transfer tab of the pipe form: it arranges the tab's controls for the chosen
' heat transfer model and controls editing of the heat transfer resistance grid.
' ConfigureHeatTransferTab shows, hides, enables and moves controls for the model it is given, and
' reloads unit lists into combos whose meaning changes per model. During a grid edit, BeforeEdit
' records the cell in HTEditorRow and HTEditorCol and builds its drop-down list, ValidateEdit
' rejects bad numbers, and AfterEdit clears RowOnFocusHT and ColOnFocusHT and recolors the cells.
' Option Compare Text makes every string comparison here case-insensitive, including the "Buried
' Pipe" and "User Specified" checks.
Option Compare Text

#Region "Imports"

Imports C1.Win.C1FlexGrid

#End Region

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

#Region "Variables"

    'on focus variables

    'Call this object where class level variables are needed, not the master, as the master is only for the use of telling this object which index
    'to reference from the data in the GlobalDeclarations.

    'Heat Transfer

#End Region

#Region "Controls"

    ''' <summary>
    ''' Declared WithEvents so that methods of the form can bind to these controls' events through
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents FRM_Insulation As System.Windows.Forms.Panel
    Public WithEvents BTN_LoadDefaultheatTransferData As System.Windows.Forms.Button
    Public WithEvents LBL_AmbientTemperature As System.Windows.Forms.Label
    Public WithEvents LBL_Resistance As System.Windows.Forms.Label
    Public WithEvents LBL_NumInsulations As System.Windows.Forms.Label
    Public WithEvents FRM_HeatTransfer As System.Windows.Forms.Panel
    Public WithEvents LBL_HeatFlux As System.Windows.Forms.Label
    ''' <summary>
    ''' The pipe depth text box and its unit combo serve two purposes: the convection models label
    ''' them fluid velocity and load velocity units, and the buried pipe model labels them pipe
    ''' depth and loads length units.
    ''' </summary>
    Public WithEvents CMB_FluidVelocity_PipeDepthUnits As UnitComboBox
    Public WithEvents TXT_FluidVelocity_PipeDepth As System.Windows.Forms.TextBox
    Public WithEvents LBL_FluidVelocity_PipeDepth As System.Windows.Forms.Label

#End Region

#Region "Heat Transfer"

    ''' <summary>
    ''' Lays out the tab for HeatTransferModel, which is one of the model values used in the Select
    ''' Case below. Each case sets every control it uses for visibility, enabled state and position,
    ''' so switching models does not leave controls from the previous model on screen. Except for
    ''' the XTS early return, the method finishes with ToggleHighlightTwice.
    ''' </summary>
    Private Sub ConfigureHeatTransferTab(ByRef HeatTransferModel As Integer)

        'Configure HeatransferTab When It Is Loaded
        'This call opens heat transfer for display when the model is refreshed.
        If XTSEnabled Then
            ' Under XTS this test reads the model stored on the current pipe, not the parameter. A
            ' stored Adiabatic model only disables the model combo and shows the note, then falls
            ' through to the normal layout.
            If PipeObj(CurrentPipeIndex).HeatTransferModel = HT.Adiabatic Then
                CMB_HeatTransferModel.Enabled = False
                LBL_XTS_NoHT.Visible = True
                LBL_XTS_NoHT.Location = New Point(20, 160)
                LBL_XTS_NoHT.Text = "Heat Transfer is not available for XTS models."

            Else
                ' Any other stored model under XTS hides every control in the heat transfer panel
                ' and returns early. No model layout is applied and ToggleHighlightTwice is not
                ' called.
                For Each c As Control In FRM_HeatTransfer.Controls
                    c.Visible = False
                Next

                LBL_XTS_NoHT.Visible = True
                LBL_XTS_NoHT.Location = New Point(20, 20)
                LBL_XTS_NoHT.Text = "Heat Transfer is not available for XTS models. This pipe will be treated as Adiabatic."

                Return

            End If


        Else
            LBL_XTS_NoHT.Visible = False

        End If

        ' The tracing frame appears only for the heat trace model. The radio button is chosen from
        ' the pipe's TraceType.
        If HeatTransferModel = HT.Convection_HeatTrace Then
            If FormPipeObj.TraceType = TraceTypeEnum.PowerAndNumberTurns Then
                OPT_TracingPowerTurns.Checked = True
            Else
                OPT_TracingFlux.Checked = True
            End If
            FRM_Tracing.Top = 91
            FRM_Tracing.Visible = True
            ' The handler is called directly because setting Checked to a value it already holds
            ' raises no CheckedChanged event. The direct call applies the tracing layout whichever
            ' option ends up checked.
            OPT_TracingFlux_CheckedChanged(Me, Nothing)
        Else
            FRM_Tracing.Visible = False
        End If

        Select Case HeatTransferModel

            ' Adiabatic needs no inputs. Values are cleared and every input row is hidden, and the
            ' insulation frame moves up to sit 28 pixels below the model combo.
            Case HT.Adiabatic

                LBL_Resistance.Enabled = False
                CMB_ResistanceGeometry.Enabled = False
                LBL_NumInsulations.Enabled = False
                CMB_NumInsulations.Enabled = False
                BTN_LoadDefaultheatTransferData.Enabled = False
                CMB_TAmbUnits.Enabled = False
                GRD_HeatTransfer.Visible = False
                TXT_TAmb.Text = ""
                TXT_HeatFlux.Text = ""
                TXT_FluidVelocity_PipeDepth.Text = ""
                LBL_HeatFlux.Visible = False
                TXT_HeatFlux.Visible = False
                CMB_HeatFluxUnits.Visible = False
                FRM_Insulation.Visible = True
                FRM_Insulation.Top = CMB_HeatTransferModel.Top + 28

                LBL_AmbientTemperature.Visible = False
                TXT_TAmb.Visible = False
                CMB_TAmbUnits.Visible = False
                LBL_Resistance.Visible = False
                CMB_ResistanceGeometry.Visible = False
                LBL_NumInsulations.Visible = False
                CMB_NumInsulations.Visible = False
                BTN_LoadDefaultheatTransferData.Visible = False
                FRM_AmbientConditions.Visible = False

                'make sure that these controls disabled
                OPT_Air.Checked = False
                OPT_Water.Checked = False

            ' Isothermal reuses the heat flux row as a fluid temperature entry. That is why
            ' temperature units are loaded into CMB_HeatFluxUnits and the label text is replaced.
            Case HT.Isothermal

                TXT_TAmb.Text = ""
                TXT_HeatFlux.Text = ""
                TXT_FluidVelocity_PipeDepth.Text = ""
                Units_Mod.Load_Temperature_Units(CMB_HeatFluxUnits)
                LBL_Resistance.Enabled = False
                CMB_ResistanceGeometry.Enabled = False
                LBL_NumInsulations.Enabled = False
                CMB_NumInsulations.Enabled = False
                BTN_LoadDefaultheatTransferData.Enabled = False
                CMB_TAmbUnits.Enabled = True
                GRD_HeatTransfer.Visible = False

                LBL_HeatFlux.Text = "Fluid Temperature:"
                LBL_HeatFlux.Enabled = True
                LBL_HeatFlux.Visible = True
                TXT_HeatFlux.Enabled = True
                TXT_HeatFlux.Visible = True
                CMB_HeatFluxUnits.Visible = True
                CMB_HeatFluxUnits.Enabled = True
                ' Layout rule shared by the single-value models: units combo 25 pixels below the
                ' model combo, text box level with it, label 5 lower, insulation frame 28 below
                ' the text box. Example: a model combo at top 10 puts the combo and text box at
                ' 35, the label at 40 and the insulation frame at 63.
                CMB_HeatFluxUnits.Top = CMB_HeatTransferModel.Top + 25
                TXT_HeatFlux.Top = CMB_HeatFluxUnits.Top
                LBL_HeatFlux.Top = CMB_HeatFluxUnits.Top + 5

                FRM_Insulation.Visible = True
                FRM_Insulation.Top = TXT_HeatFlux.Top + 28

                LBL_Resistance.Visible = False
                CMB_ResistanceGeometry.Visible = False
                LBL_NumInsulations.Visible = False
                CMB_NumInsulations.Visible = False
                BTN_LoadDefaultheatTransferData.Visible = False
                FRM_AmbientConditions.Visible = False

                'make sure that these controls disabled
                OPT_Air.Checked = False
                OPT_Water.Checked = False

                If TXT_HeatFlux.Enabled = True And TXT_HeatFlux.Visible = True Then
                    TXT_HeatFlux.Focus()
                End If

            ' Same layout as Isothermal, but the row takes an external heat flux with heat flux
            ' units.
            Case HT.HeatFlux

                TXT_TAmb.Text = ""
                TXT_HeatFlux.Text = ""
                TXT_FluidVelocity_PipeDepth.Text = ""
                Units_Mod.Load_HeatFlux_Units(CMB_HeatFluxUnits)
                LBL_Resistance.Enabled = False
                CMB_ResistanceGeometry.Enabled = False
                LBL_NumInsulations.Enabled = False
                CMB_NumInsulations.Enabled = False
                BTN_LoadDefaultheatTransferData.Enabled = False

                GRD_HeatTransfer.Visible = False

                LBL_HeatFlux.Text = "External Heat Flux:"
                LBL_HeatFlux.Enabled = True
                LBL_HeatFlux.Visible = True
                TXT_HeatFlux.Enabled = True
                TXT_HeatFlux.Visible = True
                CMB_HeatFluxUnits.Visible = True
                CMB_HeatFluxUnits.Enabled = True
                CMB_HeatFluxUnits.Top = CMB_HeatTransferModel.Top + 25
                TXT_HeatFlux.Top = CMB_HeatFluxUnits.Top
                LBL_HeatFlux.Top = CMB_HeatFluxUnits.Top + 5

                FRM_Insulation.Visible = True
                FRM_Insulation.Top = TXT_HeatFlux.Top + 28

                LBL_Resistance.Visible = False
                CMB_ResistanceGeometry.Visible = False
                LBL_NumInsulations.Visible = False
                CMB_NumInsulations.Visible = False
                BTN_LoadDefaultheatTransferData.Visible = False
                FRM_AmbientConditions.Visible = False

                'make sure that these controls disabled
                OPT_Air.Checked = False
                OPT_Water.Checked = False

                If TXT_HeatFlux.Enabled = True And TXT_HeatFlux.Visible = True Then
                    TXT_HeatFlux.Focus()
                End If

            ' Same layout again, but the row takes an external heat rate with heat rate units.
            Case HT.FixedHeatRate

                TXT_TAmb.Text = ""
                TXT_HeatFlux.Text = ""
                TXT_FluidVelocity_PipeDepth.Text = ""
                Units_Mod.Load_HeatRate_Units(CMB_HeatFluxUnits)
                LBL_Resistance.Enabled = False
                CMB_ResistanceGeometry.Enabled = False
                LBL_NumInsulations.Enabled = False
                CMB_NumInsulations.Enabled = False
                BTN_LoadDefaultheatTransferData.Enabled = False

                GRD_HeatTransfer.Visible = False

                LBL_HeatFlux.Text = "External Heat Rate:"
                LBL_HeatFlux.Enabled = True
                LBL_HeatFlux.Visible = True
                TXT_HeatFlux.Enabled = True
                TXT_HeatFlux.Visible = True
                CMB_HeatFluxUnits.Visible = True
                CMB_HeatFluxUnits.Enabled = True
                CMB_HeatFluxUnits.Top = CMB_HeatTransferModel.Top + 25
                TXT_HeatFlux.Top = CMB_HeatFluxUnits.Top
                LBL_HeatFlux.Top = CMB_HeatFluxUnits.Top + 5

                FRM_Insulation.Visible = True
                FRM_Insulation.Top = TXT_HeatFlux.Top + 28

                LBL_Resistance.Visible = False
                CMB_ResistanceGeometry.Visible = False
                LBL_NumInsulations.Visible = False
                CMB_NumInsulations.Visible = False
                BTN_LoadDefaultheatTransferData.Visible = False
                FRM_AmbientConditions.Visible = False

                'make sure that these controls disabled
                OPT_Air.Checked = False
                OPT_Water.Checked = False

                If TXT_HeatFlux.Enabled = True And TXT_HeatFlux.Visible = True Then
                    TXT_HeatFlux.Focus()
                End If

            ' The three convection models share one layout, with the ambient frame at full height
            ' and the ambient fluid choices shown. They differ only in the heat flux row and, for
            ' heat trace, the tracing frame shown earlier.
            Case HT.Convection, HT.Convection_HeatFlux, HT.Convection_HeatTrace

                LBL_Resistance.Enabled = True
                CMB_ResistanceGeometry.Enabled = True
                LBL_NumInsulations.Enabled = True
                CMB_NumInsulations.Enabled = True
                BTN_LoadDefaultheatTransferData.Enabled = True
                CMB_TAmbUnits.Enabled = True
                FRM_AmbientConditions.Height = 125
                FRM_AmbientFluid.Visible = True
                GRD_HeatTransfer.Visible = True
                ' LoadFlag is set while the text boxes are cleared and ambient temperature units
                ' are reloaded, and it is cleared before LoadResistanceTypes runs.
                LoadFlag = True

                ' Ambient temperature and velocity text survive a switch between convection
                ' variants. Example: moving from Convection to Convection_HeatFlux keeps both
                ' values, while moving from Isothermal clears them.
                If LastHTModelType <> HT.Convection And LastHTModelType <> HT.Convection_HeatFlux And LastHTModelType <> HT.Convection_HeatTrace Then
                    TXT_TAmb.Text = ""
                    TXT_FluidVelocity_PipeDepth.Text = ""
                End If

                TXT_HeatFlux.Text = ""
                Units_Mod.Load_Temperature_Units(CMB_TAmbUnits)
                LoadFlag = False

                LoadResistanceTypes()

                TXT_TAmb.Enabled = True
                LBL_AmbientTemperature.Text = "Temperature:"
                LBL_AmbientTemperature.Enabled = True
                LBL_AmbientTemperature.Visible = True
                TXT_TAmb.Visible = True
                CMB_TAmbUnits.Visible = True
                LBL_Resistance.Visible = True
                CMB_ResistanceGeometry.Visible = True
                LBL_NumInsulations.Visible = True
                CMB_NumInsulations.Visible = True
                BTN_LoadDefaultheatTransferData.Visible = True
                FRM_Insulation.Visible = False
                FRM_AmbientConditions.Visible = True

                If HeatTransferModel = HT.Convection Then
                    LBL_HeatFlux.Visible = False
                    TXT_HeatFlux.Visible = False
                    CMB_HeatFluxUnits.Visible = False
                    TXT_HeatFlux.Enabled = False
                    CMB_HeatFluxUnits.Enabled = False

                ElseIf HeatTransferModel = HT.Convection_HeatFlux Then
                    ' The heat flux row is placed at a fixed top of 91, the same spot the tracing
                    ' frame uses. Only one of the two is visible for any convection variant.
                    CMB_HeatFluxUnits.Top = 91
                    TXT_HeatFlux.Top = CMB_HeatFluxUnits.Top + 1
                    LBL_HeatFlux.Top = CMB_HeatFluxUnits.Top + 5
                    LBL_HeatFlux.Text = "External Heat Flux:"
                    TXT_HeatFlux.Visible = True
                    CMB_HeatFluxUnits.Visible = True
                    LBL_HeatFlux.Visible = True
                    TXT_HeatFlux.Enabled = True
                    CMB_HeatFluxUnits.Enabled = True
                    Units_Mod.Load_HeatFlux_Units(CMB_HeatFluxUnits)

                ElseIf HeatTransferModel = HT.Convection_HeatTrace Then
                    LBL_HeatFlux.Visible = False
                    TXT_HeatFlux.Visible = False
                    TXT_HeatFlux.Enabled = False
                    CMB_HeatFluxUnits.Visible = False
                    CMB_HeatFluxUnits.Enabled = False

                End If

                ' The grid is rebuilt by SetupHeatTransferGrid unless the combo's selection and
                ' LastHTModelType are two different convection variants. In that case the existing
                ' grid rows and values are kept.
                If (CMB_HeatTransferModel.RENVEVIAListSelectedValue() = HT.Convection And (LastHTModelType = HT.Convection_HeatFlux Or LastHTModelType = HT.Convection_HeatTrace)) _
                 Or (CMB_HeatTransferModel.RENVEVIAListSelectedValue() = HT.Convection_HeatFlux And (LastHTModelType = HT.Convection Or LastHTModelType = HT.Convection_HeatTrace)) _
                 Or (CMB_HeatTransferModel.RENVEVIAListSelectedValue() = HT.Convection_HeatTrace And (LastHTModelType = HT.Convection_HeatFlux Or LastHTModelType = HT.Convection)) Then

                Else
                    SetupHeatTransferGrid()

                End If

                Units_Mod.Load_Velocity_Units(CMB_FluidVelocity_PipeDepthUnits)
                LBL_FluidVelocity_PipeDepth.Text = "Fluid Velocity:"

                ' The fluid velocity inputs depend on the resistance entry indexed by
                ' Convection_HeatTrace on the form's pipe object, whichever convection variant is
                ' active.
                Dim pipeHTObj As HeatTransferResistance = FormPipeObj.HTResistance(HT.Convection_HeatTrace)

                ' Velocity and ambient fluid can be entered only when ConductivitySourceType is 1
                ' and ConvectionCoeff is 0. When enabled with neither fluid picked, Air becomes
                ' the default. Otherwise both options are unchecked and the inputs are disabled.
                If (pipeHTObj.ConductivitySourceType = 1 And pipeHTObj.ConvectionCoeff = 0) Then

                    LBL_FluidVelocity_PipeDepth.Enabled = True
                    TXT_FluidVelocity_PipeDepth.Enabled = True
                    CMB_FluidVelocity_PipeDepthUnits.Enabled = True
                    FRM_AmbientFluid.Enabled = True
                    If OPT_Air.Checked = False And OPT_Water.Checked = False Then
                        OPT_Air.Checked = True
                    End If

                Else
                    LBL_FluidVelocity_PipeDepth.Enabled = False
                    TXT_FluidVelocity_PipeDepth.Enabled = False
                    CMB_FluidVelocity_PipeDepthUnits.Enabled = False
                    OPT_Air.Checked = False
                    OPT_Water.Checked = False
                    FRM_AmbientFluid.Enabled = False

                End If

                If TXT_TAmb.Enabled = True And TXT_TAmb.Visible = True Then
                    TXT_TAmb.Focus()
                End If

            ' Buried pipe shrinks the ambient frame from 125 to 81 and hides the fluid choice. The
            ' ambient temperature becomes the soil surface temperature, and the velocity row
            ' becomes pipe depth with length units.
            Case HT.BuriedPipe

                LBL_Resistance.Enabled = True
                CMB_ResistanceGeometry.Enabled = True
                LBL_NumInsulations.Enabled = True
                CMB_NumInsulations.Enabled = True
                BTN_LoadDefaultheatTransferData.Enabled = True
                CMB_TAmbUnits.Enabled = True
                FRM_AmbientConditions.Height = 81
                FRM_AmbientFluid.Visible = False
                GRD_HeatTransfer.Visible = True
                LoadFlag = True

                TXT_HeatFlux.Text = ""
                LoadFlag = False

                LoadResistanceTypes()

                LBL_AmbientTemperature.Text = "Soil Surface Temperature:"
                LBL_AmbientTemperature.Enabled = True
                LBL_AmbientTemperature.Visible = True
                TXT_TAmb.Text = ""
                TXT_TAmb.Enabled = True
                TXT_TAmb.Visible = True
                Units_Mod.Load_Temperature_Units(CMB_TAmbUnits)
                CMB_TAmbUnits.Enabled = True
                CMB_TAmbUnits.Visible = True
                LBL_FluidVelocity_PipeDepth.Text = "Buried Pipe Depth:"
                LBL_FluidVelocity_PipeDepth.Enabled = True
                LBL_FluidVelocity_PipeDepth.Visible = True
                TXT_FluidVelocity_PipeDepth.Text = ""
                TXT_FluidVelocity_PipeDepth.Enabled = True
                TXT_FluidVelocity_PipeDepth.Visible = True
                Units_Mod.Load_Length_Units(CMB_FluidVelocity_PipeDepthUnits)
                CMB_FluidVelocity_PipeDepthUnits.Visible = True
                CMB_FluidVelocity_PipeDepthUnits.Enabled = True
                LBL_Resistance.Visible = True
                CMB_ResistanceGeometry.Visible = True
                LBL_NumInsulations.Visible = True
                CMB_NumInsulations.Visible = True
                BTN_LoadDefaultheatTransferData.Visible = True
                FRM_Insulation.Visible = False
                LBL_HeatFlux.Visible = False
                TXT_HeatFlux.Visible = False
                CMB_HeatFluxUnits.Visible = False
                FRM_AmbientConditions.Visible = True

                ' The cell at row 7, column 6 is emptied before the grid is set up again, so no
                ' convection choice made under another model carries over.
                GRD_HeatTransfer.TextMatrix(7, 6) = ""
                SetupHeatTransferGrid()

                If TXT_TAmb.Enabled = True And TXT_TAmb.Visible = True Then
                    TXT_TAmb.Focus()
                End If

        End Select

        ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' After any grid edit the focus cell markers reset to 0, and SetGridBackColors reapplies the
    ''' cell colors.
    ''' </summary>
    Private Sub GRD_HeatTransfer_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As RowColEventArgs)

        ' Only in EXE_Mode does a failing statement here get skipped so execution continues.
        ' Otherwise the error is raised normally.
        If EXE_Mode Then On Error Resume Next

        RowOnFocusHT = 0
        ColOnFocusHT = 0

        '09/11/08 - This function will make background colors of cells to match their respective object
        'such as the pipe color and the resistance color for convection and conduction
        SetGridBackColors()

    End Sub

    ''' <summary>
    ''' Runs before the grid opens an editor. ComboList is cleared first, so a cell for which no
    ''' case below builds a list gets a plain text editor instead of a drop-down from an earlier
    ''' cell.
    ''' </summary>
    Private Sub GRD_HeatTransfer_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As RowColEventArgs)

        If EXE_Mode Then On Error Resume Next

        GRD_HeatTransfer.ComboList = ""
        Dim ComboListSeparator As String = "|"
        HTEditorCol = eventArgs.Col
        HTEditorRow = eventArgs.Row

        ' Column 1 never gets a drop-down. Row 1 of column 1 cannot be edited at all, and other
        ' rows in that column edit as plain text.
        If HTEditorCol = 1 Then
            ColOnFocusHT = 0
            RowOnFocusHT = 0
            If HTEditorRow = 1 Then
                eventArgs.Cancel = True
            End If
            Exit Sub
        End If

        ' CellEditable has the final say on other cells. A refused cell cancels the edit and
        ' clears the focus markers.
        If Not (CellEditable(HTEditorRow, HTEditorCol)) Then
            ColOnFocusHT = 0
            RowOnFocusHT = 0
            eventArgs.Cancel = True
            Exit Sub
        End If


        'do work for certain editors
        Dim MaterialIndex As Integer = CMB_Material.RENVEVIAListSelectedValue()
        ' Size and type use -1 when nothing is selected. Only a positive type index allows the
        ' insulation lookups below.
        Dim SizeIndex As Integer
        If CMB_Size.SelectedItem Is Nothing Then
            SizeIndex = -1
        Else
            SizeIndex = CMB_Size.RENVEVIAListSelectedValue()
        End If
        Dim TypeIndex As Integer
        If CMB_Type.SelectedItem Is Nothing Then
            TypeIndex = -1
        Else
            TypeIndex = CMB_Type.RENVEVIAListSelectedValue()
        End If

        Dim PipeKExists As Boolean
        If MaterialIndex > 0 Then
            ' KSourceText(1) is offered for the pipe row only when the selected material has data
            ' set 1. A material index of 0 or less means no such data.
            PipeKExists = ComponentData.PipeMaterialList(MaterialIndex).DataExists(1)
        Else
            PipeKExists = False
        End If

        Dim InsulKExists As Boolean
        If TypeIndex > 0 Then
            ' Insulation data counts as present when the selected pipe type reports at least one
            ' insulation data set.
            If ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex).NumInsulationDataSets(-1, -1) > 0 Then
                InsulKExists = True
            Else
                InsulKExists = False
            End If
        Else
            InsulKExists = False
        End If

        Dim CustomInsulKExists As Boolean
        If ComponentData.NumCustomInsulations > 0 Then
            CustomInsulKExists = True
        Else
            CustomInsulKExists = False
        End If

        Dim WallThicknessUnitsExists As Boolean
        If TypeIndex > 0 Then
            WallThicknessUnitsExists = UnitsExist(ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex).WallThicknessUnits)
        End If

        With GRD_HeatTransfer

            Select Case HTEditorCol

                ' Column 2 holds the source choice for each resistance row, and each row's list
                ' includes only the sources whose data exists.
                Case 2
                    Select Case HTEditorRow
                        Case 1
                        Case 2
                            .ComboList = IntConvSourceText(1) & ComboListSeparator & IntConvSourceText(0)
                        Case 3
                            If PipeKExists Then
                                .ComboList = KSourceText(1) & ComboListSeparator & KSourceText(0)
                            Else
                                .ComboList = KSourceText(0)
                            End If
                        Case 4, 5, 6
                            ' Rows 4 to 6 list KSourceText(2), KSourceText(1), KSourceText(0) in that order, dropping each
                            ' entry whose data is missing. KSourceText(0) is always present and always
                            ' last. Example: insulation data without custom insulations gives
                            ' KSourceText(1) and KSourceText(0).
                            If InsulKExists And CustomInsulKExists Then
                                .ComboList = KSourceText(2) & ComboListSeparator & KSourceText(1) & ComboListSeparator & KSourceText(0)
                            ElseIf InsulKExists Then
                                .ComboList = KSourceText(1) & ComboListSeparator & KSourceText(0)
                            ElseIf CustomInsulKExists Then
                                .ComboList = KSourceText(2) & ComboListSeparator & KSourceText(0)
                            Else
                                .ComboList = KSourceText(0)
                            End If
                        ' Row 7 offers only IntConvSourceText(0) when the resistance geometry
                        ' value is 1 or the model combo reads "Buried Pipe". Any other case adds
                        ' IntConvSourceText(1) ahead of it.
                        Case 7

                            'determine geometry of resistance to determine geometry factor options
                            If CMB_ResistanceGeometry.RENVEVIAListSelectedValue() = 1 Then
                                .ComboList = IntConvSourceText(0)

                            ElseIf CMB_HeatTransferModel.Text = "Buried Pipe" Then

                                .ComboList = IntConvSourceText(0)

                            Else
                                .ComboList = IntConvSourceText(1) & ComboListSeparator & IntConvSourceText(0)
                            End If
                    End Select
                ' Column 3 row 1 takes units from family 15. For rows 4 to 6 the list follows the
                ' source chosen in column 2 of the same row: source 1 uses the selected pipe
                ' type's insulation list, source 2 the custom insulation list, and source 0 leaves
                ' a free text entry.
                Case 3
                    Select Case HTEditorRow
                        Case 1
                            LoadUnitsInGrid(.ComboList, 15)
                        Case 4 To 6
                            Select Case KSourceIndex(.TextMatrix(eventArgs.Row, HTEditorCol - 1))
                                Case 1
                                    .ComboList = ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex).InsulationComboString()
                                Case 2
                                    .ComboList = Pipe_Mod.GetInsulationComboString()
                                Case 0
                            End Select
                    End Select
                ' Column 4 row 1 takes units from family 10.
                Case 4
                    Select Case HTEditorRow
                        Case 1
                            LoadUnitsInGrid(.ComboList, 10)
                    End Select
                ' Column 6 row 1 takes units from family 17. Rows 2 and 7 show the internal or
                ' external convection list only when their column 2 source index is 1.
                Case 6
                    Select Case HTEditorRow
                        Case 1
                            LoadUnitsInGrid(.ComboList, 17)
                        Case 2
                            Select Case IntConvSourceIndex(.TextMatrix(HTEditorRow, 2))
                                Case 1
                                    .ComboList = Fluid_Mod.GetInternalConvectionComboString()
                            End Select
                        Case 7
                            Select Case IntConvSourceIndex(.TextMatrix(HTEditorRow, 2))
                                Case 0
                                    .ComboList = ""
                                Case 1
                                    .ComboList = Fluid_Mod.GetExternalConvectionComboString()
                            End Select
                            ' External convection setup runs every time the row 7 cell in column 6
                            ' starts editing, whatever its source.
                            SetupExternalConvection()
                    End Select

            End Select

        End With

    End Sub

    ''' <summary>
    ''' Passing the grid's ComboList property ByRef makes VB copy the built string back into the
    ''' property when the call returns. Each unit with Status 1 adds its name and a separator.
    ''' Example: units A (status 1), B (status 0) and C (status 1) give "A|C|". A family number
    ''' above 44 leaves the list empty.
    ''' </summary>
    Private Sub LoadUnitsInGrid(ByRef ComboList As String, ByVal UnitType As String)

        If EXE_Mode Then On Error Resume Next

        ComboList = ""

        Dim UnitCount As Integer
        Dim j As Integer
        Dim ComboListSeparator As String = "|"

        If UnitType <= 44 Then
            UnitCount = UnitFamily(UnitType).NumUnits
            With UnitFamily(UnitType)
                For j = 1 To UnitCount
                    If .UnitType(j).Status = 1 Then
                        ComboList = ComboList & .UnitType(j).Name & ComboListSeparator
                    End If
                Next j
            End With
        End If

    End Sub

    ''' <summary>
    ''' Fits the grid height to the header row plus every visible row, plus a fixed allowance of
    ''' 315, and never exceeds the height it had on entry. Example: a 20 pixel header and three
    ''' visible 20 pixel rows give 80 + 315 = 395, so a grid of height 300 stays at 300 and one of
    ''' height 500 shrinks to 395.
    ''' </summary>
    Private Sub SizeGrid()

        If EXE_Mode Then On Error Resume Next

        Dim ColumnCounter, RowCounter As Integer
        Dim PanelHeight As Single = 315
        Dim PanelWidth As Single
        Dim GridHeight As Single
        Dim GridWidth As Single
        Dim ClientHeight As Single

        With GRD_HeatTransfer

            'Find width and height of grid
            GridWidth = .Width
            GridHeight = .Height

            'Sum the column widths
            PanelWidth = .ColWidth(0)
            For ColumnCounter = 1 To .Cols - 1
                PanelWidth = PanelWidth + .ColWidth(ColumnCounter)
            Next

            If .Width > GridWidth Then
                .Width = GridWidth
            End If

            'Sum the heights of the visible rows
            ClientHeight = .RowHeight(0)
            ' Hidden rows are skipped so that rows hidden for the current model take no space.
            For RowCounter = 1 To .Rows - 1
                If .RowHidden(RowCounter) = False Then
                    ClientHeight = ClientHeight + .RowHeight(RowCounter)
                End If
            Next

            'Set grid height
            .Height = ClientHeight + PanelHeight

            'Make sure final result is all within the original grid height
            If .Height > GridHeight Then
                .Height = GridHeight
            End If

        End With

    End Sub

    ''' <summary>
    ''' Checks typed numbers before the grid accepts them. Empty text and row 1 are not checked, and
    ''' a failed check shows a message and cancels the commit, so the editor stays open.
    ''' </summary>
    Private Sub GRD_HeatTransfer_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As ValidateEditEventArgs)

        If EXE_Mode Then On Error Resume Next

        Dim ValMsg As String = "Error validating data."
        Dim badNumber As Boolean = False
        Dim belowMinNumber As Boolean = False

        Dim G As RENVEVIAGrid = GRD_HeatTransfer

        If String.IsNullOrEmpty(G.EditText) = True Then
            Exit Sub
        End If

        If eventArgs.Row = 1 Then
            Exit Sub
        End If

        Select Case eventArgs.Col
            ' Column 3 is numeric only when column 2 of the row has source index 0. Otherwise it
            ' holds a name picked from a list and is not checked.
            Case 3
                If KSourceIndex(G.TextMatrix(eventArgs.Row, 2)) = 0 Then
                    If Not IsNumeric(G.EditText) Then
                        badNumber = True
                    ElseIf CSingle(G.EditText, False, False) <= 0 Then
                        belowMinNumber = True
                    End If
                End If
            ' Columns 4 and 5 must always be positive numbers. Example: "abc" fails as not a
            ' number, while "0" or "-2.5" fails as not greater than zero.
            Case 4
                If Not IsNumeric(G.EditText) Then
                    badNumber = True
                ElseIf CSingle(G.EditText, False, False) <= 0 Then
                    belowMinNumber = True
                End If
            Case 5
                If Not IsNumeric(G.EditText) Then
                    badNumber = True
                ElseIf CSingle(G.EditText, False, False) <= 0 Then
                    belowMinNumber = True
                End If
            ' Column 6 is checked only when column 2 reads "User Specified", in any letter case
            ' because of Option Compare Text.
            Case 6
                If G.TextMatrix(eventArgs.Row, 2) = "User Specified" Then
                    If Not IsNumeric(G.EditText) Then
                        badNumber = True
                    ElseIf CSingle(G.EditText, False, False) <= 0 Then
                        belowMinNumber = True
                    End If
                End If
        End Select

        ' When both flags could apply, the not-a-number message wins, because a value that is not
        ' numeric never reaches the zero test.
        If badNumber Or belowMinNumber Then
            If badNumber Then
                ValMsg = "Only real numbers allowed in this field."
            ElseIf belowMinNumber Then
                ValMsg = "Value must be greater than zero."
            End If
            Common_Mod.ShowMessage(ValMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            eventArgs.Cancel = True
        End If

    End Sub


#End Region

End Class
