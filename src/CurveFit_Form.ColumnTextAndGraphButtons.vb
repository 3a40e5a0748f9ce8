' Supplies the curve fit form's column captions, the lookups from column data types to curve-fit
' list entries and charts, and the handlers behind its graph, selection and option controls.
' Captions come from each column's data type plus form state such as usage, pressure, flow and
' fluid settings, in a long descriptive form and a short symbol form. Data types are first turned
' into grid columns by GetGridColForDataType, and those column numbers are then matched against
' list item values and single-Y chart definitions. The eight maximum-X boxes are kept holding the
' same text: each graph update button reads its own box into mvarMaxGraphX, copies that text to
' the other seven, then redraws. Option and check handlers enable, clear or hide related inputs
' and move PumpConfigDataStatus.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraEditors

Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the caption for grid column nCol from ColDataType(nCol). The default is a descriptive
    ''' long form, and ShortForm True gives a compact symbol. Many cases read form state
    ''' (mvarFormUsageType, PressureType, PumpCompType, UsePressureNotDeltaP, mvarNSLRawDataType,
    ''' mvarFluidObj), so a caption built earlier goes stale when any of these change. Data types
    ''' without a case give an empty string.
    ''' </summary>
    Private Function GetColDataTypeStringForCol(ByVal nCol As Integer, Optional ByRef ShortForm As Boolean = False) As String

        If ShortForm = False Then
            Select Case ColDataType(nCol)
                Case colDataTypeEnum.colDataTypeCount
                    GetColDataTypeStringForCol = "Item Count"
                Case colDataTypeEnum.colDataTypeVolMassFlow
                    ' The long form passes 0 as the second argument of FlowParameterText, and the
                    ' short form passes 1.
                    GetColDataTypeStringForCol = Junction_Mod.FlowParameterText(FlowType, 0)
                Case colDataTypeEnum.colDataTypeHeadPressure
                    ' For pumps the third argument of PressureParameterText is chosen by case: 2
                    ' when PressureType is 8 or 9, otherwise 0 for a PAT component and 1 for any
                    ' other pump component. For example, PressureType 3 on a non-PAT pump passes
                    ' 1.
                    If mvarFormUsageType = formusageEnum.formusagePump Then
                        If PressureType = 8 Or PressureType = 9 Then
                            GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 2)
                        Else
                            If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then
                                GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 0)
                            Else
                                GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 1)
                            End If

                        End If
                    Else
                        ' A relief valve passes 2 when UsePressureNotDeltaP is True and 0
                        ' otherwise. Every usage other than pump or relief valve passes 0.
                        If mvarFormUsageType = formusageEnum.formusageReliefValve Then
                            If UsePressureNotDeltaP = True Then
                                GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 2)
                            Else
                                GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 0)
                            End If
                        Else
                            GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 0)
                        End If
                    End If
                Case colDataTypeEnum.colDataTypeNPSH
                    ' NPSH reuses the pressure text with the extra arguments 1 and True. The short
                    ' form at the NPSH case below passes 1 rather than 0 as the second argument.
                    GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 0, 1, True)

                Case colDataTypeEnum.colDataTypeEffPower
                    GetColDataTypeStringForCol = Junction_Mod.EfficiencyParameterText(PowerType)
                Case colDataTypeEnum.colDataTypeKVariable
                    GetColDataTypeStringForCol = "K Value"

                Case colDataTypeEnum.colDataTypeCvVariable
                    GetColDataTypeStringForCol = "Cv Value"

                Case colDataTypeEnum.colDataTypeKvVariable
                    GetColDataTypeStringForCol = "Kv Value"

                Case colDataTypeEnum.colDataTypeHeatRate
                    GetColDataTypeStringForCol = "Heat Rate"

                Case colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient
                    GetColDataTypeStringForCol = "Overall U"

                Case colDataTypeEnum.colDataTypeSpecificHeat
                    GetColDataTypeStringForCol = "Specific Heat"

                ' The long form gives plain density and density-table columns the same "Density"
                ' caption. The short form tells them apart by the pressure of each table column.
                Case colDataTypeEnum.colDataTypeDensity, colDataTypeEnum.colDataTypeDensityTable
                    GetColDataTypeStringForCol = "Density"

                Case colDataTypeEnum.colDataTypeEnthalpyTable
                    GetColDataTypeStringForCol = "Enthalpy"

                Case colDataTypeEnum.colDataTypeRidityCoeff
                    GetColDataTypeStringForCol = "Plastic Viscosity"

                Case colDataTypeEnum.colDataTypeShearRate
                    GetColDataTypeStringForCol = "Shear Rate"

                Case colDataTypeEnum.colDataTypeShearStress
                    GetColDataTypeStringForCol = "Shear Stress"

                Case colDataTypeEnum.colDataTypeLogShearRate
                    ' The long caption depends on usage. Power-law usage gives a log caption, with
                    ' the (1+3n)/4n correction when mvarNSLRawDataType is 0. Herschel-Bulkley
                    ' usage shows (Shear Rate)^n whatever the raw data type. Any other usage shows
                    ' the shear rate without a log, corrected the same way when the raw data type
                    ' is 0.
                    If mvarFormUsageType = formusageEnum.formusageNSLPowerLaw Then
                        If mvarNSLRawDataType = 0 Then
                            GetColDataTypeStringForCol = "Log(Shear Rate * (1+3n)/4n)"
                        Else
                            GetColDataTypeStringForCol = "Log(Shear Rate)"
                        End If
                    ElseIf mvarFormUsageType = formusageEnum.formusageNSLHerschelBulkley Then
                        GetColDataTypeStringForCol = "(Shear Rate)^n"
                    Else
                        If mvarNSLRawDataType = 0 Then
                            GetColDataTypeStringForCol = "Shear Rate * (1+3n)/4n"
                        Else
                            GetColDataTypeStringForCol = "Shear Rate"
                        End If
                    End If

                Case colDataTypeEnum.colDataTypeLogShearStress
                    GetColDataTypeStringForCol = "Log(Shear Stress)"

                Case colDataTypeEnum.colDataTypeSolidRatio
                    GetColDataTypeStringForCol = "Solid Ratio"

                Case colDataTypeEnum.colDataTypeTemperature
                    GetColDataTypeStringForCol = "Temperature"

                Case colDataTypeEnum.colDataTypeThermalConductivity
                    GetColDataTypeStringForCol = "Thermal Conductivity"

                Case colDataTypeEnum.colDataTypeVaporPressure
                    GetColDataTypeStringForCol = "Vapor Pressure"

                Case colDataTypeEnum.colDataTypeViscosity
                    GetColDataTypeStringForCol = "Viscosity"

                Case colDataTypeEnum.colDataTypeBulkModulus
                    ' Only fluid-property usage calls this column Bulk Modulus, and every other
                    ' usage calls it Modulus of Elasticity. The short form makes the same split as
                    ' K versus E.
                    If mvarFormUsageType = formusageEnum.formusageFluidProperties Then
                        GetColDataTypeStringForCol = "Bulk Modulus"
                    Else
                        GetColDataTypeStringForCol = "Modulus of Elasticity"
                    End If

                Case colDataTypeEnum.colDataTypePoissonRatio
                    GetColDataTypeStringForCol = "Poisson Ratio"

                Case colDataTypeEnum.colDataTypeTime
                    GetColDataTypeStringForCol = "Time"

                Case colDataTypeEnum.colDataTypeYieldStress
                    GetColDataTypeStringForCol = "Yield Stress"

                Case colDataTypeEnum.colDataTypeAcceleration
                    GetColDataTypeStringForCol = "Deceleration"

                Case colDataTypeEnum.colDataTypeVelocity
                    GetColDataTypeStringForCol = "Velocity"

                Case colDataTypeEnum.colDataTypePowerLawK
                    ' The long caption follows the fluid object's independent variable type,
                    ' naming the coefficient either for the temperature power law or for
                    ' Herschel-Bulkley.
                    Select Case mvarFluidObj.IndependentVariableType
                        Case variablepropertyCode.varpropTemperaturePowerLaw
                            GetColDataTypeStringForCol = "Power Law K"
                        Case variablepropertyCode.varpropHerschelBulkley
                            GetColDataTypeStringForCol = "H-B K"
                    End Select
                Case colDataTypeEnum.colDataTypePowerLawN
                    Select Case mvarFluidObj.IndependentVariableType
                        Case variablepropertyCode.varpropTemperaturePowerLaw
                            GetColDataTypeStringForCol = "Power Law n"
                        Case variablepropertyCode.varpropHerschelBulkley
                            GetColDataTypeStringForCol = "H-B n"
                    End Select
                Case Else
                    GetColDataTypeStringForCol = ""
            End Select
        Else
            ' Short captions are symbols. Head/pressure here ignores the relief-valve and PAT
            ' distinctions of the long form: pump usage passes 1 and every other usage passes 0.
            Select Case ColDataType(nCol)
                Case colDataTypeEnum.colDataTypeCount
                    GetColDataTypeStringForCol = "Count"

                Case colDataTypeEnum.colDataTypeVolMassFlow
                    GetColDataTypeStringForCol = Junction_Mod.FlowParameterText(FlowType, 1)

                Case colDataTypeEnum.colDataTypeHeadPressure
                    If mvarFormUsageType = formusageEnum.formusagePump Then
                        GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 1, 1, False)
                    Else
                        GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 0, 1, False)
                    End If

                Case colDataTypeEnum.colDataTypeNPSH
                    GetColDataTypeStringForCol = Junction_Mod.PressureParameterText(PressureType, 1, 1, True)

                Case colDataTypeEnum.colDataTypeEffPower
                    GetColDataTypeStringForCol = Junction_Mod.EfficiencyParameterText(PowerType, 0)

                Case colDataTypeEnum.colDataTypeKVariable
                    GetColDataTypeStringForCol = "K"

                Case colDataTypeEnum.colDataTypeCvVariable
                    GetColDataTypeStringForCol = "Cv"

                Case colDataTypeEnum.colDataTypeKvVariable
                    GetColDataTypeStringForCol = "Kv"

                Case colDataTypeEnum.colDataTypeHeatRate
                    GetColDataTypeStringForCol = "q"

                Case colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient
                    GetColDataTypeStringForCol = "U"

                Case colDataTypeEnum.colDataTypeDensity
                    GetColDataTypeStringForCol = "Rho"

                Case colDataTypeEnum.colDataTypeEnthalpyTable
                    ' Index is the 1-based row of GRD_PressEnthalpy found from the column's offset
                    ' from FirstEnthalpyCol, so nCol must not be below FirstEnthalpyCol. For
                    ' example, nCol 7 with FirstEnthalpyCol 5 reads row 3. A pressure of "100" in
                    ' that row's column 1 gives "H @ P=100", and a blank cell gives "H @ P3".
                    Dim Index As Integer = nCol - FirstEnthalpyCol + 1
                    If GRD_PressEnthalpy.TextMatrix(Index, 1).Trim.Length > 0 Then
                        GetColDataTypeStringForCol = "H @ P=" & GRD_PressEnthalpy.TextMatrix(Index, 1).Trim
                    Else
                        GetColDataTypeStringForCol = "H @ P" & Index.ToString
                    End If
                Case colDataTypeEnum.colDataTypeDensityTable
                    ' Same mapping for density tables, offset from FirstDensityCol into
                    ' GRD_PressDensity. A blank pressure in row 2 gives "Rho @ P2".
                    Dim Index As Integer = nCol - FirstDensityCol + 1
                    If GRD_PressDensity.TextMatrix(Index, 1).Trim.Length > 0 Then
                        GetColDataTypeStringForCol = "Rho @ P=" & GRD_PressDensity.TextMatrix(Index, 1).Trim
                    Else
                        GetColDataTypeStringForCol = "Rho @ P" & Index.ToString
                    End If

                Case colDataTypeEnum.colDataTypeRidityCoeff
                    GetColDataTypeStringForCol = "Plast. Visc."

                Case colDataTypeEnum.colDataTypeShearRate
                    ' Raw data type 0 labels shear rate as 8V/D, and any other type labels it
                    ' du/dy. The log caption below wraps the same symbol and adds the (1+3n)/4n
                    ' factor only for type 0. Unlike the long form, it does not vary with usage.
                    If mvarNSLRawDataType = 0 Then
                        GetColDataTypeStringForCol = "8V/D"
                    Else
                        GetColDataTypeStringForCol = "du/dy"
                    End If
                Case colDataTypeEnum.colDataTypeShearStress
                    GetColDataTypeStringForCol = "Tau"

                Case colDataTypeEnum.colDataTypeLogShearRate
                    If mvarNSLRawDataType = 0 Then
                        GetColDataTypeStringForCol = "Log(8V/D*(1+3n)/4n)"
                    Else
                        GetColDataTypeStringForCol = "Log(du/dy)"
                    End If
                Case colDataTypeEnum.colDataTypeLogShearStress
                    GetColDataTypeStringForCol = "Log(Tau)"

                Case colDataTypeEnum.colDataTypeSolidRatio
                    GetColDataTypeStringForCol = "% Solid"

                Case colDataTypeEnum.colDataTypeSpecificHeat
                    GetColDataTypeStringForCol = "cp"

                Case colDataTypeEnum.colDataTypeTemperature
                    GetColDataTypeStringForCol = "T"

                Case colDataTypeEnum.colDataTypeThermalConductivity
                    GetColDataTypeStringForCol = "k"

                Case colDataTypeEnum.colDataTypeVaporPressure
                    GetColDataTypeStringForCol = "Pv"

                Case colDataTypeEnum.colDataTypeViscosity
                    GetColDataTypeStringForCol = "Mu"

                Case colDataTypeEnum.colDataTypeBulkModulus
                    If mvarFormUsageType = formusageEnum.formusageFluidProperties Then
                        GetColDataTypeStringForCol = "K"
                    Else
                        GetColDataTypeStringForCol = "E"
                    End If

                Case colDataTypeEnum.colDataTypePoissonRatio
                    GetColDataTypeStringForCol = "nu"

                Case colDataTypeEnum.colDataTypeTime
                    GetColDataTypeStringForCol = "t"

                Case colDataTypeEnum.colDataTypeYieldStress
                    GetColDataTypeStringForCol = "Yld Stress"

                Case colDataTypeEnum.colDataTypeAcceleration
                    GetColDataTypeStringForCol = "Decel."

                Case colDataTypeEnum.colDataTypeVelocity
                    GetColDataTypeStringForCol = "Vel"

                ' Short power-law captions are plain K and n, whatever the fluid's independent
                ' variable type.
                Case colDataTypeEnum.colDataTypePowerLawK
                    GetColDataTypeStringForCol = "K"

                Case colDataTypeEnum.colDataTypePowerLawN
                    GetColDataTypeStringForCol = "n"

                Case Else
                    GetColDataTypeStringForCol = ""
            End Select
        End If


    End Function


    ''' <summary>
    ''' Finds the position in LST_CurveFitComponents of the first entry whose Value equals the grid
    ''' column for CurveDataType, using a linear scan. It returns -1 when no entry holds that
    ''' column, so a caller must test for -1 before using the result as an index.
    ''' </summary>
    Private Function GetCurveFitIndexForType(ByVal CurveDataType As colDataTypeEnum) As Integer
        Dim ColIndex As Integer = GetGridColForDataType(CurveDataType)
        Dim ListIndex As Integer
        With LST_CurveFitComponents
            For ListIndex = 0 To .RENVEVIAList.Count - 1
                If .RENVEVIAList(ListIndex).Value = ColIndex Then
                    GetCurveFitIndexForType = ListIndex
                    Exit Function
                End If
            Next ListIndex
        End With
        ' Reached when the scan finds nothing, which includes an empty list.
        GetCurveFitIndexForType = -1
    End Function

    ''' <summary>
    ''' Scans the NumDataCharts chart definitions for the first one that plots exactly one Y column,
    ''' held in YCol(1), equal to the grid column for CurveDataType. It returns -1 if there is none.
    ''' </summary>
    Private Function GetGraphIndexForType(ByVal CurveDataType As colDataTypeEnum) As Integer
        Dim ColIndex As Integer = GetGridColForDataType(CurveDataType)
        Dim ChartIndex As Integer
        For ChartIndex = 0 To NumDataCharts - 1
            With DataChartDefinition(ChartIndex)
                ' A chart with two or more Y columns is skipped even when one of them is the
                ' wanted column.
                If .NumYCols = 1 Then
                    If .YCol(1) = ColIndex Then
                        GetGraphIndexForType = ChartIndex
                        Exit Function
                    End If
                End If
            End With
        Next ChartIndex
        GetGraphIndexForType = -1
    End Function


    ''' <summary>
    ''' Sets LoadFlag and shows the wait cursor, and neither is reset here. It then limits GRD_Data
    ''' through SetGridMaxRows with 3, fills the impeller-diameter unit combo for unit family 10,
    ''' and loads the two standard curve fit types with the first one selected.
    ''' </summary>
    Private Sub LoadFormControls()
        LoadFlag = True


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        CommonControls.SetGridMaxRows(GRD_Data, 3)

        'load the units combobox with the appropriate units
        Units_Mod.LoadUnitsInCombo(CMB_ImpellerDiaUnits, 10)

        'graph tab options
        LoadCurveFitTypes(LST_CurveFitType, 0, True)

    End Sub

    ''' <summary>
    ''' Adds curve fit types to a list between BindStart and BindEnd, giving each item its code as
    ''' its Value. SpecialType 0 adds codes 1 and 2 (Polynomial, Interpolated X-Y Data). Any other
    ''' SpecialType adds only that code, so -2 adds "Variable K" with Value -2.
    ''' </summary>
    Private Sub LoadCurveFitTypes(ByRef ListName As RENVEVIAListBox, Optional ByRef SpecialType As Integer = 0, Optional ByRef SetListIndex As Boolean = True)
        Dim Index As Integer
        With ListName
            .BindStart()
            If SpecialType = 0 Then
                For Index = 1 To 2
                    .RENVEVIAListAdd(GetCurveFitTypeText(Index), Index)
                Next Index
            Else
                .RENVEVIAListAdd(GetCurveFitTypeText(SpecialType), SpecialType)
            End If
            .BindEnd()
            ' The Count test avoids setting SelectedIndex 0 on a list that received no items.
            If SetListIndex And .RENVEVIAList.Count > 0 Then
                .SelectedIndex = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Maps curve fit codes to captions. The default loop in LoadCurveFitTypes supplies only 1 and
    ''' 2, so -2 and -4 appear only when passed as SpecialType.
    ''' </summary>
    Private Function GetCurveFitTypeText(ByRef Index As Integer) As String
        Select Case Index
            Case 1
                GetCurveFitTypeText = "Polynomial"

            Case -2
                GetCurveFitTypeText = "Variable K"

            Case 2
                GetCurveFitTypeText = "Interpolated X-Y Data"

            Case -4
                GetCurveFitTypeText = "Pressure Ratio"

        End Select
    End Function

    ''' <summary>
    ''' The three selection buttons share CommonControls.ListSelect on LST_CurveFitComponents and
    ''' differ only in the mode code: -1 for Select All, 0 for Select None and 1 for Invert.
    ''' </summary>
    Private Sub BTN_Select_All_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Select_All.Click
        CommonControls.ListSelect(-1, LST_CurveFitComponents, True)
    End Sub
    Private Sub BTN_Select_None_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Select_None.Click
        CommonControls.ListSelect(0, LST_CurveFitComponents, True)
    End Sub

    Private Sub BTN_Select_Invert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Select_Invert.Click
        CommonControls.ListSelect(1, LST_CurveFitComponents, True)
    End Sub

    ''' <summary>
    ''' The box's value is read into mvarMaxGraphX before anything else. Calling the Leave handler
    ''' directly copies the text to the other seven boxes even if this box never lost focus.
    ''' UpdateGraph(-1) then redraws with the new limit.
    ''' </summary>
    Private Sub BTN_UpdateGraph_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph_0.Click
        mvarMaxGraphX = CommonNumbers.CSingle(TXT_MaxX_0.Text, False, False)
        TXT_MaxX_0_Leave(TXT_MaxX_0, New System.EventArgs())
        UpdateGraph(-1)
    End Sub
    ''' <summary>
    ''' Same read, copy and redraw sequence as button 0, driven by box 1.
    ''' </summary>
    Private Sub BTN_UpdateGraph_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph_1.Click
        mvarMaxGraphX = CommonNumbers.CSingle(TXT_MaxX_1.Text, False, False)
        TXT_MaxX_1_Leave(TXT_MaxX_1, New System.EventArgs())
        UpdateGraph(-1)
    End Sub
    ''' <summary>
    ''' Same sequence, driven by box 2.
    ''' </summary>
    Private Sub BTN_UpdateGraph_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph_2.Click
        mvarMaxGraphX = CommonNumbers.CSingle(TXT_MaxX_2.Text, False, False)
        TXT_MaxX_2_Leave(TXT_MaxX_2, New System.EventArgs())
        UpdateGraph(-1)
    End Sub
    ''' <summary>
    ''' Same sequence, driven by box 3.
    ''' </summary>
    Private Sub BTN_UpdateGraph_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph_3.Click
        mvarMaxGraphX = CommonNumbers.CSingle(TXT_MaxX_3.Text, False, False)
        TXT_MaxX_3_Leave(TXT_MaxX_3, New System.EventArgs())
        UpdateGraph(-1)
    End Sub

    ''' <summary>
    ''' Same sequence, driven by box 4.
    ''' </summary>
    Private Sub BTN_UpdateGraph_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph_4.Click
        mvarMaxGraphX = CommonNumbers.CSingle(TXT_MaxX_4.Text, False, False)
        TXT_MaxX_4_Leave(TXT_MaxX_4, New System.EventArgs())
        UpdateGraph(-1)
    End Sub

    ''' <summary>
    ''' Same sequence, driven by box 5.
    ''' </summary>
    Private Sub BTN_UpdateGraph_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph_5.Click
        mvarMaxGraphX = CommonNumbers.CSingle(TXT_MaxX_5.Text, False, False)
        TXT_MaxX_5_Leave(TXT_MaxX_5, New System.EventArgs())
        UpdateGraph(-1)
    End Sub
    ''' <summary>
    ''' Same sequence, driven by box 6.
    ''' </summary>
    Private Sub BTN_UpdateGraph_6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph_6.Click
        mvarMaxGraphX = CommonNumbers.CSingle(TXT_MaxX_6.Text, False, False)
        TXT_MaxX_6_Leave(TXT_MaxX_6, New System.EventArgs())
        UpdateGraph(-1)
    End Sub
    ''' <summary>
    ''' Same sequence, driven by box 7.
    ''' </summary>
    Private Sub BTN_UpdateGraph_7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph_7.Click
        mvarMaxGraphX = CommonNumbers.CSingle(TXT_MaxX_7.Text, False, False)
        TXT_MaxX_7_Leave(TXT_MaxX_7, New System.EventArgs())
        UpdateGraph(-1)
    End Sub

    ''' <summary>
    ''' Copies box 0's text into boxes 1 to 7 so all eight hold the same maximum X. Assigning Text
    ''' does not raise Leave, so these copies do not set off the other seven handlers.
    ''' </summary>
    Private Sub TXT_MaxX_0_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxX_0.Leave
        TXT_MaxX_1.Text = TXT_MaxX_0.Text
        TXT_MaxX_2.Text = TXT_MaxX_0.Text
        TXT_MaxX_3.Text = TXT_MaxX_0.Text
        TXT_MaxX_4.Text = TXT_MaxX_0.Text
        TXT_MaxX_5.Text = TXT_MaxX_0.Text
        TXT_MaxX_6.Text = TXT_MaxX_0.Text
        TXT_MaxX_7.Text = TXT_MaxX_0.Text
    End Sub
    ''' <summary>
    ''' Mirrors box 1 into the other seven boxes.
    ''' </summary>
    Private Sub TXT_MaxX_1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxX_1.Leave
        TXT_MaxX_0.Text = TXT_MaxX_1.Text
        TXT_MaxX_2.Text = TXT_MaxX_1.Text
        TXT_MaxX_3.Text = TXT_MaxX_1.Text
        TXT_MaxX_4.Text = TXT_MaxX_1.Text
        TXT_MaxX_5.Text = TXT_MaxX_1.Text
        TXT_MaxX_6.Text = TXT_MaxX_1.Text
        TXT_MaxX_7.Text = TXT_MaxX_1.Text
    End Sub
    ''' <summary>
    ''' Mirrors box 2 into the other seven boxes.
    ''' </summary>
    Private Sub TXT_MaxX_2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxX_2.Leave
        TXT_MaxX_0.Text = TXT_MaxX_2.Text
        TXT_MaxX_1.Text = TXT_MaxX_2.Text
        TXT_MaxX_3.Text = TXT_MaxX_2.Text
        TXT_MaxX_4.Text = TXT_MaxX_2.Text
        TXT_MaxX_5.Text = TXT_MaxX_2.Text
        TXT_MaxX_6.Text = TXT_MaxX_2.Text
        TXT_MaxX_7.Text = TXT_MaxX_2.Text
    End Sub
    ''' <summary>
    ''' Mirrors box 3 into the other seven boxes.
    ''' </summary>
    Private Sub TXT_MaxX_3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxX_3.Leave
        TXT_MaxX_0.Text = TXT_MaxX_3.Text
        TXT_MaxX_1.Text = TXT_MaxX_3.Text
        TXT_MaxX_2.Text = TXT_MaxX_3.Text
        TXT_MaxX_4.Text = TXT_MaxX_3.Text
        TXT_MaxX_5.Text = TXT_MaxX_3.Text
        TXT_MaxX_6.Text = TXT_MaxX_3.Text
        TXT_MaxX_7.Text = TXT_MaxX_3.Text
    End Sub

    ''' <summary>
    ''' Mirrors box 4 into the other seven boxes.
    ''' </summary>
    Private Sub TXT_MaxX_4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxX_4.Leave
        TXT_MaxX_0.Text = TXT_MaxX_4.Text
        TXT_MaxX_1.Text = TXT_MaxX_4.Text
        TXT_MaxX_2.Text = TXT_MaxX_4.Text
        TXT_MaxX_3.Text = TXT_MaxX_4.Text
        TXT_MaxX_5.Text = TXT_MaxX_4.Text
        TXT_MaxX_6.Text = TXT_MaxX_4.Text
        TXT_MaxX_7.Text = TXT_MaxX_4.Text
    End Sub
    ''' <summary>
    ''' Mirrors box 5 into the other seven boxes.
    ''' </summary>
    Private Sub TXT_MaxX_5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxX_5.Leave
        TXT_MaxX_0.Text = TXT_MaxX_5.Text
        TXT_MaxX_1.Text = TXT_MaxX_5.Text
        TXT_MaxX_2.Text = TXT_MaxX_5.Text
        TXT_MaxX_3.Text = TXT_MaxX_5.Text
        TXT_MaxX_4.Text = TXT_MaxX_5.Text
        TXT_MaxX_6.Text = TXT_MaxX_5.Text
        TXT_MaxX_7.Text = TXT_MaxX_5.Text
    End Sub
    ''' <summary>
    ''' Mirrors box 6 into the other seven boxes.
    ''' </summary>
    Private Sub TXT_MaxX_6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxX_6.Leave
        TXT_MaxX_0.Text = TXT_MaxX_6.Text
        TXT_MaxX_1.Text = TXT_MaxX_6.Text
        TXT_MaxX_2.Text = TXT_MaxX_6.Text
        TXT_MaxX_3.Text = TXT_MaxX_6.Text
        TXT_MaxX_4.Text = TXT_MaxX_6.Text
        TXT_MaxX_5.Text = TXT_MaxX_6.Text
        TXT_MaxX_7.Text = TXT_MaxX_6.Text
    End Sub
    ''' <summary>
    ''' Mirrors box 7 into the other seven boxes.
    ''' </summary>
    Private Sub TXT_MaxX_7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxX_7.Leave
        TXT_MaxX_0.Text = TXT_MaxX_7.Text
        TXT_MaxX_1.Text = TXT_MaxX_7.Text
        TXT_MaxX_2.Text = TXT_MaxX_7.Text
        TXT_MaxX_3.Text = TXT_MaxX_7.Text
        TXT_MaxX_4.Text = TXT_MaxX_7.Text
        TXT_MaxX_5.Text = TXT_MaxX_7.Text
        TXT_MaxX_6.Text = TXT_MaxX_7.Text
    End Sub
    ''' <summary>
    ''' Writes one value into all eight maximum-X boxes, or blanks all eight for a value at or below
    ''' -99999. NewValue is passed ByRef but is not changed.
    ''' </summary>
    Private Sub SetAllMaxXTextTo(ByRef NewValue As Single)

        ' The test is strict, so exactly -99999 blanks the boxes while -99998 is shown.
        If NewValue > -99999.0F Then
            Dim TextValue As String
            ' With Option Strict Off the Single converts to text implicitly under the current
            ' culture, so 150 is shown as "150".
            TextValue = NewValue
            TXT_MaxX_0.Text = TextValue
            TXT_MaxX_1.Text = TextValue
            TXT_MaxX_2.Text = TextValue
            TXT_MaxX_3.Text = TextValue
            TXT_MaxX_4.Text = TextValue
            TXT_MaxX_5.Text = TextValue
            TXT_MaxX_6.Text = TextValue
            TXT_MaxX_7.Text = TextValue
        Else
            TXT_MaxX_0.Text = ""
            TXT_MaxX_1.Text = ""
            TXT_MaxX_2.Text = ""
            TXT_MaxX_3.Text = ""
            TXT_MaxX_4.Text = ""
            TXT_MaxX_5.Text = ""
            TXT_MaxX_6.Text = ""
            TXT_MaxX_7.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Choosing the calculated M clears TXT_MValue, makes it non-editable and disables
    ''' BTN_SlurryCalcM.
    ''' </summary>
    Private Sub OPT_MCalc_Calculated_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_MCalc_Calculated.CheckedChanged
        TXT_MValue.Text = ""
        CommonControls.EnableTextBox(TXT_MValue, False, False, False)
        CommonControls.ChangeTextBoxEditing(False, TXT_MValue)
        BTN_SlurryCalcM.Enabled = False
    End Sub

    ''' <summary>
    ''' Choosing a user-entered M re-enables editing and the calculate button but keeps any text
    ''' already present.
    ''' </summary>
    Private Sub OPT_MCalc_User_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_MCalc_User.CheckedChanged
        CommonControls.EnableTextBox(TXT_MValue, True, False, False)
        CommonControls.ChangeTextBoxEditing(True, TXT_MValue)
        BTN_SlurryCalcM.Enabled = True
    End Sub

    Private Sub OPT_BEP_Calculate_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_BEP_Calculate.CheckedChanged

        ' CheckedChanged is raised both when an option is cleared and when it is set. Leaving on
        ' False means only the newly selected option acts.
        If OPT_BEP_Calculate.Checked = False Then
            Exit Sub
        End If

        ' Switching the BEP source marks the curve as statusCurveDone unless the status is
        ' statusEditing, which is left unchanged.
        If PumpConfigDataStatus <> ConfigStatus.statusEditing Then
            PumpConfigDataStatus = ConfigStatus.statusCurveDone
        End If

        ' A calculated BEP needs no input, so the box and its unit label are disabled and emptied.
        CommonControls.EnableTextBox(TXT_BEP, False, False, False)
        LBL_BEPUnits.Enabled = False
        TXT_BEP.Text = ""
        LBL_BEPUnits.Text = ""

    End Sub

    Private Sub OPT_BEP_UserSpecified_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_BEP_UserSpecified.CheckedChanged
        If OPT_BEP_UserSpecified.Checked = False Then
            Exit Sub
        End If

        If PumpConfigDataStatus <> ConfigStatus.statusEditing Then
            PumpConfigDataStatus = ConfigStatus.statusCurveDone
        End If

        ' A user-specified BEP starts empty, and its unit label is set to the units of the flow
        ' column.
        CommonControls.EnableTextBox(TXT_BEP, True, False, False)
        LBL_BEPUnits.Enabled = True
        TXT_BEP.Text = ""
        ' The label uses the unit family and unit index of the grid column that holds the
        ' volume/mass flow data.
        LBL_BEPUnits.Text = Units_Mod.GetCustomDisplayUnit(ColUnitFamily(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)), ColUnits(GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow)))

    End Sub

    ''' <summary>
    ''' Checked shows the solid property inputs, hides every graph tab and the pump data tab, and
    ''' sets statusEditing. Unchecked reverses the inputs and the pump data tab. The Indeterminate
    ''' state matches no case and changes nothing.
    ''' </summary>
    Private Sub CHK_ConstantSolidProps_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ConstantSolidProps.CheckedChanged
        Select Case CHK_ConstantSolidProps.CheckState
            Case System.Windows.Forms.CheckState.Checked
                LBL_SolidTempUnits.Visible = True
                CMB_SolidTemperatureUnits.Visible = True
                LBL_SolidDensity.Visible = True
                TXT_SolidDensity.Visible = True
                CMB_SolidDensityUnits.Visible = True
                LBL_SolidSpecifiHeat.Visible = True
                TXT_SolidSpecificHeat.Visible = True
                CMB_SolidSpecificHeatUnits.Visible = True
                LBL_SolidConductivity.Visible = True
                TXT_SolidConductivity.Visible = True
                CMB_SolidConductivityUnits.Visible = True
                LBL_PropNote.Visible = False
                TAB_Graph_0.TabVisible = False
                TAB_Graph_1.TabVisible = False
                TAB_Graph_2.TabVisible = False
                TAB_Graph_3.TabVisible = False
                TAB_Graph_4.TabVisible = False
                TAB_Graph_5.TabVisible = False
                TAB_Graph_6.TabVisible = False
                TAB_Graph_7.TabVisible = False
                ' Always hide pump data tab
                TAB_PumpData.TabVisible = False
                ' While the status is statusEditing, the BEP option handlers leave it as it is
                ' instead of setting statusCurveDone.
                PumpConfigDataStatus = ConfigStatus.statusEditing

            ' Unchecking hides the solid inputs, shows the property note and the pump data tab,
            ' and returns TAB_Data to its first page. Graph tab visibility is not changed in this
            ' branch.
            Case System.Windows.Forms.CheckState.Unchecked
                LBL_SolidTempUnits.Visible = False
                CMB_SolidTemperatureUnits.Visible = False
                LBL_SolidDensity.Visible = False
                TXT_SolidDensity.Visible = False
                CMB_SolidDensityUnits.Visible = False
                LBL_SolidSpecifiHeat.Visible = False
                TXT_SolidSpecificHeat.Visible = False
                CMB_SolidSpecificHeatUnits.Visible = False
                LBL_SolidConductivity.Visible = False
                TXT_SolidConductivity.Visible = False
                CMB_SolidConductivityUnits.Visible = False
                LBL_PropNote.Visible = True
                TAB_PumpData.TabVisible = True
                TAB_Data.SelectedIndex = 0
        End Select
    End Sub

End Class
