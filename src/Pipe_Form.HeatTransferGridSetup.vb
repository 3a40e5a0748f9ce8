' Option Compare Text makes string tests here, such as the "None" units check, case-insensitive.
' The code sets up the heat-transfer side of the pipe form. It fills the insulation data-source
' combo and the resistance-type combo from the current material, size, type and geometry
' selections. It lays out the 8-row by 7-column resistance grid with defaults from the component
' library, decides which grid cells may be edited, and recomputes the hydraulic diameter for
' non-circular shapes. Each routine reads the material, size and type combos afresh, treating an
' empty size or type combo as -1, and looks into the library only when a type above 0 is selected.
Option Compare Text

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "HeatTransfer"

    ''' <summary>
    ''' Builds the list from two independent checks: whether the selected material, size and type
    ''' have library insulation data sets, and whether any custom insulations exist at all.
    ''' </summary>
    Friend Sub SetupInsulationDataSources()
        'if there are no insulations for the size/schedule defined, or if there are none in the database at all,
        'then we remove the options to get them from the library
        Dim MaterialIndex As Integer = CMB_Material.RENVEVIAListSelectedValue
        ' An empty size or type combo gives -1; the material value is read without that guard.
        Dim sizeindex As Integer = If(CMB_Size.SelectedItem Is Nothing, -1, CMB_Size.RENVEVIAListSelectedValue)
        Dim TypeIndex As Integer = If(CMB_Type.SelectedItem Is Nothing, -1, CMB_Type.RENVEVIAListSelectedValue)
        Dim InsulationsDefined As Boolean
        ' A type of 0 or -1 counts as no library insulation, so PipeMaterialList is never indexed
        ' without a selected type.
        If TypeIndex > 0 Then
            With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(sizeindex).PipeType(TypeIndex)
                If .NumInsulationDataSets(-1, -1) > 0 Then
                    InsulationsDefined = True
                Else
                    InsulationsDefined = False
                End If
            End With
        Else
            InsulationsDefined = False
        End If
        Dim InsulationsCustom As Boolean
        ' Custom insulations do not depend on the pipe selection, so only their total count
        ' matters.
        If ComponentData.NumCustomInsulations > 0 Then
            InsulationsCustom = True
        Else
            InsulationsCustom = False
        End If
        With CMB_InsulationDataSource
            ' The previous choice is restored by its value, when the rebuilt list still offers it.
            Dim selectvalue As Integer = If(.SelectedItem Is Nothing, -1, .RENVEVIAListSelectedValue)
            ' Every branch calls BindEnd before restoring the selection, so RENVEVIAListGetIndex
            ' searches the finished list.
            .BindStart()
            ' User Entered is always offered and always last. When nothing was chosen before, or the
            ' choice is no longer offered, the library is preferred over the custom library, and
            ' User Entered is picked only when neither has data.
            If (InsulationsDefined = True And InsulationsCustom = True) Then
                .RENVEVIAListAdd(KSourceText(1), eInsulationDataSource.From_Library)
                .RENVEVIAListAdd(KSourceText(2), eInsulationDataSource.From_Custom_Library)
                .RENVEVIAListAdd(KSourceText(0), eInsulationDataSource.User_Entered)
                .BindEnd()

                ' A previous value of -1, from an empty combo, is never in the list, so it always
                ' takes the default branch.
                If .RENVEVIAListGetIndex(selectvalue) <> -1 Then
                    .RENVEVIAListSetSelectedItem(selectvalue, True)
                Else
                    .RENVEVIAListSetSelectedItem(eInsulationDataSource.From_Library, True)
                End If
            ElseIf (InsulationsDefined = True) Then
                .RENVEVIAListAdd(KSourceText(1), eInsulationDataSource.From_Library)
                .RENVEVIAListAdd(KSourceText(0), eInsulationDataSource.User_Entered)
                .BindEnd()

                If .RENVEVIAListGetIndex(selectvalue) <> -1 Then
                    .RENVEVIAListSetSelectedItem(selectvalue, True)
                Else
                    .RENVEVIAListSetSelectedItem(eInsulationDataSource.From_Library, True)
                End If
            ElseIf (InsulationsCustom = True) Then
                .RENVEVIAListAdd(KSourceText(2), eInsulationDataSource.From_Custom_Library)
                .RENVEVIAListAdd(KSourceText(0), eInsulationDataSource.User_Entered)
                .BindEnd()

                ' Example: the user had chosen Library, then picked a size with no library
                ' insulation; the list now holds only Custom Library and User Entered, GetIndex
                ' returns -1, and Custom Library is selected.
                If .RENVEVIAListGetIndex(selectvalue) <> -1 Then
                    .RENVEVIAListSetSelectedItem(selectvalue, True)
                Else
                    .RENVEVIAListSetSelectedItem(eInsulationDataSource.From_Custom_Library, True)
                End If
            Else
                .RENVEVIAListAdd(KSourceText(0), eInsulationDataSource.User_Entered)
                .BindEnd()
                ' Only User Entered is listed here, so both paths end up selecting it.
                If .RENVEVIAListGetIndex(selectvalue) <> -1 Then
                    .RENVEVIAListSetSelectedItem(selectvalue, True)
                Else
                    .RENVEVIAListSetSelectedItem(eInsulationDataSource.User_Entered, True)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds GRD_HeatTransfer from scratch. Row 0 holds headers, row 1 units, and rows 2 to 7
    ''' the resistances: fluid internal, pipe wall, three insulation layers and the outer soil or
    ''' external layer. Columns are name, Apply checkbox, data source, conductivity, thickness, area
    ''' ratio and convection coefficient.
    ''' </summary>
    Private Sub SetupHeatTransferGrid()
        Dim i As Integer
        Dim LineSize As Integer
        Dim BackColor As System.Drawing.Color = System.Drawing.Color.Black
        Dim MaterialIndex As Integer = CMB_Material.RENVEVIAListSelectedValue
        Dim sizeIndex As Integer = If(CMB_Size.SelectedItem Is Nothing, -1, CMB_Size.RENVEVIAListSelectedValue)
        Dim TypeIndex As Integer = If(CMB_Type.SelectedItem Is Nothing, -1, CMB_Type.RENVEVIAListSelectedValue)

        With GRD_HeatTransfer
            .InitRENVEVIAGrid(Me.Name, True)
            .WordWrap = False
            ' All row and column indexes written below assume this fixed 7 by 8 shape.
            .Cols = 7
            .Rows = 8

            'set row heights
            For i = 2 To .Rows - 1
                ' Only the resistance rows get the fixed height; the two-line header row and the
                ' units row keep the grid's own sizing.
                .RowHeight(i) = 20
            Next

            LineSize = 0
            .TextMatrix(2, LineSize) = "Fluid Internal"
            .TextMatrix(3, LineSize) = "Pipe Wall"
            ' eGridHeatTransferRow values sit one below their grid rows, hence i + 1 here and Row
            ' - 1 in CellEditable; RowData of each insulation row is reset to 0.
            For i = eGridHeatTransferRow.Insulation_1 To eGridHeatTransferRow.Insulation_3
                .RowData(i + 1) = 0
                .TextMatrix(i + 1, LineSize) = "Insulation #" & CommonStrings.ToSTR(i - 3) & " (external)"
            Next i

            'Apply Checkmarks
            LineSize = 0
            .TextMatrix(LineSize, 0) = "Resistance" & vbCrLf & "Type"
            .TextMatrix(LineSize + 1, 0) = "Units"
            .TextMatrix(LineSize, 1) = "Apply"
            .TextMatrix(LineSize, 4) = "Thickness"
            .TextMatrix(LineSize, 5) = "HT Area" & vbCrLf & "Ratio"
            .TextMatrix(LineSize, 2) = "Conductivity/Convection" & vbCrLf & "Data Source"
            .TextMatrix(LineSize, 3) = "Conductivity"
            .TextMatrix(LineSize, 6) = "Convection" & vbCrLf & "Coefficient"
            ' Fluid internal, pipe wall and the outer row start applied; the three insulation rows
            ' start unapplied, and row 4 is checked again below only when library insulation
            ' exists.
            .Cell(CellPropertySettings.flexcpChecked, 2, 1, 3, 1) = CellCheckedSettings.flexChecked
            .Cell(CellPropertySettings.flexcpChecked, 7, 1) = CellCheckedSettings.flexChecked

            .Cell(CellPropertySettings.flexcpChecked, 4, 1, 6, 1) = CellCheckedSettings.flexUnchecked

            'set area ratio to 1
            For i = 1 To 6
                ' i runs 1 to 6, so rows 2 to 7, every resistance row, start with an area ratio of
                ' 1.
                .TextMatrix(i + 1, 5) = "1"
            Next
            ' The fluid-side film starts as calculated from the database, using the Gnielinski
            ' internal convection model.
            .TextMatrix(2, 2) = IntConvSourceText(eConvectionDataSource.From_Database_Calculated)

            .TextMatrix(2, 6) = GetInternalConvectionModelText(pipeIntConvectionEnum.pipeIntConvectionGnielinski)

            'set texts for External Flows
            If CMB_ResistanceGeometry.RENVEVIAListSelectedValue = ePipeResistances.BuriedAndExposed Then
                ' With exposed sections, the outer row is an external convection layer entered by
                ' the user, and its conductivity cell is blank.
                .TextMatrix(7, LineSize) = "External"
                .TextMatrix(7, 2) = IntConvSourceText(eConvectionDataSource.User_Entered)
                .TextMatrix(7, 3) = ""
            Else  'buried only
                ' Buried only: the algebraic model treats the outer row as soil with a
                ' user-specified value and no convection model, while other models calculate
                ' forced external convection from the database.
                If CMB_HeatTransferModel.RENVEVIAListSelectedValue = eHeatTransferModel.Algebraic Then
                    .TextMatrix(7, LineSize) = "Soil"
                    .TextMatrix(7, 2) = "User Specified"
                    .TextMatrix(7, 6) = ""
                Else
                    .TextMatrix(7, LineSize) = "External"
                    .TextMatrix(7, 2) = IntConvSourceText(eConvectionDataSource.From_Database_Calculated)
                    .TextMatrix(7, 6) = GetExternalConvectionModelText(pipeExtConvectionEnum.ForcedConvection)

                    .TextMatrix(7, 3) = ""
                End If
            End If

            ' A stored unit of "None" is replaced by the preferred unit and written back into
            ' FormPipeObj, whereas for the coefficient units below only the grid text changes and
            ' U_Units keeps its value.
            If FormPipeObj.ConductivityUnits = "None" Then FormPipeObj.ConductivityUnits = ParameterData.PreferredUnits(eParameter.Conductivity)
            .TextMatrix(1, 3) = FormPipeObj.ConductivityUnits
            If FormPipeObj.ThicknessUnits = "None" Then FormPipeObj.ThicknessUnits = ParameterData.PreferredUnits(eParameter.LengthSmall)
            .TextMatrix(1, 4) = FormPipeObj.ThicknessUnits

            ' Any U_Units string outside the heat-transfer-coefficient family falls back to the
            ' preferred unit.
            If IsUnitsInFamily(eParameterSimpleType.HeatTransferCoeff, FormPipeObj.U_Units) Then
                .TextMatrix(1, 6) = FormPipeObj.U_Units
            Else
                .TextMatrix(1, 6) = ParameterData.PreferredUnits(eParameter.HeatTransferCoeff)
            End If
            'Set Library values
            'these two should always be the same, there being a material, yet no schedule defined for
            'that material makes little sense, all the pipe should all have the same insulation
            'but to be safe, we check both
            'Wall Heat Conduction, either from a library, or from the user
            If MaterialIndex > 0 Then
                ' The wall's source is Library only when the material has conductivity data;
                ' SetThicknessInGrid still runs for any selected material, even when the source
                ' falls back to user entry.
                If ComponentData.PipeMaterialList(MaterialIndex).DataExists(eConductivityOrFouling.Conductivity) Then
                    .TextMatrix(3, 2) = KSourceText(1)
                    .TextMatrix(3, 3) = "From Library"
                Else
                    .TextMatrix(3, 2) = KSourceText(0)
                End If
                SetThicknessInGrid(3)
            Else
                .TextMatrix(3, 2) = KSourceText(0)
            End If

            ' For pipes the wall thickness and conductivity applies to the fluid side as well
            GRD_HeatTransfer_AfterEdit(GRD_HeatTransfer, New C1.Win.C1FlexGrid.RowColEventArgs(3, 2))

            ' Inside the inner With, the grid has to be named explicitly, because the With block
            ' now targets the pipe type. Row 4, the first insulation layer, takes the type's
            ' default data set name, is applied, and gets its thickness, only when the type has
            ' insulation data sets.
            If TypeIndex > 0 Then
                With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(sizeIndex).PipeType(TypeIndex)
                    If .NumInsulationDataSets(-1, -1) > 0 Then
                        GRD_HeatTransfer.TextMatrix(4, 2) = KSourceText(1)
                        ' CellEditable later finds this data set again by looking up the name held
                        ' in this conductivity cell.
                        GRD_HeatTransfer.TextMatrix(4, 3) = .InsulationDataSetAndDatabaseDefault
                        GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, 4, 1) = CellCheckedSettings.flexChecked
                        SetThicknessInGrid(4)
                    Else
                        GRD_HeatTransfer.TextMatrix(4, 2) = KSourceText(0)
                    End If
                End With
            Else
                ' With no type selected, the first insulation layer starts as user entered.
                .TextMatrix(4, 2) = KSourceText(0)
            End If
            ' For Pipes, insulation applies to the inside also
            GRD_HeatTransfer_AfterEdit(GRD_HeatTransfer, New C1.Win.C1FlexGrid.RowColEventArgs(4, 2))

            'Set Default Convection Data
            .TextMatrix(5, 2) = KSourceText(0)
            ' The second and third insulation layers never get library defaults here; both start
            ' as user entered.
            .TextMatrix(6, 2) = KSourceText(0)

            ' LineSize is reused here as a column counter, covering all 7 header columns.
            For LineSize = 0 To 6
                .FixedAlignment(LineSize) = AlignmentSettings.flexAlignCenterBottom
            Next LineSize

            CommonControls.SetGridColAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 0, 1, CType(-1, TextAlignEnum))
            CommonControls.SetGridColAlignment(GRD_HeatTransfer, TextAlignEnum.CenterCenter, 1, 1, CType(-1, TextAlignEnum))

            CommonControls.SetGridColAlignment(GRD_HeatTransfer, TextAlignEnum.RightCenter, 4, 1, CType(-1, TextAlignEnum))
            CommonControls.SetGridColAlignment(GRD_HeatTransfer, TextAlignEnum.RightCenter, 5, 1, CType(-1, TextAlignEnum))
            CommonControls.SetGridColAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 2, 1, CType(-1, TextAlignEnum))
            CommonControls.SetGridColAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 3, 1, CType(-1, TextAlignEnum))
            CommonControls.SetGridColAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 6, 1, CType(-1, TextAlignEnum))

            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.CenterCenter, 0, 0)
            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.CenterCenter, 0, 1)
            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.CenterCenter, 0, 2)
            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.CenterCenter, 0, 3)
            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.CenterCenter, 0, 4)
            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.CenterCenter, 0, 5)
            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.CenterCenter, 0, 6)

            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 2, 6)
            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 1, 3)
            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 1, 4)
            CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 1, 6)
            'Custom Cell Coloring
            CommonControls.SetGridCellColor(GRD_HeatTransfer, BackColor, 2, 4)
            CommonControls.SetGridCellColor(GRD_HeatTransfer, BackColor, 7, 4)
            CommonControls.SetGridCellColor(GRD_HeatTransfer, BackColor, 2, 3)
            CommonControls.SetGridCellColor(GRD_HeatTransfer, BackColor, 7, 3)
            CommonControls.SetGridCellColor(GRD_HeatTransfer, BackColor, 3, 6, 6, 6)
            CommonControls.SetGridCellColor(GRD_HeatTransfer, System.Drawing.SystemColors.ButtonFace, 1, 0, 1, 6)
            'hack in some lines.
            .DrawBottomBorder(0, 0, 0, 6, -1)
            .DrawBottomBorder(1, 0, 1, 6, 2)
            ' SizeGridGeneric sizes every column first; the fixed widths that follow then override
            ' columns 0, 2, 3, 4 and 6, leaving columns 1 and 5 at the generic size.
            CommonControls.SizeGridGeneric(GRD_HeatTransfer, 10, 0, False, False)
            .ColWidth(0) = 122
            .ColWidth(2) = 135
            .ColWidth(3) = 180
            .ColWidth(6) = 185
            .ColWidth(4) = 90
            ' Centres the checkbox pictures of the Apply column on every resistance row, rows 2 to
            ' 7.
            .Cell(CellPropertySettings.flexcpPictureAlignment, 2, 1, 7, 1) = PictureAlignmentSettings.flexPicAlignCenterCenter

            ' Row visibility is decided last, once every row has its text and check state; the
            ' selection is then placed on the fluid-internal Apply cell.
            Call SetVisibleHTGridRows()
            .Select(2, 1)
        End With
    End Sub

