' Shows the advanced solution parameters of an AnalysisSetup.MiscData in a three-column flex grid
' (parameter name, Use Default checkbox, value) and writes edited values back. The constructor
' copies the caller's data into AdvancedControlsData and calls FillAdvancedControlsGrid. That
' method builds the rows, tags each with a grdAdvancedEnum value in RowData, and sets each
' checkbox and value from the data; TransferData later reads the same tagged rows back into
' AdvancedControlsData. The grid events keep one rule: a row whose Use Default box is checked has
' a greyed value cell that cannot be edited and stands for a fixed default. The buttons reset the
' grid to built-in defaults, load user defaults from the INI file, or save the grid as user
' defaults.
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class AS_AdvancedControlsUC
    ''' <summary>
    ''' Tags stored in each grid row's RowData, so rows are found and handled by meaning instead of
    ''' by position; grdAdvHeader marks the coloured section rows, which BeforeEdit makes read-only.
    ''' </summary>
    Private Enum grdAdvancedEnum
        grdAdvHeader
        grdAdvCheckResRelax
        grdAdvResRelTol
        grdAdvDisableMassBal
        grdAdvDisableEnergyBal
        grdAdvUseImprovedStagStatic
        grdAdvMinPressure
        grdAdvSlurryInitialVelGuessRatio
        grdAdvKnownCvxTTurbulentTolerance
    End Enum

    ''' <summary>
    ''' Working copy edited by this control; it only picks up grid changes when TransferData runs,
    ''' so an owner must call TransferData before reading it.
    ''' </summary>
    Friend AdvancedControlsData As AnalysisSetup.MiscData

    ''' <summary>
    ''' Copies every section of the group from the passed-in data into a fresh MiscData, so the grid
    ''' works on a separate instance from the one given, then builds the grid from that instance.
    ''' </summary>
    Friend Sub New(AdvancedControlsDataIn As AnalysisSetup.MiscData)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.ForeColor = Drawing.SystemColors.WindowText

        AdvancedControlsData = New AnalysisSetup.MiscData

        AdvancedControlsData.CopyMeFrom(AdvancedControlsDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

        FillAdvancedControlsGrid()
    End Sub

    ''' <summary>
    ''' Reads every parameter row back into AdvancedControlsData. In each row a checked Use Default
    ''' box wins over any text in the value cell and stores the built-in default; otherwise the
    ''' value cell decides. The default constants here (0.001, 0.0001, 0.00001) must match the ones
    ''' FillAdvancedControlsGrid compares against and AfterEdit prefills, or a stored default would
    ''' reappear as a custom value.
    ''' </summary>
    Friend Sub TransferData()
        Dim row As Integer


        With AdvancedControlsData
            'Enforce Pipeline Resistance and Component Flow Check
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvCheckResRelax, 1)

            ' The default for this row is on. Example: with the box unchecked, 'No' stores False
            ' and 'Yes' stores True.
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked Then
                .CheckRelaxResistance = True
            ElseIf GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes" Then
                .CheckRelaxResistance = True
            Else
                .CheckRelaxResistance = False
            End If

            'Resistance Relative Tolerance
            Dim resRelTol As Single
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvResRelTol, 1)

            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked Then
                .ResistanceTol = 0.001
            Else
                ' Text that CommonNumbers.CSingle turns into zero or less falls back to 0.001
                ' instead of storing a non-positive tolerance. Example: '0.005' stores 0.005,
                ' while '-1' stores 0.001.
                resRelTol = CommonNumbers.CSingle(GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL), False, False)
                If resRelTol > 0 Then
                    .ResistanceTol = resRelTol
                Else
                    .ResistanceTol = 0.001
                End If
            End If

            'Disable Global Mass Balance
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvDisableMassBal, 1)

            ' The row asks whether to disable the balance, so the answer is inverted: 'Yes' stores
            ' FlowBalance False, while 'No' or a checked default keeps the balance on (True).
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked Then
                .FlowBalance = True
            ElseIf GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes" Then
                .FlowBalance = False
            Else
                .FlowBalance = True
            End If

            'Disable Global Energy Balance
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvDisableEnergyBal, 1)

            ' Same inverted mapping as the mass balance row, applied to EnergyBalance.
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked Then
                .EnergyBalance = True
            ElseIf GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes" Then
                .EnergyBalance = False
            Else
                .EnergyBalance = True
            End If

            'Use Improved Stag/Static Method
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvUseImprovedStagStatic, 1)

            ' Unlike the other yes/no rows, this default is off, so a checked box stores False and
            ' only an explicit 'Yes' turns the method on.
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked Then
                .UseImprovedStagStaticMethod = False
            ElseIf GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes" Then
                .UseImprovedStagStaticMethod = True
            Else
                .UseImprovedStagStaticMethod = False
            End If

            'Min. Pressure Allowed
            Dim minPressure As Single
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvMinPressure, 1)

            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked Then
                .PressureMinAllowed = 0.0001
            Else
                ' Same fallback rule as the tolerance: a parsed value of zero or less becomes
                ' 0.0001, which also covers cells that ValidateEdit let through empty.
                minPressure = CommonNumbers.CSingle(GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL), False, False)
                If minPressure > 0 Then
                    .PressureMinAllowed = minPressure
                Else
                    .PressureMinAllowed = 0.0001
                End If
            End If

            'Known Cv/xT Turbulent Tolerance
            Dim knownCvxTTurbulentTolerance As Single
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvKnownCvxTTurbulentTolerance, 1)

            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked Then
                .KnownCvxTTurbulentTolerance = 0.00001
            Else
                ' Falls back to 0.00001 whenever the parsed value is not positive.
                knownCvxTTurbulentTolerance = CommonNumbers.CSingle(GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL), False, False)
                If knownCvxTTurbulentTolerance > 0 Then
                    .KnownCvxTTurbulentTolerance = knownCvxTTurbulentTolerance
                Else
                    .KnownCvxTTurbulentTolerance = 0.00001
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch, then loads AdvancedControlsData into it. All rows must be
    ''' added and tagged before the second half, because each value is placed by looking up its enum
    ''' tag through CommonControls.GridRowForObjIndex. Every parameter row starts with an unchecked
    ''' Use Default box, and the second half checks it wherever the stored value counts as the
    ''' default.
    ''' </summary>
    Private Sub FillAdvancedControlsGrid()
        Dim row As Integer

        With GRD_AdvancedParams
            .Clear()

            ' Clear followed by Rows = 1 leaves only the heading row, so each AddItem appends
            ' below it and .Rows - 1 is always the row just added.
            .Rows = 1

            'VS-1290 Add a column
            .Cols = 3
            ' Row 0 holds the column headings and column 0 holds the parameter names; both are
            ' fixed, and BeforeEdit also refuses edits there.
            .FixedRows = 1
            .FixedCols = 1

            'VS-1290 User Default Column
            .TextMatrix(0, 0) = "Parameter"
            .TextMatrix(0, 1) = "Use" & vbCrLf & "Default"
            .TextMatrix(0, 2) = "Value"

            ' A taller heading row fits the two-line 'Use Default' caption.
            .RowHeight(0) = 450

            'VS-1290 Add Resistance Parameters section
            .AddItem("Resistance Parameters ---" & vbTab & vbTab)
            ' Each AddItem string carries two tabs, so the name lands in column 0 and the other
            ' two cells start empty; section rows are coloured across all columns and tagged
            ' grdAdvHeader.
            .Cell(CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = Color.LightSteelBlue
            .RowData(.Rows - 1) = grdAdvancedEnum.grdAdvHeader

            .AddItem("  Check Relaxation" & vbTab & vbTab)
            .RowData(.Rows - 1) = grdAdvancedEnum.grdAdvCheckResRelax
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexUnchecked
            .Cell(CellPropertySettings.flexcpData, .Rows - 1, CommonConstants.GRD_PARAM_VALUE_COL, .Rows - 1, CommonConstants.GRD_PARAM_VALUE_COL) = 1

            .AddItem("  Relative Tolerance" & vbTab & vbTab)
            .RowData(.Rows - 1) = grdAdvancedEnum.grdAdvResRelTol
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexUnchecked
            'End VS-1290

            'VS-1290 Add misc parameters section
            .AddItem("Other Calculation Parameters ---" & vbTab & vbTab)
            .Cell(CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = Color.LightSteelBlue
            .RowData(.Rows - 1) = grdAdvancedEnum.grdAdvHeader

            .AddItem("  Disable Global Mass Balance" & vbTab & vbTab)
            .RowData(.Rows - 1) = grdAdvancedEnum.grdAdvDisableMassBal
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexUnchecked
            .Cell(CellPropertySettings.flexcpData, .Rows - 1, CommonConstants.GRD_PARAM_VALUE_COL, .Rows - 1, CommonConstants.GRD_PARAM_VALUE_COL) = 1

            .AddItem("  Disable Global Energy Balance" & vbTab & vbTab)
            .RowData(.Rows - 1) = grdAdvancedEnum.grdAdvDisableEnergyBal
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexUnchecked
            .Cell(CellPropertySettings.flexcpData, .Rows - 1, CommonConstants.GRD_PARAM_VALUE_COL, .Rows - 1, CommonConstants.GRD_PARAM_VALUE_COL) = 1

            .AddItem("  Use Improved Stag/Static Method" & vbTab & vbTab)
            .RowData(.Rows - 1) = grdAdvancedEnum.grdAdvUseImprovedStagStatic
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexUnchecked
            .Cell(CellPropertySettings.flexcpData, .Rows - 1, CommonConstants.GRD_PARAM_VALUE_COL, .Rows - 1, CommonConstants.GRD_PARAM_VALUE_COL) = 1

            .AddItem("  Minimum Pressure Allowed" & vbTab & vbTab)
            .RowData(.Rows - 1) = grdAdvancedEnum.grdAdvMinPressure
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexUnchecked

            .AddItem("  Known Cv/xT Turbulent Tolerance" & vbTab & vbTab)
            .RowData(.Rows - 1) = grdAdvancedEnum.grdAdvKnownCvxTTurbulentTolerance
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexUnchecked
            'End VS-1290

            CommonControls.SizeGridGeneric(GRD_AdvancedParams, 10, 0, False, False)
            ' The value column width is set to 80 after the generic sizing, replacing whatever
            ' width that sizing chose.
            .ColWidth(CommonConstants.GRD_PARAM_VALUE_COL) = 80

            'VS-1290 Add alignment to Enforce Pipeline Resistance and Component Flow Check
            .FixedAlignment(CommonConstants.GRD_PARAM_NAME_COL) = 1
            .ColAlignment(CommonConstants.GRD_USE_DEFAULT_COL) = 4
            .FixedAlignment(CommonConstants.GRD_USE_DEFAULT_COL) = 4
            ' Centres the checkbox images of the Use Default column in every row below the
            ' headings.
            .Cell(CellPropertySettings.flexcpPictureAlignment, 1, CommonConstants.GRD_USE_DEFAULT_COL, .Rows - 1, CommonConstants.GRD_USE_DEFAULT_COL) = AlignmentSettings.flexAlignCenterCenter
            'End VS-1290

            .ColAlignment(CommonConstants.GRD_PARAM_VALUE_COL) = AlignmentSettings.flexAlignLeftCenter
            .FixedAlignment(CommonConstants.GRD_PARAM_VALUE_COL) = 4

            ' Centres all heading captions in row 0.
            .Cell(CellPropertySettings.flexcpAlignment, 0, 0, 0, .Cols - 1) = AlignmentSettings.flexAlignCenterCenter
        End With

        With AdvancedControlsData
            'Enforce Pipeline Resistance and Component Flow Check
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvCheckResRelax, 1)

            ' A stored True is shown as the default (checked, grey, 'Yes'); False is shown as an
            ' editable custom 'No'.
            If .CheckRelaxResistance Then
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes"
            Else
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
            End If

            'Resistance Relative Tolerance
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvResRelTol, 1)

            ' A tolerance is shown as a custom value only if it lies in (0, 1] and
            ' CommonNumbers.NearRealNumbers does not count it near 0.001; anything else shows the
            ' default. Example: 0.005 shows '0.005' with the box unchecked, while 0 or 2 shows a
            ' checked box and an empty grey cell.
            If .ResistanceTol > 0 And .ResistanceTol <= 1 _
            And Not (CommonNumbers.NearRealNumbers(.ResistanceTol, 0.001, 0.99999)) Then
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = .ResistanceTol.ToString
            Else
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
            End If

            'Disable Global Mass Balance
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvDisableMassBal, 1)

            ' FlowBalance False means the balance is disabled and is shown as a custom 'Yes'; True
            ' is the default, shown checked with 'No'.
            If Not .FlowBalance Then
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes"
            Else
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
            End If

            'Disable Global Energy Balance
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvDisableEnergyBal, 1)

            ' Same inverted display as the mass balance row, driven by EnergyBalance.
            If Not .EnergyBalance Then
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes"
            Else
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
            End If

            'Use Improved Stag/Static Method
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvUseImprovedStagStatic, 1)

            ' Here the default is False, so only True appears as a custom 'Yes'.
            If .UseImprovedStagStaticMethod Then
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes"
            Else
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
            End If

            'Min. Pressure Allowed
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvMinPressure, 1)

            ' Minimum pressure has no upper limit, unlike the tolerance; a value of zero or less,
            ' or one near 0.0001, shows as the default.
            If .PressureMinAllowed > 0 _
            And Not (CommonNumbers.NearRealNumbers(.PressureMinAllowed, 0.0001, 0.99999)) Then
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = .PressureMinAllowed.ToString
            Else
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
            End If

            'Known Cv/xT Turbulent Tolerance
            row = CommonControls.GridRowForObjIndex(GRD_AdvancedParams, grdAdvancedEnum.grdAdvKnownCvxTTurbulentTolerance, 1)

            ' Same rule as the minimum pressure, measured against the 0.00001 default.
            If .KnownCvxTTurbulentTolerance > 0 _
            And Not (CommonNumbers.NearRealNumbers(.KnownCvxTTurbulentTolerance, 0.00001, 0.99999)) Then
                GRD_AdvancedParams.TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = .KnownCvxTTurbulentTolerance.ToString
            Else
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
            End If

        End With
    End Sub

    ''' <summary>
    ''' Runs after the user toggles a Use Default checkbox. Unchecking fills the value cell with
    ''' that row's default, so editing starts from it, and turns the cell white. Checking restores
    ''' the default text for yes/no rows, empties numeric rows and greys the cell. TransferData
    ''' ignores the value text whenever the box is checked, so the emptied text is never read.
    ''' </summary>
    Private Sub GRD_AdvancedParams_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AdvancedParams.AfterEdit
        With GRD_AdvancedParams

            If e.Col = CommonConstants.GRD_USE_DEFAULT_COL Then
                If .Cell(CellPropertySettings.flexcpChecked, e.Row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexUnchecked Then
                    Select Case .RowData(e.Row)
                        Case grdAdvancedEnum.grdAdvCheckResRelax
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes"
                        Case grdAdvancedEnum.grdAdvResRelTol
                            ' The text comes from CommonNumbers.CDecimalRead, so its format
                            ' follows that helper rather than the literal string.
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = CommonNumbers.CDecimalRead("0.001")
                        Case grdAdvancedEnum.grdAdvDisableMassBal
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
                        Case grdAdvancedEnum.grdAdvDisableEnergyBal
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
                        Case grdAdvancedEnum.grdAdvUseImprovedStagStatic
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
                        Case grdAdvancedEnum.grdAdvMinPressure
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = CommonNumbers.CDecimalRead("0.0001")
                        Case grdAdvancedEnum.grdAdvKnownCvxTTurbulentTolerance
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = CommonNumbers.CDecimalRead("0.00001")
                        Case grdAdvancedEnum.grdAdvSlurryInitialVelGuessRatio
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "2"
                        Case Else
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = ""
                    End Select

                    .Cell(CellPropertySettings.flexcpBackColor, e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = Drawing.SystemColors.Window
                Else
                    ' Numeric rows fall to Case Else and are emptied, while yes/no rows show their
                    ' default answer.
                    Select Case .RowData(e.Row)
                        Case grdAdvancedEnum.grdAdvCheckResRelax
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes"
                        Case grdAdvancedEnum.grdAdvDisableMassBal
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
                        Case grdAdvancedEnum.grdAdvDisableEnergyBal
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
                        Case grdAdvancedEnum.grdAdvUseImprovedStagStatic
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"
                        Case grdAdvancedEnum.grdAdvSlurryInitialVelGuessRatio
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = "2"
                        Case Else
                            .TextMatrix(e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = ""
                    End Select

                    .Cell(CellPropertySettings.flexcpBackColor, e.Row, CommonConstants.GRD_PARAM_VALUE_COL) = Drawing.SystemColors.ButtonFace
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Decides which cells may be edited: edits in the heading row, the name column, section rows,
    ''' and value cells whose Use Default box is checked are all cancelled. ComboList is cleared
    ''' first because it is a grid-wide setting; without the reset, a numeric row edited after a
    ''' yes/no row would open the No|Yes dropdown.
    ''' </summary>
    Private Sub GRD_AdvancedParams_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AdvancedParams.BeforeEdit
        If e.Row = 0 Then
            e.Cancel = True
        Else
            With GRD_AdvancedParams
                .ComboList = ""

                If e.Col = 0 Then
                    e.Cancel = True
                ElseIf .RowData(e.Row) = grdAdvancedEnum.grdAdvHeader Then
                    e.Cancel = True
                Else
                    If e.Col = CommonConstants.GRD_PARAM_VALUE_COL Then
                        If .Cell(CellPropertySettings.flexcpChecked, e.Row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked Then
                            e.Cancel = True
                        Else
                            Select Case .RowData(e.Row)
                                Case grdAdvancedEnum.grdAdvCheckResRelax, grdAdvancedEnum.grdAdvDisableMassBal, _
                                 grdAdvancedEnum.grdAdvDisableEnergyBal, grdAdvancedEnum.grdAdvUseImprovedStagStatic
                                    ' Yes/no rows are edited through a dropdown, so the user can
                                    ' only put 'No' or 'Yes' in their value cells.
                                    .ComboList = "No|Yes"
                            End Select
                        End If
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Shows help text for the clicked row in LBL_Description; the label is reset first, so section
    ''' rows and rows without a case show just 'Description:'.
    ''' </summary>
    Private Sub GRD_AdvancedParams_Click(sender As Object, e As EventArgs) Handles GRD_AdvancedParams.Click
        LBL_Description.Text = "Description:"

        Select Case GRD_AdvancedParams.RowData(GRD_AdvancedParams.Row)
            Case grdAdvancedEnum.grdAdvCheckResRelax
                LBL_Description.Text = "Description: Checks that pipe resistance due to friction " _
                & "has not changed more than the Resistance Relative Tolerance when a Resistance " _
                & "Relaxation other than 1 is applied in the Iterations Pane."

            Case grdAdvancedEnum.grdAdvResRelTol
                LBL_Description.Text = "Description: Sets relative tolerance to converge for the " _
                & "iterative change in pipe resistance due to friction when a Resistance Relaxation " _
                & "other than 1 is applied in the Iterations Pane."

            Case grdAdvancedEnum.grdAdvDisableMassBal
                LBL_Description.Text = "Description: Disables the mass/flow balance in the system. " _
                & "ONLY to be used for troublesooting the model convergence."

            Case grdAdvancedEnum.grdAdvDisableEnergyBal
                LBL_Description.Text = "Description: Disables the energy balance in the system. " _
                & "ONLY to be used for troublesooting the model convergence."

            Case grdAdvancedEnum.grdAdvUseImprovedStagStatic
                LBL_Description.Text = "Description: Better accounts for the change in " _
                & "gamma with respect to temperature of reversibly approaching stagnation conditions for the calculation " _
                & "of stagnation properties from static."

            Case grdAdvancedEnum.grdAdvMinPressure
                LBL_Description.Text = "Description: Sets the minimum allowable pressure any iteration " _
                & "can have. This is to avoid negative values in fluid property calculations."

            Case grdAdvancedEnum.grdAdvKnownCvxTTurbulentTolerance
                LBL_Description.Text = "Description: Sets the tolerance used when iterating for downstream pressure at a known Cv/xT under turbulent conditions."
            Case grdAdvancedEnum.grdAdvSlurryInitialVelGuessRatio
                ' This text depends on the result of GetAppNumber; any other result leaves the
                ' label at 'Description:'.
                If GetAppNumber("") = 1 Then
                    LBL_Description.Text = "Description: The initial guess for the bulk velocity in each pipe is related to its maximum settling velocity Vsm by this ratio."
                ElseIf GetAppNumber("") = 9 Then
                    LBL_Description.Text = "Description: The initial guess for the bulk steady state velocity in each pipe is related to its maximum settling velocity Vsm by this ratio."
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Gives the grid focus as soon as the pointer enters it, without waiting for a click.
    ''' </summary>
    Private Sub GRD_AdvancedParams_MouseEnter(sender As Object, e As EventArgs) Handles GRD_AdvancedParams.MouseEnter
        GRD_AdvancedParams.Focus()
    End Sub

    ''' <summary>
    ''' Checks typed numbers before the grid accepts them; column 2 is the column headed 'Value'.
    ''' Text that does not parse as a Single, or parses to zero or less, shows a message and sets
    ''' e.Cancel, so the edit is not accepted. Empty text passes, and TransferData then stores the
    ''' default for any result that is not positive.
    ''' </summary>
    Private Sub GRD_AdvancedParams_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_AdvancedParams.ValidateEdit
        Dim message As String
        Dim testVal As Single

        With GRD_AdvancedParams
            'Resistance Relative Tolerance Validation
            If e.Col = 2 Then
                ' Both tolerances share one check and message.
                If .RowData(e.Row) = grdAdvancedEnum.grdAdvResRelTol OrElse .RowData(e.Row) = grdAdvancedEnum.grdAdvKnownCvxTTurbulentTolerance Then
                    If Not String.IsNullOrEmpty(.EditText) Then
                        If Single.TryParse(.EditText, testVal) = False Then
                            message = "Only real numbers are allowed for the tolerance. Please enter a new tolerance."
                            ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button1, Nothing, 0)
                            e.Cancel = True
                        Else
                            If testVal <= 0 Then
                                message = "The tolerance must be greater than 0. Please enter a new tolerance."
                                ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button1, Nothing, 0)
                                e.Cancel = True
                            End If
                        End If
                    End If

                ' Minimum pressure gets the same two checks, with its own wording.
                ElseIf .RowData(e.Row) = grdAdvancedEnum.grdAdvMinPressure Then
                    If Not String.IsNullOrEmpty(.EditText) Then
                        If Single.TryParse(.EditText, testVal) = False Then
                            message = "Only real numbers are allowed for the minimum pressure. Please enter a new pressure."
                            ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button1, Nothing, 0)
                            e.Cancel = True
                        Else
                            If testVal <= 0 Then
                                message = "The minimum pressure must be greater than 0. Please enter a new pressure."
                                ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button1, Nothing, 0)
                                e.Cancel = True
                            End If
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resets the grid, not AdvancedControlsData, to the built-in defaults: every parameter row
    ''' gets a checked Use Default box and a grey value cell. Numeric rows are emptied, Check
    ''' Relaxation shows 'Yes', and the other yes/no rows show 'No'. The data changes only when
    ''' TransferData runs.
    ''' </summary>
    Private Sub BTN_Defaults_Click(sender As Object, e As EventArgs) Handles BTN_AdvDefaults.Click
        Dim row As Integer

        With GRD_AdvancedParams
            For row = 1 To .Rows - 1
                Select Case .RowData(row)
                    Case grdAdvancedEnum.grdAdvResRelTol, grdAdvancedEnum.grdAdvMinPressure, grdAdvancedEnum.grdAdvKnownCvxTTurbulentTolerance
                        .Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                        .Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
                        .TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = ""

                    Case grdAdvancedEnum.grdAdvCheckResRelax
                        .Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                        .Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
                        .TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "Yes"

                    Case grdAdvancedEnum.grdAdvDisableMassBal, grdAdvancedEnum.grdAdvDisableEnergyBal, _
                    grdAdvancedEnum.grdAdvUseImprovedStagStatic
                        .Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                        .Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
                        .TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "No"

                    Case grdAdvancedEnum.grdAdvSlurryInitialVelGuessRatio
                        .Cell(CellPropertySettings.flexcpChecked, row, CommonConstants.GRD_USE_DEFAULT_COL) = CellCheckedSettings.flexChecked
                        .Cell(CellPropertySettings.flexcpBackColor, row, CommonConstants.GRD_PARAM_VALUE_COL) = System.Drawing.SystemColors.ButtonFace
                        .TextMatrix(row, CommonConstants.GRD_PARAM_VALUE_COL) = "2"
                End Select
            Next row
        End With
    End Sub

    ''' <summary>
    ''' Loads the user defaults stored in the INI file into the grid. When
    ''' GlobalDeclarations.EXE_Mode is set, On Error Resume Next makes any failing step continue
    ''' instead of raising. If CheckINIFile leaves -1 in actionCancelled, nothing is changed.
    ''' </summary>
    Private Sub BTN_AdvUserDefault_Click(sender As Object, e As EventArgs) Handles BTN_AdvUserDefault.Click
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        Dim tempSolutionData As ComponentData.SolutionInfo
        Dim actionCancelled As Integer

        CheckINIFile(actionCancelled)

        If actionCancelled = -1 Then
            Exit Sub
        End If

        Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' ComponentData.SolutionData is held here and assigned back at the end, because the INI
        ' read writes into it.
        tempSolutionData = ComponentData.SolutionData

        'read data from ini file
        AdvancedControlsData.TransferDataToExternalObjects(AnalysisSetup.Section.AdvancedParameters)
        ' Order matters here. The current data is pushed out first, and the INI values are then
        ' read into ComponentData.SolutionData. Only after that is the AdvancedParameters section
        ' copied from a new MiscData, which is the only step in this handler that refreshes
        ' AdvancedControlsData before the grid is rebuilt.
        Read_INI_AdvancedSolutionParameters(ComponentData.SolutionData)
        AdvancedControlsData.CopyMeFrom(New AnalysisSetup.MiscData, AnalysisSetup.Section.AdvancedParameters)

        'fill in grid with new data
        FillAdvancedControlsGrid()

        ComponentData.SolutionData = tempSolutionData

        Cursor.Current = Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Saves the current grid as the user defaults after a Yes/No prompt whose default button is
    ''' No. ComponentData.SolutionData is held first and assigned back after the INI write. Any
    ''' exception is reported through ShowMessage.
    ''' </summary>
    Private Sub BTN_AdvSetAsDefault_Click(sender As Object, e As EventArgs) Handles BTN_AdvSetAsDefault.Click
        Try
            Dim tempSolutionData As ComponentData.SolutionInfo
            Dim button As DialogResult
            button = ShowMessage("Setting current window advanced parameter settings" _
            & " as the default will erase all previous user default settings. Are you sure you want to" _
            & " change the user defaults?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2, Nothing, 0)

            If button = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            Cursor.Current = Windows.Forms.Cursors.WaitCursor

            tempSolutionData = ComponentData.SolutionData

            'transfers values in grid to solution data
            TransferData()
            ' TransferData has to run before this push; otherwise the INI would get the values
            ' from before the latest grid edits.
            AdvancedControlsData.TransferDataToExternalObjects(AnalysisSetup.Section.AdvancedParameters)

            'write over ini file with new info
            Write_INI_AdvancedSolutionParameters()

            ComponentData.SolutionData = tempSolutionData

            Cursor.Current = Windows.Forms.Cursors.Default

        Catch ex As Exception
            ShowMessage(ex, Me, "")

        End Try

    End Sub

End Class
