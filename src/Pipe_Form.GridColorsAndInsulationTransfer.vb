' Colors the heat-transfer grid cells and keeps the form and a Pipe_Cls object in step. The colors
' depend on the selected heat-transfer model, whether each cell is editable, the row check boxes
' in column 1 and the source text in column 2. The same column 1 check boxes on rows 4 to 6 are
' also counted to decide which insulation-count item is selected. The transfer routines copy
' geometry, material, friction and one insulation layer from the controls into the passed object.
' Option Compare Text makes every string comparison here, including the Select Case text matches,
' case-insensitive.
Option Compare Text

#Region "Imports"
Imports C1.Win.C1FlexGrid.Classic
#End Region

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Chooses a back color for each data cell. The order of tests is: LightGray for a non-editable
    ''' cell, then the highlight color for a checked row while HighlightOn is set, then the plain
    ''' window color.
    ''' </summary>
    Private Sub SetGridBackColors()
        With GRD_HeatTransfer

            ' Only models 2, 5, 6 and 7 are colored here. Any other model returns at once and
            ' leaves the existing cell colors as they are.
            If CMB_HeatTransferModel.RENVEVIAListSelectedValue <> 2 And CMB_HeatTransferModel.RENVEVIAListSelectedValue <> 5 And CMB_HeatTransferModel.RENVEVIAListSelectedValue <> 6 And CMB_HeatTransferModel.RENVEVIAListSelectedValue <> 7 Then Exit Sub

            SetGridCellColor(GRD_HeatTransfer, Color.AntiqueWhite, 1, 0, 1, 6)
            ' Column 4 on rows 3 to 6 follows the basic three-way rule.
            For r As Integer = 3 To 6
                If CellEditable(r, 4) = False Then
                    SetGridCellColor(GRD_HeatTransfer, Color.LightGray, r, 4)
                ElseIf HighlightOn And .Cell(CellPropertySettings.flexcpChecked, r, 1) = CellCheckedSettings.flexChecked Then
                    SetGridCellColor(GRD_HeatTransfer, GetHighlightColor, r, 4)
                Else
                    SetGridCellColor(GRD_HeatTransfer, SystemColors.Window, r, 4)
                End If
            Next

            If CellEditable(3, 3) = False Then
                SetGridCellColor(GRD_HeatTransfer, Color.LightGray, 3, 3)
            ElseIf HighlightOn And .Cell(CellPropertySettings.flexcpChecked, 3, 1) = CellCheckedSettings.flexChecked Then
                SetGridCellColor(GRD_HeatTransfer, GetHighlightColor, 3, 3)
            Else
                SetGridCellColor(GRD_HeatTransfer, SystemColors.Window, 3, 3)
            End If

            ' On rows 4 to 6, column 3 gets the plain window color whenever the column 2 text has
            ' a nonzero KSourceIndex, even if the row is checked. The highlight shows only when
            ' that index is 0.
            For r As Integer = 4 To 6
                If CellEditable(r, 3) = False Then
                    SetGridCellColor(GRD_HeatTransfer, Color.LightGray, r, 3)
                ElseIf KSourceIndex(.TextMatrix(r, 2)) <> 0 Then
                    SetGridCellColor(GRD_HeatTransfer, SystemColors.Window, r, 3)
                ElseIf HighlightOn And .Cell(CellPropertySettings.flexcpChecked, r, 1) = CellCheckedSettings.flexChecked Then
                    SetGridCellColor(GRD_HeatTransfer, GetHighlightColor, r, 3)
                Else
                    SetGridCellColor(GRD_HeatTransfer, SystemColors.Window, r, 3)
                End If
            Next

            ' Row 7, column 3 is colored only for model 7. For models 2, 5 and 6 it keeps whatever
            ' color it already had.
            If CMB_HeatTransferModel.RENVEVIAListSelectedValue = 7 Then
                If HighlightOn And .Cell(CellPropertySettings.flexcpChecked, 7, 1) = CellCheckedSettings.flexChecked Then
                    SetGridCellColor(GRD_HeatTransfer, GetHighlightColor, 7, 3)
                Else
                    SetGridCellColor(GRD_HeatTransfer, SystemColors.Window, 7, 3)
                End If
            End If

            ' Column 5 has no editability test, so rows 2 to 7 are either highlighted or plain.
            For r As Integer = 2 To 7
                If HighlightOn And .Cell(CellPropertySettings.flexcpChecked, r, 1) = CellCheckedSettings.flexChecked Then
                    SetGridCellColor(GRD_HeatTransfer, GetHighlightColor, r, 5)
                Else
                    SetGridCellColor(GRD_HeatTransfer, SystemColors.Window, r, 5)
                End If
            Next

            ' Column 6 on row 2 is highlighted only if the column 2 text maps to index 0. Because
            ' of how IntConvSourceIndex works, text that matches neither source name also gives 0.
            If HighlightOn And .Cell(CellPropertySettings.flexcpChecked, 2, 1) = CellCheckedSettings.flexChecked And IntConvSourceIndex((.TextMatrix(2, 2))) = 0 Then
                SetGridCellColor(GRD_HeatTransfer, GetHighlightColor, 2, 6)
            Else
                SetGridCellColor(GRD_HeatTransfer, SystemColors.Window, 2, 6)
            End If
            ' For model 7, row 7, column 6 is painted black instead of taking the highlight test.
            If CMB_HeatTransferModel.RENVEVIAListSelectedValue = 7 Then
                SetGridCellColor(GRD_HeatTransfer, Color.Black, 7, 6)
            ElseIf HighlightOn And .Cell(CellPropertySettings.flexcpChecked, 7, 1) = CellCheckedSettings.flexChecked And IntConvSourceIndex((.TextMatrix(7, 2))) = 0 Then
                SetGridCellColor(GRD_HeatTransfer, GetHighlightColor, 7, 6)
            Else
                SetGridCellColor(GRD_HeatTransfer, SystemColors.Window, 7, 6)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Maps a source index to its display text. Any index other than 0 or 1 falls through the
    ''' Select, so the function returns Nothing.
    ''' </summary>
    Private Function IntConvSourceText(ByRef Index As Integer) As String
        Select Case Index
            Case 1 : Return "Correlation"
            Case 0 : Return "User Specified"
        End Select
    End Function

    ''' <summary>
    ''' Reverses IntConvSourceText with a case-insensitive match. Text that matches neither name
    ''' falls through and returns the Integer default of 0, the same result as "User Specified".
    ''' </summary>
    Private Function IntConvSourceIndex(ByRef testVal As String) As Integer
        Select Case testVal
            Case IntConvSourceText(1) : Return 1 'Correlation
            Case IntConvSourceText(0) : Return 0 'User Specified
        End Select
    End Function

    ''' <summary>
    ''' Picks the insulation-count combo item from the number of applied layers and the RowData
    ''' flags (-1 or 0) on rows 4 to 6. For example, two applied layers with RowData(4) = -1 and
    ''' RowData(5) = 0 select the item for list value 7.
    ''' </summary>
    Private Sub SetVisibleHTGridRows()
        Select Case NumAppliedInsulations()
            Case 0
                ' A ComboBox raises SelectedIndexChanged only when the index actually changes. If
                ' the item for value 0 is already selected, the handler is called directly so its
                ' work still runs.
                If CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(0) Then
                    CMB_NumInsulations_SelectedIndexChanged(CMB_NumInsulations, New System.EventArgs())
                Else
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(0)
                End If
            Case 1
                If GRD_HeatTransfer.RowData(4) = -1 Then
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(4)
                Else
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(1)
                End If
            Case 2
                If GRD_HeatTransfer.RowData(4) = -1 And GRD_HeatTransfer.RowData(5) = -1 Then
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(5)
                ElseIf GRD_HeatTransfer.RowData(4) = -1 And GRD_HeatTransfer.RowData(5) = 0 Then
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(7)
                Else
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(2)
                End If
            Case 3
                If GRD_HeatTransfer.RowData(4) = -1 And GRD_HeatTransfer.RowData(5) = -1 And GRD_HeatTransfer.RowData(6) = -1 Then
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(6)
                ElseIf GRD_HeatTransfer.RowData(4) = -1 And GRD_HeatTransfer.RowData(5) = -1 And GRD_HeatTransfer.RowData(6) = 0 Then
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(8)
                ElseIf GRD_HeatTransfer.RowData(4) = -1 And GRD_HeatTransfer.RowData(5) = 0 And GRD_HeatTransfer.RowData(6) = 0 Then
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(9)
                Else
                    CMB_NumInsulations.SelectedIndex = CMB_NumInsulations.RENVEVIAListGetIndex(3)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Counts down from 3 while reading column 1 from row 6 to row 4. Each unchecked row subtracts
    ''' one, and the first checked row stops the scan. For example, row 4 unchecked, row 5 checked
    ''' and row 6 unchecked gives 3 − 1 = 2, so an unchecked row below a checked one is still
    ''' counted. A cell that is neither checked nor unchecked is passed over without changing the
    ''' count.
    ''' </summary>
    Private Function NumAppliedInsulations() As Integer
        'Returns the number of insulation layers with Applied = True
        Dim NumApplied As Integer
        NumApplied = 3
        With GRD_HeatTransfer
            ' Moving Col and Row changes the grid's current cell, which stays at column 1 and the
            ' last row examined after the function returns.
            .Col = 1
            For i As Integer = 6 To 4 Step -1
                .Row = i
                If .CellChecked = CellCheckedSettings.flexUnchecked Then
                    NumApplied -= 1
                ElseIf .CellChecked = CellCheckedSettings.flexChecked Then
                    Exit For
                End If
            Next
        End With
        Return NumApplied
    End Function

    ''' <summary>
    ''' Copies wall, elasticity and friction fields from the controls into LocalPipeObj. Geometry,
    ''' material, size, type and inner diameter are copied only when TransferMSTData is True.
    ''' </summary>
    Private Sub TransferMSTandFrictionData(ByRef LocalPipeObj As Pipe_Cls, Optional ByRef TransferMSTData As Boolean = False)

        ' In EXE_Mode, any failing conversion or assignment is skipped and the remaining fields
        ' are still copied.
        If EXE_Mode Then On Error Resume Next

        'Transfer member data from classes to forms
        With LocalPipeObj

            'Transfer MST data
            If TransferMSTData Then
                .Geometry = getGeometryIndex()
                ' Both an empty material and the "(User Specified)" entry are stored as "None".
                .Material = IIf(String.IsNullOrEmpty(CMB_Material.Text) = False And CMB_Material.Text <> "(User Specified)", CMB_Material.Text.Trim, "None")
                .Size = IIf(String.IsNullOrEmpty(CMB_Size.Text) = False, CMB_Size.Text.Trim, "None")
                .MaterialType = IIf(String.IsNullOrEmpty(CMB_Type.Text) = False, CMB_Type.Text.Trim, "None")
                ' Geometry 0 marks both non-cylinder dimensions as -1. Geometries 1, 2 and 4 read
                ' both text boxes, storing 0 with "None" units when a box is empty. Any geometry
                ' value not listed leaves the stored dimensions unchanged.
                Select Case getGeometryIndex()
                    Case 0
                        .NonCylinderDimension1 = -1
                        .NonCylinderDimension2 = -1
                        .NonCylinderDimension1Units = "None"
                        .NonCylinderDimension2Units = "None"
                    Case 1, 2, 4
                        If String.IsNullOrEmpty(TXT_NonCylinder1.Text) = False Then
                            .NonCylinderDimension1 = CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)
                            .NonCylinderDimension1Units = CMB_NonCylinder1Units.Text.Trim
                        Else
                            .NonCylinderDimension1 = 0
                            .NonCylinderDimension1Units = "None"
                        End If
                        If String.IsNullOrEmpty(TXT_NonCylinder2.Text) = False Then
                            .NonCylinderDimension2 = CommonNumbers.CSingle(TXT_NonCylinder2.Text, False, False)
                            .NonCylinderDimension2Units = CMB_NonCylinder2Units.Text.Trim
                        Else
                            .NonCylinderDimension2 = 0
                            .NonCylinderDimension2Units = "None"
                        End If
                        ' The hydraulic diameter is recomputed only for geometries that use both
                        ' dimensions.
                        UpdateHydraulicDiameter()
                    ' Geometry 3 uses only the first dimension, so the second is forced to 0 with
                    ' "None" units.
                    Case 3
                        .NonCylinderDimension2 = 0
                        .NonCylinderDimension2Units = "None"
                        If String.IsNullOrEmpty(TXT_NonCylinder1.Text) = False Then
                            .NonCylinderDimension1 = CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)
                            .NonCylinderDimension1Units = CMB_NonCylinder1Units.Text.Trim
                        Else
                            .NonCylinderDimension1 = 0
                            .NonCylinderDimension1Units = "None"
                        End If
                End Select
                ' The inner diameter is copied untrimmed, unlike the material and dimension
                ' fields.
                .ID = CommonNumbers.CSingle(TXT_InnerDiameter.Text, False, False)
                .IDUnits = CMB_InnerDiameterUnits.Text
            End If

            .WallThickness = CommonNumbers.CSingle(TXT_WallThickness.Text, False, False)
            .WallThicknessUnits = CMB_WallThicknessUnits.Text
            .ModulusElasticity = CommonNumbers.CSingle(TXT_ModulusElasticity.Text, False, False)
            .ModulusElasticityUnits = CMB_ModulusElasticityUnits.Text
            .PoissonRatio = CommonNumbers.CSingle(TXT_PoissonRatio.Text, False, False)

            'Transfer specific friction data to object
            .RoughnessUnits = "None"
            ' The units read from the combo are kept only for roughness types 0 and 10, and only
            ' while the friction text is non-empty. Every other type stores "None".
            .RoughnessType = CMB_FrictionType.RENVEVIAListSelectedValue
            .Roughness = CommonNumbers.CSingle(TXT_Friction.Text, False, False)
            .RoughnessUnits = CMB_FrictionUnits.Text.Trim
            Select Case .RoughnessType
                Case 0, 10
                    If String.IsNullOrEmpty(TXT_Friction.Text) Then .RoughnessUnits = "None"
                Case Else
                    .RoughnessUnits = "None"
            End Select

            ' A database name is recorded only when the database option is checked and
            ' IsMSTSelected returns True. Otherwise "None" is stored.
            .RoughnessDB = If(OPT_FrictionDatabase_Database.Checked = True And IsMSTSelected(), CMB_FrictionDatabase.Text, "None")

        End With

    End Sub

    ''' <summary>
    ''' Writes a single insulation layer into slot 3 of HTResistance from the insulation controls.
    ''' </summary>
    Private Sub TransferInsulationData(ByRef LocalPipeObj As Pipe_Cls)

        'Store insulation data in an array within the object
        Dim ThisInsulationIndex As Integer = 3
        With LocalPipeObj

            ' Type index 0 marks the layer as not applied. The source, name, thickness and
            ' conductivity already in slot 3 are left unchanged.
            If CMB_InsulationType.SelectedIndex = 0 Then
                .HTResistance(ThisInsulationIndex).Applied = False
                .HTResistance(ThisInsulationIndex).InternalResistanceFlag = False
            Else
                .HTResistance(ThisInsulationIndex).Applied = True
                ' Only type index 2 sets InternalResistanceFlag. Any other non-zero index clears
                ' it.
                If CMB_InsulationType.SelectedIndex = 2 Then
                    .HTResistance(ThisInsulationIndex).InternalResistanceFlag = True
                Else
                    .HTResistance(ThisInsulationIndex).InternalResistanceFlag = False
                End If

                ' The source index goes through string and integer conversion before it is stored
                ' as ConductivitySourceType.
                .HTResistance(ThisInsulationIndex).ConductivitySourceType = CommonNumbers.CInteger(CommonStrings.ToSTR(KSourceIndex(CMB_InsulationDataSource.Text)), False)
                ' For source 0, no conductivity is assigned here, so slot 3 keeps whatever
                ' conductivity it already holds.
                Select Case KSourceIndex(CMB_InsulationDataSource.Text)
                    Case 1, 2
                        .HTResistance(ThisInsulationIndex).Conductivity = -1 'Placeholder...program will determine value in FMS
                End Select
                .HTResistance(ThisInsulationIndex).ConductivitySourceName = CMB_InsulationDataName.Text
                .HTResistance(ThisInsulationIndex).Thickness = CommonNumbers.CSingle(TXT_InsulationThickness.Text, False, False)
                ' Thickness units are stored on the pipe object itself rather than on the
                ' HTResistance entry.
                .ThicknessUnits = CMB_InsulationThicknessUnits.Text.Trim
            End If
        End With

    End Sub

End Class