#End Region


#Region "Populate"

    ''' <summary>
    ''' Returns 0 when nothing is selected, so callers can Select Case on the result without
    ''' checking for an empty combo.
    ''' </summary>
    Private Function getGeometryIndex() As Integer
        Dim index As Integer
        With CMB_Geometry
            If Not .SelectedIndex < 0 Then
                index = CMB_Geometry.RENVEVIAListSelectedValue
            Else
                index = 0
            End If
        End With
        Return index
    End Function

    ''' <summary>
    ''' Derives the hydraulic diameter shown in TXT_InnerDiameter from the two non-circular inputs.
    ''' Each input is converted to feet by its own unit combo, and the result is converted back to
    ''' the inner-diameter unit; circular and annular pipes keep whatever diameter the user typed.
    ''' </summary>
    Private Sub UpdateHydraulicDiameter()
        ' In EXE mode, a run-time error in any later statement moves on to the next statement
        ' instead of raising.
        If GlobalDeclarations.EXE_Mode = True Then
            On Error Resume Next
        End If
        Dim message As String
        Dim dOuter As Single
        Dim dInner As Single
        Dim width As Single
        Dim height As Single
        Dim Value As Single
        Dim HasErrors As Boolean
        Select Case getGeometryIndex()
            Case ePipeGeometry.Circular, ePipeGeometry.Annular
                Exit Sub
            Case Else
                ' The box is cleared first, so it stays empty whenever an input is missing or a
                ' check exits early.
                TXT_InnerDiameter.Text = ""
                'only proceed if both boxes have data
                If Not String.IsNullOrEmpty(TXT_NonCylinder1.Text) And Not String.IsNullOrEmpty(TXT_NonCylinder2.Text) Then
                    Select Case getGeometryIndex()
                        Case ePipeGeometry.Semicircular
                            ' Each input must be above 0, with no maximum; the check sets
                            ' HasErrors, and the routine then leaves with the box still empty.
                            Call CommonControls.CheckParameterMagnitude(TXT_NonCylinder1,
                          "Outer Pipe ID", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                                                        HasErrors, False, True, "")
                            If HasErrors Then
                                Exit Sub
                            End If
                            Call CommonControls.CheckParameterMagnitude(TXT_NonCylinder2,
                              "Inner Pipe OD", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                                                        HasErrors, False, True, "")
                            If HasErrors Then
                                Exit Sub
                            End If
                            dOuter = Convert_To_Feet(CMB_NonCylinder1Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)
                            dInner = Convert_To_Feet(CMB_NonCylinder2Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder2.Text, False, False)

                            ' The inner pipe must fit inside the outer one, or the annular gap
                            ' would be zero or negative.
                            If dInner >= dOuter Then
                                message = "Outer Pipe inner diameter must be greater than the Inner Pipe outer diameter."
                                Call ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                Exit Sub

                            End If
                            ' The annular gap is the hydraulic diameter: an outer pipe ID of 4 in
                            ' and an inner pipe OD of 2.5 in give 1.5 in.
                            Value = Convert_From_Feet(CMB_InnerDiameterUnits.Text) * (dOuter - dInner)

                        ' Here the first box is a flow area and the second a perimeter; only the
                        ' area is range-checked.
                        Case ePipeGeometry.OvalCoil
                            Call CommonControls.CheckParameterMagnitude(TXT_NonCylinder1,
                              "Coil Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                                                        HasErrors, False, True, "")
                            If HasErrors Then
                                Exit Sub
                            End If

                            ' The area uses the squared conversion factor, while the perimeter
                            ' uses the linear one.
                            Dim Area As Single = Convert_To_Feet_Squared(CMB_NonCylinder1Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)
                            Dim Perimeter As Single = Convert_To_Feet(CMB_NonCylinder2Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder2.Text, False, False)

                            ' Four times area over perimeter: 0.5 square feet over 3 ft gives 2 /
                            ' 3, about 0.667 ft.
                            Value = Convert_From_Feet(CMB_InnerDiameterUnits.Text) * (4 * Area / Perimeter)
                        Case ePipeGeometry.Duct
                            Call CommonControls.CheckParameterMagnitude(TXT_NonCylinder1,
                              "Duct Width", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                                                        HasErrors, False, True, "")
                            If HasErrors Then
                                Exit Sub
                            End If
                            Call CommonControls.CheckParameterMagnitude(TXT_NonCylinder2,
                              "Duct Height", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                                                        HasErrors, False, True, "")
                            If HasErrors Then
                                Exit Sub
                            End If

                            width = Convert_To_Feet(CMB_NonCylinder1Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)
                            height = Convert_To_Feet(CMB_NonCylinder2Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder2.Text, False, False)

                            If (width + height) > 0 Then
                                ' For a rectangle, 2wh / (w + h) equals 4 times area over
                                ' perimeter: 2 ft by 1 ft gives 4 / 3, about 1.333 ft. If the sum
                                ' guard fails, Value stays 0.
                                Value = Convert_From_Feet(CMB_InnerDiameterUnits.Text) * 2 * width * height / (width + height)
                            End If
                    End Select
                    ' Below 0.001 the value switches to scientific notation, so 0.0004 shows as
                    ' 4.000E-04, while 1.333333 shows as 1.33333. A Value left at 0 shows as
                    ' 0.000E+00.
                    If Value < 0.001 Then
                        TXT_InnerDiameter.Text = Format(Value, "0.000E+00")
                    Else
                        TXT_InnerDiameter.Text = Format(Value, "0.#####")
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Offers only the resistance types the selected geometry allows and selects a default; for an
    ''' oval coil, the offer also depends on the heat-transfer model.
    ''' </summary>
    Private Sub LoadResistanceTypes()
        Dim I As Integer

        With CMB_ResistanceGeometry
            .BindStart()
            Select Case CMB_Geometry.RENVEVIAListSelectedValue
                Case ePipeGeometry.Circular, ePipeGeometry.Semicircular, ePipeGeometry.Annular
                    .RENVEVIAListAdd(GetResistanceText(ePipeResistances.BuriedOnly), ePipeResistances.BuriedOnly)
                    .BindEnd()
                    .RENVEVIAListSetSelectedItem(ePipeResistances.BuriedOnly, True)
                Case ePipeGeometry.Duct
                    .RENVEVIAListAdd(GetResistanceText(ePipeResistances.BuriedAndExposed), ePipeResistances.BuriedAndExposed)
                    .BindEnd()
                    .RENVEVIAListSetSelectedItem(ePipeResistances.BuriedAndExposed, True)
                Case ePipeGeometry.OvalCoil
                    ' Under the algebraic model an oval coil is limited to buried only; otherwise
                    ' every ePipeResistances value from BuriedOnly through BuriedAndExposed is
                    ' listed.
                    If CMB_HeatTransferModel.RENVEVIAListSelectedValue = eHeatTransferModel.Algebraic Then
                        .RENVEVIAListAdd(GetResistanceText(ePipeResistances.BuriedOnly), ePipeResistances.BuriedOnly) '=0
                    Else
                        For I = ePipeResistances.BuriedOnly To ePipeResistances.BuriedAndExposed
                            .RENVEVIAListAdd(GetResistanceText(I), I)
                        Next I
                    End If
                    .BindEnd()
                    ' BuriedOnly is in both oval-coil lists, so this selection always finds it.
                    .RENVEVIAListSetSelectedItem(ePipeResistances.BuriedOnly, True)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Decides whether a grid cell may be edited, from the row's role, the column and the current
    ''' library data; Row and Col are ByRef but only read. The header and units checks compare Row
    ''' directly, while body rows are mapped to eGridHeatTransferRow through Row - 1.
    ''' </summary>
    Private Function CellEditable(ByRef Row As Integer,
                                  ByRef Col As Integer) As Boolean

        Dim MaterialIndex As Integer = CMB_Material.RENVEVIAListSelectedValue
        Dim sizeIndex As Integer = If(CMB_Size.SelectedItem Is Nothing, -1, CMB_Size.RENVEVIAListSelectedValue)
        Dim TypeIndex As Integer = If(CMB_Type.SelectedItem Is Nothing, -1, CMB_Type.RENVEVIAListSelectedValue)
        Dim AppliesToRows As Integer
        Dim index As Integer
        With GRD_HeatTransfer
            If Row = eGridHeatTransferRow.Header Then
                Return False
            ElseIf Row = eGridHeatTransferRow.Units Then
                ' On the units row only the three columns that carry a unit choice are editable; a
                ' column named in neither Case reaches the final Return True.
                Select Case Col
                    Case eGridHeatTransferCol.Thickness, eGridHeatTransferCol.ConductivityHeatTransferCoef, eGridHeatTransferCol.QDot
                        Return True
                    Case eGridHeatTransferCol.Applies, eGridHeatTransferCol.DataSource, eGridHeatTransferCol.HTArea
                        Return False
                End Select
            Else
                Select Case Col
                    Case eGridHeatTransferCol.Applies
                        Return True 'base case
                    Case eGridHeatTransferCol.Thickness
                        ' Wall and outer-row thickness are fixed. The inner row is locked only
                        ' when the selected type has a positive wall thickness, and is editable
                        ' when no type is selected.
                        AppliesToRows = Row - 1
                        If AppliesToRows = eGridHeatTransferRow.Wall Or AppliesToRows = eGridHeatTransferRow.ExternalInsulation Then
                            Return False
                        End If
                        If AppliesToRows = eGridHeatTransferRow.Inner Then
                            If TypeIndex > 0 Then
                                With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(sizeIndex).PipeType(TypeIndex)
                                    If .WallThicknessFeet > 0 Then
                                        Return False
                                    Else
                                        Return True
                                    End If
                                End With
                            Else
                                Return True
                            End If
                        End If
                        ' For a library-sourced insulation row, the data set is found by the name
                        ' in the conductivity column. An index of 0 or a library thickness of 0
                        ' leaves the cell editable; a positive library thickness locks it.
                        If AppliesToRows >= eGridHeatTransferRow.Insulation_1 And AppliesToRows <= eGridHeatTransferRow.Insulation_3 Then
                            If KSourceIndex(.TextMatrix(Row, eGridHeatTransferCol.DataSource)) = eConvectionDataSource.From_Library _
                             And TypeIndex > 0 Then
                                With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(sizeIndex).PipeType(TypeIndex)
                                    index = .InsulationDataSetIndex(GRD_HeatTransfer.TextMatrix(Row, eGridHeatTransferCol.ConductivityHeatTransferCoef), -1, True)
                                    If index = 0 Then
                                        Return True
                                    End If
                                    If .InsulationThicknessFeet(index) > 0 Then
                                        Return False
                                    Else
                                        Return True
                                    End If
                                End With
                            Else
                                Return True
                            End If
                        End If
                    Case eGridHeatTransferCol.HTArea
                        Return True 'base case
                    Case eGridHeatTransferCol.DataSource
                        ' The wall, inner, first and third insulation rows may change source, and
                        ' the outer row only outside the algebraic model; any other row, such as
                        ' the second insulation layer, reaches the final Return True.
                        AppliesToRows = Row - 1
                        If AppliesToRows = eGridHeatTransferRow.Wall Then
                            Return True
                        End If
                        If AppliesToRows = eGridHeatTransferRow.ExternalInsulation Then
                            If CMB_HeatTransferModel.RENVEVIAListSelectedValue = eHeatTransferModel.Algebraic Then
                                Return False
                            Else
                                Return True
                            End If
                        End If
                        If AppliesToRows = eGridHeatTransferRow.Inner Or
                      AppliesToRows = eGridHeatTransferRow.Insulation_1 Or AppliesToRows = eGridHeatTransferRow.Insulation_3 Then
                            Return True
                        End If
                    Case eGridHeatTransferCol.ConductivityHeatTransferCoef
                        ' The wall value is never editable here. The outer row is editable only
                        ' under the algebraic model, the inverse of its data-source rule.
                        AppliesToRows = Row - 1
                        If AppliesToRows = eGridHeatTransferRow.Wall Then
                            Return False
                        End If
                        If AppliesToRows = eGridHeatTransferRow.ExternalInsulation Then
                            If CMB_HeatTransferModel.RENVEVIAListSelectedValue = eHeatTransferModel.Algebraic Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                        If AppliesToRows = eGridHeatTransferRow.Inner Then
                            ' Index 0 of KSourceText is the text paired with User_Entered in the
                            ' data-source combo, so the inner value is editable only while that
                            ' source is shown.
                            If KSourceIndex(.TextMatrix(Row, eGridHeatTransferCol.DataSource)) = 0 Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                        ' And binds tighter than Or, so this reads Inner Or (Insulation_1 through
                        ' Insulation_3); Inner has already returned above.
                        If AppliesToRows = eGridHeatTransferRow.Inner Or AppliesToRows >= eGridHeatTransferRow.Insulation_1 And AppliesToRows <= eGridHeatTransferRow.Insulation_3 Then
                            Return True
                        End If
                    Case eGridHeatTransferCol.QDot
                        ' The wall row is always editable here, and the outer row only outside the
                        ' algebraic model; every other row is locked.
                        AppliesToRows = Row - 1
                        If AppliesToRows = eGridHeatTransferRow.Wall Then
                            Return True
                        End If
                        If AppliesToRows = eGridHeatTransferRow.ExternalInsulation Then
                            If CMB_HeatTransferModel.RENVEVIAListSelectedValue = eHeatTransferModel.Algebraic Then
                                Return False
                            Else
                                Return True
                            End If
                        End If
                        Return False
                    Case Else
                        Return False
                End Select
            End If
        End With
        ' Reached when a Case above ends without returning, so such cells default to editable.
        Return True
    End Function

#End Region
End Class
