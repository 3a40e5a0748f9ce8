' Handles edits in the curve-fit form's grids. When a combo closes in the main data grid, the
' handler writes the choice into the cell. A change in row 1 (parameter type) resets that column's
' unit family, default units and dependent captions. A change in row 2 (units) maps the displayed
' unit back to an internal unit and copies it to linked columns or property objects, depending on
' the form's usage mode. The per-column arrays ColDataType, ColUnitFamily and ColUnits carry state
' between these paths. Row 1 must set ColUnitFamily before a later row 2 change can resolve units
' in the right family. The other handlers limit which fluid-constant and mesh cells can be edited,
' check mesh values as numbers, and refresh D50/D85 or the constant grid headers after an edit.
Imports System.Math
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

#Region "Global Form Level variables"

#End Region

    ' ReSharper disable once InconsistentNaming

#Region "Grid Events"
    ' ReSharper disable once InconsistentNaming
    Private Sub GRD_Data_ComboCloseUp(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Data.ComboCloseUp
        ' When EXE_Mode is set, a run-time error in any later step is skipped and execution
        ' continues with the next statement. Otherwise errors propagate out of the handler.
        If EXE_Mode Then On Error Resume Next

        Dim InternalUnitString As String
        Dim CustomUnitString As String
        Dim UnitFamily As Integer
        Dim PressureString As String

        With GRD_Data
            ' EditText is the item just picked in the combo. If it equals the stored cell text,
            ' nothing is recomputed, and the header refresh and editing-status change at the end
            ' are skipped as well.
            If .EditText = .get_TextMatrix(eventArgs.Row, eventArgs.Col) Then
                Exit Sub 'no change, don't need to do anything
            End If
            Dim RawValue = .EditText
            ' The choice is stored before the work below because the type lookups read the cell's
            ' flexcpText rather than EditText. Without this step they would see the previous
            ' selection.
            .set_TextMatrix(eventArgs.Row, eventArgs.Col, .EditText)  'MUST UPDATE RENVEVIA CELL DISPLAY VALUE!!!!!

            ' Column width and the reference-density panel layout follow the new row-1 text of the
            ' head/pressure column in every usage mode. A "Stagnation PR" choice leaves the width,
            ' panel and captions as they were.
            If eventArgs.Col = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure) Then
                If .get_TextMatrix(1, eventArgs.Col) = "Compression Ratio" Then
                    .set_ColWidth(eventArgs.Col, 120)
                    Me.PNL_CompressionRatioReference.Visible = True
                    Me.FRM_ReferenceDensity.Text = "Reference Inlet Conditions"
                    Me.BTN_RefDesnityInfo.Left = 140
                ElseIf .get_TextMatrix(1, eventArgs.Col) = "Stagnation PR" Then
                ElseIf .get_TextMatrix(1, eventArgs.Col) = "Polytropic Head" Then
                    .set_ColWidth(eventArgs.Col, 120)
                    Me.PNL_CompressionRatioReference.Visible = False
                    Me.FRM_ReferenceDensity.Text = "Reference Density"
                    Me.BTN_RefDesnityInfo.Left = 104
                Else
                    .set_ColWidth(eventArgs.Col, 85)            'Otherwise, if the column is set as Head, the default width is too large.
                    Me.PNL_CompressionRatioReference.Visible = False
                    Me.FRM_ReferenceDensity.Text = "Reference Density"
                    Me.BTN_RefDesnityInfo.Left = 104
                End If
            End If

            ' Row 1 holds the parameter type and row 2 its units. Edits in any other row skip both
            ' branches and only reach the header refresh and status update below.
            Select Case eventArgs.Row
                Case 1   'Type row

                    ' The usage mode decides which column data types react to a type change. Modes
                    ' with empty cases, and modes not listed, do nothing here but still reach
                    ' UpdateGraph and UpdateEqn.
                    Select Case mvarFormUsageType
                        Case formusageEnum.formusagePump
                            Select Case Me.ColDataType(eventArgs.Col)
                                Case colDataTypeEnum.colDataTypeVolMassFlow
                                    ' FlowType is a form member, so the new flow type outlives
                                    ' this call. Its unit family is stored for this column so that
                                    ' a later row-2 unit change resolves units within that family.
                                    FlowType = GetFlowTypeFromComboText(CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)))
                                    UnitFamily = FlowParameterUnitType(FlowType)
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily

                                    ' The speed label caption changes only for the compressor-map
                                    ' pump type, and only for flow types 6 and 5. Any other flow
                                    ' type leaves the caption as it was.
                                    If Me.PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                                        Select Case FlowType
                                            Case 6
                                                LBL_CompressoreMap_Speed.Text = "Non-dimensional Speed:"
                                            Case 5
                                                LBL_CompressoreMap_Speed.Text = "Corrected Speed:"
                                        End Select
                                    End If

                                    ' For flow type 3 both strings stay empty. The units cell and
                                    ' every unit label set below are then blanked, and ColUnits
                                    ' for the flow column becomes empty.
                                    If FlowType <> 3 Then
                                        InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                        CustomUnitString = Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString)
                                    Else
                                        InternalUnitString = "" 'for special case where the internal units (lb/hr) equals the final units (lb/hr)
                                        CustomUnitString = ""
                                    End If

                                    ' Row 2 of the edited column now shows the display form of the
                                    ' family's preferred unit. A new type therefore always starts
                                    ' from that default unit, not from the unit shown before.
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, CustomUnitString)

                                    Me.LBL_RunOutUnits.Text = CustomUnitString

                                    ' Only one label layout is updated, chosen by
                                    ' EnableMisaVoFeatures. The single AOR label gets a "Flow
                                    ' Units:" prefix, while the lower and upper labels get the
                                    ' bare unit text.
                                    If EnableMisaVoFeatures Then
                                        Me.LBL_AORFlowUnits.Text = "Flow Units:  " & CustomUnitString
                                    Else
                                        Me.LBL_AORFlowUnitsLower.Text = CustomUnitString
                                        Me.LBL_AORFlowUnitsUpper.Text = CustomUnitString
                                    End If

                                    Dim FlowCol = GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)
                                    Me.ColUnits(FlowCol) = InternalUnitString 'we have to use the internal string, not the custom display string
                                    ' The BEP units label follows the flow units only while the
                                    ' user-specified BEP option is checked.
                                    If Me.OPT_BEP_UserSpecified.Checked Then
                                        LBL_BEPUnits.Text = CustomUnitString
                                    End If

                                    ' The warning appears only when an end-of-curve flow rate is
                                    ' already entered, since that number was typed for the
                                    ' previous flow type.
                                    If Me.TXT_RunoutFlowRate.Text <> "" Then
                                        PressureString = "Warning: The flow rate type changed. The End of Curve Flow Rate value (on Configuration Data tab) may need to be adjusted."
                                        ShowMessage(PressureString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                                    End If

                                Case colDataTypeEnum.colDataTypeHeadPressure
                                    ' The family is written to this column and to the column just
                                    ' to its right, so both share one unit family. For example, if
                                    ' the head column is 3, columns 3 and 4 both receive it, and a
                                    ' row-2 unit change in either column is resolved in that
                                    ' family.
                                    PressureType = GetPressureTypeFromComboText(CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)))
                                    UnitFamily = PressureParameterUnitType(PressureType)
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    Me.ColUnitFamily(eventArgs.Col + 1) = UnitFamily

                                    ' Pressure type 8 uses the internal unit "Decimal" instead of
                                    ' the family's preferred unit. That string is then passed on
                                    ' to GetCustomDisplayUnit like any other.
                                    If PressureType = 8 Then
                                        InternalUnitString = "Decimal"
                                    Else
                                        InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                    End If

                                    CustomUnitString = Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString)
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, CustomUnitString)

                                    'pressure potentially could change from head to pressure or ratio. Set
                                    'the curve fit component listbox to match the pressure type
                                    Dim HeadCol = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)
                                    Me.ColUnits(HeadCol) = InternalUnitString

                                    ' For pressure types 8 and 9 the list entry is named with
                                    ' PressureParameterText's second argument set to 2. Other pump
                                    ' pressure types use 1, and the non-pump junction branch uses
                                    ' 0.
                                    If PressureType = 8 OrElse PressureType = 9 Then
                                        Me.LST_CurveFitComponents.RENVEVIAList(GetCurveFitIndexForType(colDataTypeEnum.colDataTypeHeadPressure)).Name = PressureParameterText(PressureType, 2, 0, False)
                                    Else
                                        Me.LST_CurveFitComponents.RENVEVIAList(GetCurveFitIndexForType(colDataTypeEnum.colDataTypeHeadPressure)).Name = PressureParameterText(PressureType, 1, 0, False)
                                    End If

                                    ' Refresh redraws the list so that the renamed entry is shown
                                    ' at once.
                                    Me.LST_CurveFitComponents.Refresh()

                                ' An NPSH type change needs no work here. In pump mode the NPSH
                                ' units are instead copied from the head column in the row-2
                                ' branch.
                                Case colDataTypeEnum.colDataTypeNPSH

                                Case colDataTypeEnum.colDataTypeEffPower
                                    ' PowerType is kept on the form. The same
                                    ' EfficiencyParameterText result names the list entry, the
                                    ' graph tab and, through the Select below, the chart captions.
                                    PowerType = GetPowerTypeFromComboText(CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)))
                                    UnitFamily = EfficiencyParameterUnitType(PowerType)
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                    CustomUnitString = Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString)
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, CustomUnitString)

                                    Me.LST_CurveFitComponents.RENVEVIAList(GetCurveFitIndexForType(colDataTypeEnum.colDataTypeEffPower)).Name = EfficiencyParameterText(PowerType, 0)
                                    ' Graph tabs start at tab page 3, so the page index is 3 plus
                                    ' the graph index. For example, a graph index of 1 renames tab
                                    ' page 4.
                                    With TAB_Data.TabPages(3 + GetGraphIndexForType(colDataTypeEnum.colDataTypeEffPower))
                                        .Text = "  " & EfficiencyParameterText(PowerType, 0) & " Graph  "
                                    End With

                                    Dim EfficiencyCol = GetGridColForDataType(colDataTypeEnum.colDataTypeEffPower)
                                    Me.ColUnits(EfficiencyCol) = InternalUnitString
                                    Me.LST_CurveFitComponents.RENVEVIAList(GetCurveFitIndexForType(colDataTypeEnum.colDataTypeEffPower)).Name = EfficiencyParameterText(PowerType, 0)
                                    Me.LST_CurveFitComponents.Refresh()
                                    ' Chart definition 2 gets captions only for power types 0 and
                                    ' 1. Any other value keeps the captions it already had.
                                    With Me.DataChartDefinition(2)
                                        Select Case PowerType
                                            Case 0
                                                .TabCaption = "Efficiency Graph"
                                                .Title = "Efficiency"
                                            Case 1
                                                .TabCaption = "Power Graph"
                                                .Title = "Power"
                                        End Select
                                    End With
                            End Select
                            ' SetRefDensityFrame runs after every pump type-row change, including
                            ' NPSH and any column type not matched above.
                            Me.SetRefDensityFrame()

                        ' Non-pump junctions repeat the pump flow and head handling without the
                        ' pump-only labels, BEP label, warning and power column.
                        Case formusageEnum.formusageNonPumpJct
                            Select Case Me.ColDataType(eventArgs.Col)
                                Case colDataTypeEnum.colDataTypeVolMassFlow
                                    FlowType = GetFlowTypeFromComboText(CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)))
                                    UnitFamily = FlowParameterUnitType(FlowType)
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    Dim FlowText As String
                                    ' Flow type 3 is handled here as in pump mode: the units cell
                                    ' and the run-out label are blanked and the internal unit is
                                    ' empty.
                                    If FlowType <> 3 Then
                                        InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                        FlowText = Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString)
                                    Else
                                        InternalUnitString = "" 'for special case where the internal units (lb/hr) equals the final units (lb/hr)
                                        FlowText = ""
                                    End If
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, FlowText)
                                    Me.LBL_RunOutUnits.Text = FlowText

                                    Dim FlowCol = GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)
                                    Me.ColUnits(FlowCol) = InternalUnitString 'we have to use the internal string, not the custom display string

                                Case colDataTypeEnum.colDataTypeHeadPressure
                                    PressureType = GetPressureTypeFromComboText(CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)))
                                    UnitFamily = PressureParameterUnitType(PressureType)
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString))

                                    Dim HeadCol = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)
                                    Me.ColUnits(HeadCol) = InternalUnitString

                                    'pressure potentially could change from head to pressure or ratio. Set
                                    'the curve fit component listbox to match the pressure type
                                    Me.LST_CurveFitComponents.RENVEVIAList(GetCurveFitIndexForType(colDataTypeEnum.colDataTypeHeadPressure)).Name = PressureParameterText(PressureType, 0, 0, False)
                                    Me.LST_CurveFitComponents.Refresh()
                            End Select

                            Me.SetRefDensityFrame()

                        ' Property-table modes change nothing on a type-row edit, apart from the
                        ' graph and equation update that follows.
                        Case formusageEnum.formusageFluidProperties, formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties, formusageEnum.formusageSolidProperties

                        Case formusageEnum.formusageSpecialValve

                        ' Heat-exchanger modes handle flow without the flow type 3 case. The
                        ' heat-rate and overall coefficient columns use fixed unit families
                        ' instead of reading a type from the combo.
                        Case formusageEnum.formusageHexHeatRate, formusageEnum.formusageHexOverallHeatTransferCoefficient
                            Select Case Me.ColDataType(eventArgs.Col)
                                Case colDataTypeEnum.colDataTypeVolMassFlow
                                    FlowType = GetFlowTypeFromComboText(CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)))
                                    UnitFamily = FlowParameterUnitType(FlowType)
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString))

                                    Dim FlowCol = GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)
                                    Me.ColUnits(FlowCol) = InternalUnitString
                                Case colDataTypeEnum.colDataTypeHeatRate
                                    UnitFamily = 25 '  Heat Rate
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString))

                                    Dim HeatRateCol = GetGridColForDataType(colDataTypeEnum.colDataTypeHeatRate)
                                    Me.ColUnits(HeatRateCol) = InternalUnitString

                                Case colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient
                                    UnitFamily = 17 '  OverallHeatTransferCoefficient
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString))

                                    Dim OverallHeatTransferCoefficientCol = GetGridColForDataType(colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient)
                                    Me.ColUnits(OverallHeatTransferCoefficientCol) = InternalUnitString

                            End Select

                        ' Relief-valve columns follow the same pattern: choose a family, write the
                        ' preferred display unit to row 2, and store the internal unit in ColUnits
                        ' for that data type's column.
                        Case formusageEnum.formusageReliefValve
                            Select Case Me.ColDataType(eventArgs.Col)
                                Case colDataTypeEnum.colDataTypeHeadPressure
                                    PressureType = GetPressureTypeFromComboText(CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)))
                                    UnitFamily = PressureParameterUnitType(PressureType)
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString))

                                    Dim PressureCol = GetGridColForDataType(colDataTypeEnum.colDataTypeHeadPressure)
                                    Me.ColUnits(PressureCol) = InternalUnitString

                                Case colDataTypeEnum.colDataTypeCvVariable
                                    UnitFamily = 31 '  Cv Variable
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString))

                                    Dim CvVariableCol = GetGridColForDataType(colDataTypeEnum.colDataTypeCvVariable)
                                    Me.ColUnits(CvVariableCol) = InternalUnitString

                                Case colDataTypeEnum.colDataTypeKvVariable
                                    UnitFamily = 40 '  Kv Variable
                                    Me.ColUnitFamily(eventArgs.Col) = UnitFamily
                                    InternalUnitString = ComponentData.ParameterData.PreferredUnits(UnitFamily)
                                    .set_Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col, Units_Mod.GetCustomDisplayUnit(UnitFamily, InternalUnitString))

                                    Dim KvVariableCol = GetGridColForDataType(colDataTypeEnum.colDataTypeKvVariable)
                                    Me.ColUnits(KvVariableCol) = InternalUnitString

                            End Select
                    End Select
                    ' Graph and equation are rebuilt after every row-1 change, whichever mode
                    ' branch ran, so they reflect the new units.
                    UpdateGraph(-1)
                    Me.UpdateEqn()

                Case 2   'unit row

                    ' The family comes from ColUnitFamily, set by an earlier row-1 change or
                    ' elsewhere. The display text chosen in row 2 is converted back to an internal
                    ' unit within that family.
                    UnitFamily = Me.ColUnitFamily(eventArgs.Col)
                    InternalUnitString = GetRENVEVIAInternalUnit(UnitFamily, CStr(.Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col)))
                    ' RawUnits keeps the text exactly as displayed. It is copied to other cells
                    ' and labels, while the internal string goes to ColUnits and the property
                    ' objects.
                    Dim RawUnits As String = CStr(.Cell(CellPropertySettings.flexcpText, 2, eventArgs.Col))

                    ' ColUnits changes only when the converted unit is recognised. Otherwise the
                    ' column keeps its previous internal unit while the cell shows the new text.
                    ' The branches below still use InternalUnitString either way.
                    If UnitsExist(InternalUnitString) Then Me.ColUnits(eventArgs.Col) = InternalUnitString

                    ' The warning fires only for a unit change in the flow column, as long as a
                    ' runout flow rate is entered.
                    If Me.TXT_RunoutFlowRate.Text <> "" AndAlso Me.ColDataType(eventArgs.Col) = colDataTypeEnum.colDataTypeVolMassFlow Then
                        PressureString = "Warning: The flow rate units changed. The End of Curve Flow Rate value (on Configuration Data tab) may need to be adjusted."
                        ShowMessage(PressureString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    End If

                    Select Case mvarFormUsageType
                        Case formusageEnum.formusagePump

                            ' In pump mode, changing the head units also sets the NPSH column to
                            ' the same internal and displayed units, so the two columns always
                            ' share units.
                            If Me.ColDataType(eventArgs.Col) = colDataTypeEnum.colDataTypeHeadPressure Then
                                Dim NPSHCol = GetGridColForDataType(colDataTypeEnum.colDataTypeNPSH)
                                Me.ColUnits(NPSHCol) = InternalUnitString
                                .set_Cell(CellPropertySettings.flexcpText, 2, NPSHCol, RawUnits)
                            ElseIf Me.ColDataType(eventArgs.Col) = colDataTypeEnum.colDataTypeVolMassFlow Then
                                Me.LBL_RunOutUnits.Text = RawUnits
                                If EnableMisaVoFeatures Then
                                    Me.LBL_AORFlowUnits.Text = "Flow Units: " & RawUnits
                                Else
                                    Me.LBL_AORFlowUnitsLower.Text = RawUnits
                                    Me.LBL_AORFlowUnitsUpper.Text = RawUnits
                                End If

                                If Me.OPT_BEP_UserSpecified.Checked Then
                                    LBL_BEPUnits.Text = RawUnits
                                End If
                            End If

                        Case formusageEnum.formusageInsulationProperties
                            ' A non-negative ColPropertyObjIndex ties the column to a property
                            ' slot on the insulation object. Otherwise only a temperature column
                            ' updates the object's TemperatureUnits, and other columns leave it
                            ' unchanged.
                            If Me.ColPropertyObjIndex(eventArgs.Col) >= 0& Then
                                mvarInsulationObj.PropertyUnits(Me.ColPropertyObjIndex(eventArgs.Col)) = InternalUnitString
                            Else
                                If Me.ColDataType(eventArgs.Col) = colDataTypeEnum.colDataTypeTemperature Then mvarInsulationObj.TemperatureUnits = InternalUnitString
                            End If

                        Case formusageEnum.formusagePipeProperties
                            If Me.ColPropertyObjIndex(eventArgs.Col) >= 0& Then
                                mvarMaterialObj.PropertyUnits(Me.ColPropertyObjIndex(eventArgs.Col)) = InternalUnitString
                            Else
                                If Me.ColDataType(eventArgs.Col) = colDataTypeEnum.colDataTypeTemperature Then mvarMaterialObj.TemperatureUnits = InternalUnitString
                            End If

                        Case formusageEnum.formusageFluidProperties
                            If Me.ColPropertyObjIndex(eventArgs.Col) >= 0& Then
                                mvarFluidObj.PropertyUnits(Me.ColPropertyObjIndex(eventArgs.Col)) = InternalUnitString

                                Select Case Me.ColDataType(eventArgs.Col)
                                    Case colDataTypeEnum.colDataTypeEnthalpyTable
                                        Dim i As Integer
                                        ' The enthalpy table spans ten columns starting at
                                        ' FirstEnthalpyCol, and one unit change is copied to the
                                        ' other nine. For example, with FirstEnthalpyCol 5 and an
                                        ' edit in column 7, columns 5, 6 and 8 to 14 are updated.
                                        ' PropertyUnits above is set only for the edited column.
                                        For i = Me.FirstEnthalpyCol To Me.FirstEnthalpyCol + 9
                                            If i <> eventArgs.Col Then
                                                Me.ColUnits(i) = InternalUnitString
                                                .set_Cell(CellPropertySettings.flexcpText, 2, i, RawUnits)
                                            End If
                                        Next i

                                    Case colDataTypeEnum.colDataTypeDensityTable
                                        Dim i As Integer
                                        ' The density table follows the same ten-column rule,
                                        ' starting at FirstDensityCol.
                                        For i = Me.FirstDensityCol To Me.FirstDensityCol + 9
                                            If i <> eventArgs.Col Then
                                                Me.ColUnits(i) = InternalUnitString
                                                .set_Cell(CellPropertySettings.flexcpText, 2, i, RawUnits)
                                            End If
                                        Next i
                                End Select
                            Else
                                If Me.ColDataType(eventArgs.Col) = colDataTypeEnum.colDataTypeTemperature Then mvarFluidObj.TemperatureUnits = InternalUnitString
                            End If

                        ' Solid-property columns have no extra unit handling beyond ColUnits
                        ' above.
                        Case formusageEnum.formusageSolidProperties
                        Case formusageEnum.formusageNSLBinghamPlastic
                            ' For Bingham plastic data, the column two to the right receives the
                            ' same internal unit; for example, an edit in column 1 sets
                            ' ColUnits(3). Its displayed unit text is not changed.
                            Me.ColUnits(eventArgs.Col + 2) = InternalUnitString
                    End Select
                    UpdateGraph(-1)
                    Me.UpdateEqn()
            End Select


        End With

        ' Reached after any actual change in any row, so the constant headers are refreshed and
        ' the configuration is marked as being edited.
        Me.SetConstantGridHeaders()

        Me.PumpConfigDataStatus = ConfigStatus.statusEditing
    End Sub
    ' ReSharper disable once InconsistentNaming
    Private Sub GRD_FluidConstants_BeforeEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_FluidConstants.BeforeEdit
        ' The combo list is cleared first, so only cells given a list below show a dropdown and no
        ' list carries over from the previously edited cell.
        GRD_FluidConstants.ComboList = ""
        ' Only column 1, and rows 3 and 4 of column 2, get past this gate. Every other cell is
        ' cancelled before the Select is reached.
        If eventArgs.Col = 1 Or (eventArgs.Col = 2 And eventArgs.Row = 4) Or (eventArgs.Col = 2 And eventArgs.Row = 3) Then
            'go ahead
        Else
            eventArgs.Cancel = True
            Exit Sub
        End If
        With GRD_FluidConstants
            Select Case eventArgs.Col
                Case 1
                    'don't allow editing
                Case 2
                    Select Case eventArgs.Row
                        Case 1, 2, 5
                            'don't allow editing
                            eventArgs.Cancel = True
                        Case 3
                            ' Rows 3 and 4 of column 2 get unit lists from GetGridComboUnitString
                            ' for families 6 and 7 respectively.
                            .ComboList = GetGridComboUnitString(6, False)
                        Case 4
                            .ComboList = GetGridComboUnitString(7, False)
                    End Select
            End Select
        End With
    End Sub
    ' ReSharper disable once InconsistentNaming
    Private Sub GRD_FluidConstants_ComboCloseUp(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_FluidConstants.ComboCloseUp
        With GRD_FluidConstants
            ' This is the same no-change guard as in the data grid. When the value differs, only
            ' the cell text is updated, and nothing else is recomputed for fluid constants.
            If .EditText = .get_TextMatrix(eventArgs.Row, eventArgs.Col) Then Exit Sub 'no change, don't need to do anything
            Dim RawValue = .EditText
            .set_TextMatrix(eventArgs.Row, eventArgs.Col, .EditText)  'MUST UPDATE RENVEVIA CELL DISPLAY VALUE!!!!!
        End With
    End Sub
    ' ReSharper disable once InconsistentNaming
    Private Sub GRD_FluidConstants_StartEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_FluidConstants.StartEdit

    End Sub

    ' ReSharper disable once InconsistentNaming
    Private Sub GRD_MeshData_AfterEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_MeshData.AfterEdit
        ' Any edit in the mesh grid recomputes D50 and D85 from the whole grid.
        UpdateD50D85FromGrid()
    End Sub
    ' ReSharper disable once InconsistentNaming
    Private Sub GRD_MeshData_BeforeEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_MeshData.BeforeEdit
        ' The mesh data type selection decides which columns can be edited. When item 1 is
        ' selected, only column 2 (percentage left on mesh) can be edited. When item 0 or 2 is
        ' selected, every column except 0 can be edited. Any other selection puts no limit on
        ' editing.
        If CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(1) Then 'check percent

            If eventArgs.Col <> 2 Then
                eventArgs.Cancel = True
            End If

        ElseIf CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(0) Or CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(2) Then
            If eventArgs.Col = 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub
    ' ReSharper disable once InconsistentNaming
    Private Sub GRD_MeshData_ValidateEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_MeshData.ValidateEdit
        Dim ErrMessage As String
        With GRD_MeshData

            ' An empty entry skips every check and is accepted.
            If String.IsNullOrEmpty(.EditText) = False Then
                Dim TestValue As Single
                ' Any text that Single.TryParse rejects, such as "abc", shows the warning and
                ' cancels the edit.
                If Single.TryParse(.EditText, TestValue) = False Then
                    ErrMessage = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                Dim MeshDataHasError = False
                ' CheckParameterMagnitude works on a text box, so the entry is copied into
                ' TXT_CheckPct and that box's text is overwritten on every validation.
                Me.TXT_CheckPct.Text = .EditText

                Select Case eventArgs.Col
                    Case 2
                        ' Only column 2 is range-checked, between 0 and 100. For example, 120 sets
                        ' MeshDataHasError and the edit is cancelled. Other columns only need to
                        ' parse as a number.
                        CheckParameterMagnitude(Me.TXT_CheckPct, "Percentage Left on Mesh", 0.0, 0, 100.0, 0, MeshDataHasError, False, True, "")
                End Select

                If MeshDataHasError Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If

            End If
        End With

        ' Reached for empty entries and for entries that pass the checks, so the edit is accepted.
        eventArgs.Cancel = False
    End Sub
    ' ReSharper disable once InconsistentNaming
    Private Sub GRD_PressDensity_AfterEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PressDensity.AfterEdit

        ' After an edit in the pressure-density table, the constant grid headers are rebuilt to
        ' match.
        Me.SetConstantGridHeaders()
    End Sub
    ' ReSharper disable once InconsistentNaming
    Private Sub GRD_PressEnthalpy_AfterEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PressEnthalpy.AfterEdit
        ' Edits in the pressure-enthalpy table trigger the same header rebuild.
        SetConstantGridHeaders()
    End Sub

#End Region

End Class
