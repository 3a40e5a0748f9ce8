' Builds the header labels, alignment and sizes of the classic FlexGrid data grid (GRD_Data) for
' whichever kind of curve the form is editing, and copies the pump operating-range inputs into the
' current pump configuration. SetConstantGridHeaders and SizeGrid both branch on mvarFormUsageType
' and find columns through GetGridColForDataType, so a column's data type decides its label and
' its width. Row 2 of each column holds the units text, which the temperature unit labels and
' TransferOtherPumpData read back. Because SizeGrid with ResetColumns drops and re-adds every
' column past index 1, headers must be written after it runs.
Option Strict Off
Option Explicit On

Imports PumpData

Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Blending
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTabPage
Imports DevExpress.XtraTab
Imports DevExpress.XtraCharts
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraPrinting
Imports DevExpress.Office.Utils
Imports DevExpress.Spreadsheet.Functions
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraSpreadsheet.Actions
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.Drawing
Imports DevExpress.Utils.Frames
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form

	Private Sub SetConstantGridHeaders()

		' In EXE_Mode any runtime error below moves on to the next statement, so a missing column
		' or bad lookup leaves that header unset rather than stopping the form; otherwise errors
		' reach the caller.
		If EXE_Mode Then
			On Error Resume Next
		End If
        Dim tstr As String
        Dim I As Integer
        Dim DataType As colDataTypeEnum
		With GRD_Data

            ' Column 0 is the fixed row-label column; its fixed and data alignments are set before
            ' its labels are written.
            .FixedAlignment(0) = 5
            .ColAlignment(0) = 5

            ' Rows 1 and 2 of column 0 label the parameter-name and units rows; the data columns'
            ' units text sits in row 2.
            .TextMatrix(1, 0) = "Parameter"
            .TextMatrix(2, 0) = "Units"

            ' Data rows are numbered by subtracting 2 from the grid row, so row 3 shows 1 and row
            ' 4 shows 2; the integer is converted to text because Option Strict is off.
            For I = FirstDataRowOffset + 1 To .Rows - 1
                .TextMatrix(I, 0) = I - 2

            Next I

            .FixedAlignment(1) = 5
            .ColAlignment(1) = 8
            ' Each usage type writes row 0 of only the columns it owns; headers are two lines
            ' (name, then units or a blank) so they fit the taller header row set in SizeGrid.
            Select Case mvarFormUsageType
                Case formusageEnum.formusagePump
                    DataType = colDataTypeEnum.colDataTypeVolMassFlow
                    ' The pump branch writes flow, head and efficiency headers straight to the
                    ' returned column, without the I > 0 test the other branches use.
                    I = GetGridColForDataType(DataType)
                    .TextMatrix(0, I) = "Flow" & vbNewLine & FlowParameterText(FlowType, 1)
                    DataType = colDataTypeEnum.colDataTypeHeadPressure
                    I = GetGridColForDataType(DataType)

                    .FixedAlignment(I) = 5
                    .ColAlignment(I) = 8


                    ' A compressor map plots pressure ratio, so only its label changes; the units
                    ' line still comes from PressureParameterText.
                    If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                        .TextMatrix(0, I) = "Pressure Ratio" & vbNewLine & PressureParameterText(PressureType, 0, 1, False)
                    Else
                        .TextMatrix(0, I) = "Head/Pressure" & vbNewLine & PressureParameterText(PressureType, 0, 1, False)
                    End If

                    DataType = colDataTypeEnum.colDataTypeEffPower
                    I = GetGridColForDataType(DataType)
                    .FixedAlignment(I) = 5
                    .ColAlignment(I) = 8
                    ' PAT shows power, a compressor map efficiency, and every other pump type the
                    ' combined label; the second line is a space so the header keeps two lines.
                    If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then
                        .TextMatrix(0, I) = "Power" & vbNewLine & " "
                    Else
                        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                            .TextMatrix(0, I) = "Efficiency" & vbNewLine & " "
                        Else
                            .TextMatrix(0, I) = "Efficiency/Power" & vbNewLine & " "
                        End If
                    End If


                ' From here on, each header is written only when GetGridColForDataType returns a
                ' column above 0, so a data type missing from this layout is skipped and column 0
                ' is never overwritten.
                Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageReliefValve
                    DataType = colDataTypeEnum.colDataTypeVolMassFlow
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        ' The trailing vbNewLine gives the flow header a third, empty line.
                        .TextMatrix(0, I) = "Flow" & vbNewLine & FlowParameterText(FlowType, 1) & vbNewLine
                    End If
                    DataType = colDataTypeEnum.colDataTypeHeadPressure
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        .TextMatrix(0, I) = "Pressure" & vbNewLine & PressureParameterText(PressureType, 0, 1, False)
                    End If

                    ' The three loss-factor forms K, Cv and Kv each get their own column when
                    ' present; any subset may exist.
                    DataType = colDataTypeEnum.colDataTypeKVariable
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        .TextMatrix(0, I) = "Loss Factor" & vbNewLine & "K"
                    End If

                    DataType = colDataTypeEnum.colDataTypeCvVariable
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        .TextMatrix(0, I) = "Loss Factor" & vbNewLine & "Cv"
                    End If

                    DataType = colDataTypeEnum.colDataTypeKvVariable
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        .TextMatrix(0, I) = "Loss Factor" & vbNewLine & "Kv"
                    End If

                ' For fluid properties, a column with a property index of 0 or more is labelled
                ' only if the fluid object reports that property as both used and polynomial. A
                ' column with a negative index is labelled only if it is the independent X column.
                Case formusageEnum.formusageFluidProperties
                    For I = 1 To NumDataCols
                        If ColPropertyObjIndex(I) >= 0 Then
                            If mvarFluidObj.PhysicalPropertyIsUsed(ColPropertyObjIndex(I)) And mvarFluidObj.PhysicalPropertyIsPolynomial(ColPropertyObjIndex(I)) Then
                                .FixedAlignment(I) = 5
                                .ColAlignment(I) = 8
                                tstr = GetColDataTypeStringForCol(I)
                                .TextMatrix(0, I) = tstr
                            End If
                        Else
                            If ColDependantType(I) = colDependantTypeEnum.colIndependantX Then
                                tstr = GetColDataTypeStringForCol(I)
                                .TextMatrix(0, I) = tstr
                                ' The independent column's units text in row 2 is copied to the
                                ' max, min and reference temperature unit labels, so those labels
                                ' follow the grid's temperature units.
                                LBL_MaxTempUnits.Text = .Cell(CellPropertySettings.flexcpText, 2, I)
                                LBL_MinTempUnits.Text = .Cell(CellPropertySettings.flexcpText, 2, I)
                                LBL_RefTempUnits.Text = .Cell(CellPropertySettings.flexcpText, 2, I)
                            End If
                        End If
                        ' Only the fluid-properties branch autosizes its columns after labelling.
                        .AutoSizeCol(I, 25)
                    Next I
                ' Pipe properties follow the fluid pattern but test only whether the property is
                ' polynomial, and set no reference temperature label.
                Case formusageEnum.formusagePipeProperties
                    For I = 1 To NumDataCols
                        If ColPropertyObjIndex(I) >= 0 Then
                            If mvarMaterialObj.PhysicalPropertyIsPolynomial(ColPropertyObjIndex(I)) Then
                                .FixedAlignment(I) = 5
                                .ColAlignment(I) = 8
                                tstr = GetColDataTypeStringForCol(I)
                                .TextMatrix(0, I) = tstr
                            End If
                        Else
                            If ColDependantType(I) = colDependantTypeEnum.colIndependantX Then
                                tstr = GetColDataTypeStringForCol(I)
                                .TextMatrix(0, I) = tstr
                                LBL_MaxTempUnits.Text = .Cell(CellPropertySettings.flexcpText, 2, I)
                                LBL_MinTempUnits.Text = .Cell(CellPropertySettings.flexcpText, 2, I)
                            End If
                        End If
                    Next I
                ' Insulation properties work like pipe properties, reading from the insulation
                ' object instead.
                Case formusageEnum.formusageInsulationProperties
                    For I = 1 To NumDataCols
                        If ColPropertyObjIndex(I) >= 0 Then
                            If mvarInsulationObj.PhysicalPropertyIsPolynomial(ColPropertyObjIndex(I)) Then
                                .FixedAlignment(I) = 5
                                .ColAlignment(I) = 8
                                tstr = GetColDataTypeStringForCol(I)
                                .TextMatrix(0, I) = tstr
                            End If
                        Else
                            If ColDependantType(I) = colDependantTypeEnum.colIndependantX Then
                                tstr = GetColDataTypeStringForCol(I)
                                .TextMatrix(0, I) = tstr
                                LBL_MaxTempUnits.Text = .Cell(CellPropertySettings.flexcpText, 2, I)
                                LBL_MinTempUnits.Text = .Cell(CellPropertySettings.flexcpText, 2, I)
                            End If
                        End If
                    Next I

                ' Special valves get no headers here; the case exists so they fall through without
                ' changes.
                Case formusageEnum.formusageSpecialValve

                Case formusageEnum.formusageHexHeatRate
                    DataType = colDataTypeEnum.colDataTypeVolMassFlow
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        .TextMatrix(0, I) = "Flow" & vbNewLine & FlowParameterText(FlowType, 1) & vbNewLine
                    End If

                    DataType = colDataTypeEnum.colDataTypeHeatRate
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        ' The heat-rate header is the column's type string from the call with
                        ' False, then a second line from the default call, giving name over units.
                        tstr = GetColDataTypeStringForCol(I, False)
                        tstr = tstr & vbNewLine & GetColDataTypeStringForCol(I)
                        .TextMatrix(0, I) = tstr
                    End If


                Case formusageEnum.formusageHexOverallHeatTransferCoefficient
                    DataType = colDataTypeEnum.colDataTypeVolMassFlow
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        .TextMatrix(0, I) = "Flow" & vbNewLine & FlowParameterText(FlowType, 1) & vbNewLine
                    End If

                    DataType = colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        tstr = GetColDataTypeStringForCol(I, False)
                        tstr = tstr & vbNewLine & GetColDataTypeStringForCol(I)
                        .TextMatrix(0, I) = tstr
                    End If
                ' Solid properties set no headers in this method.
                Case formusageEnum.formusageSolidProperties

                ' All three non-Newtonian models share one layout of shear rate against shear
                ' stress, each labelled with the same two-line pattern.
                Case formusageEnum.formusageNSLHerschelBulkley, formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLBinghamPlastic

                    DataType = colDataTypeEnum.colDataTypeShearRate
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        tstr = GetColDataTypeStringForCol(I, False)
                        tstr = tstr & vbNewLine & GetColDataTypeStringForCol(I)
                        .TextMatrix(0, I) = tstr
                    End If

                    DataType = colDataTypeEnum.colDataTypeShearStress
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        tstr = GetColDataTypeStringForCol(I, False)
                        tstr = tstr & vbNewLine & GetColDataTypeStringForCol(I)
                        .TextMatrix(0, I) = tstr
                    End If

                ' Check-valve deceleration headers use only the call with False, so they are a
                ' single line.
                Case formusageEnum.formusageCheckValveDecelData
                    DataType = colDataTypeEnum.colDataTypeAcceleration
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        tstr = GetColDataTypeStringForCol(I, False)
                        .TextMatrix(0, I) = tstr
                    End If

                    DataType = colDataTypeEnum.colDataTypeVelocity
                    I = GetGridColForDataType(DataType)
                    If I > 0 Then
                        .FixedAlignment(I) = 5
                        .ColAlignment(I) = 8
                        tstr = GetColDataTypeStringForCol(I, False)
                        .TextMatrix(0, I) = tstr
                    End If
            End Select


        End With


	End Sub

	''' <summary>
	''' SuppressVisibleChange is only read, never assigned, so passing it ByRef has no effect on the
	''' caller. ResetColumns False keeps the current columns and their contents.
	''' </summary>
	Private Sub SizeGrid(Optional ByRef SuppressVisibleChange As Boolean = False, Optional ByVal ResetColumns As Boolean = True)

		If EXE_Mode Then
			On Error Resume Next
		End If
        Dim I As Integer
        Dim J As Integer
		Dim ColAdd As Single
        Dim NewGrdWidth As Single
        Dim MaxGrdWidth As Single


		With GRD_Data
			ColAdd = 21

            ' Unless suppressed, the grid is hidden while rows, columns and width change, then
            ' shown again at the end.
            If Not SuppressVisibleChange Then .Visible = False
			' The width on entry is the upper bound: the grid can shrink to fit its columns but
			' never grow past this.
			MaxGrdWidth = .Width

            If ResetColumns Then
                ' Dropping to two columns before setting the full count discards every column past
                ' index 1, so their header text and cell settings start empty and
                ' SetConstantGridHeaders must run afterward.
                .Cols = 2
                .Cols = NumDataCols + 1
            End If

            ' Sorting is switched off so the data row order, which the row numbers in column 0
            ' follow, stays as entered.
            .Sort = C1.Win.C1FlexGrid.Classic.SortSettings.flexSortNone
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None

            ' The header row is taller than the data rows because headers hold two or three lines.
            .RowHeight(0) = 30
            For I = 1 To .Rows - 1
                .RowHeight(I) = 17
            Next I
            .ColWidth(0) = 60
            ' NewGrdWidth starts at the column 0 width and each data column width is added in the
            ' loop. The width set below is that sum plus 21, then capped at the width the grid had on entry.
            NewGrdWidth = .ColWidth(0)
            .FixedAlignment(0) = 5
            For J = 1 To .Cols - 1
                Select Case mvarFormUsageType
                    Case formusageEnum.formusagePump
                        ' Pump widths: the efficiency/power column is 100, NPSH 80 and any other
                        ' column 85; the lookups run for every column, so a missing data type
                        ' matches no column.
                        If J = GetGridColForDataType(colDataTypeEnum.colDataTypeEffPower) Then
                            .ColWidth(J) = 100
                        Else
                            If J = GetGridColForDataType(colDataTypeEnum.colDataTypeNPSH) Then
                                .ColWidth(J) = 80
                            Else
                                .ColWidth(J) = 85
                            End If
                        End If
                    Case formusageEnum.formusageReliefValve
                        .ColWidth(J) = 85
                    ' These junction, valve and heat-exchanger layouts use one width for every
                    ' column.
                    Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageSpecialValve, formusageEnum.formusageHexHeatRate, formusageEnum.formusageHexOverallHeatTransferCoefficient
                        .ColWidth(J) = 95
                    Case formusageEnum.formusageFluidProperties
                        ' Fluid-property columns for thermal conductivity or vapor pressure are
                        ' 110 wide because their headers are longer; the others are 80.
                        If J = GetGridColForDataType(colDataTypeEnum.colDataTypeThermalConductivity) Or J = GetGridColForDataType(colDataTypeEnum.colDataTypeVaporPressure) Then
                            .ColWidth(J) = 110
                        Else
                            .ColWidth(J) = 80
                        End If
                    ' Solid properties leave each column's width unchanged, but that width is
                    ' still added to the total below.
                    Case formusageEnum.formusageSolidProperties

                    Case formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLHerschelBulkley, formusageEnum.formusageNSLBinghamPlastic
                        .ColWidth(J) = 85

                    Case formusageEnum.formusageCheckValveDecelData
                        .ColWidth(J) = 100
                    ' Any usage type not listed, such as pipe or insulation properties, gets 110
                    ' for every column.
                    Case Else
                        .ColWidth(J) = 110
                End Select
                NewGrdWidth = NewGrdWidth + .ColWidth(J)
                .FixedAlignment(J) = 5
                .ColAlignment(J) = 8

                ' Rows 1 and 2 of each data column are set left-aligned cell by cell, overriding
                ' the column alignment set just above.
                .Cell(CellPropertySettings.flexcpAlignment, 1, J) = AlignmentSettings.flexAlignLeftCenter


                .Cell(CellPropertySettings.flexcpAlignment, 2, J) = AlignmentSettings.flexAlignLeftCenter


            Next J

            ' Example: a pump grid of column 0 at 60 plus columns of 85, 85 and 100 sums to 330,
            ' giving 351; if the grid was 300 wide on entry, the next line cuts it back to 300.
            .Width = CInt(NewGrdWidth + ColAdd)
            If .Width > MaxGrdWidth Then .Width = CInt(MaxGrdWidth)
            If Not SuppressVisibleChange Then .Visible = True
        End With

    End Sub

	''' <summary>
	''' Writes the run-out, BEP, preferred (POR) and allowable (AOR) operating-range inputs into
	''' mvarPumpConfig(mvarCurrentConfig). Nothing is written when mvarCurrentConfig is 0 or less.
	''' Unset values are stored as -1 with units "None", except BEP, which uses 0.
	''' </summary>
	Private Sub TransferOtherPumpData()
		If EXE_Mode Then
			On Error Resume Next
		End If
        If mvarCurrentConfig > 0 Then
        With mvarPumpConfig(mvarCurrentConfig)
            .RunoutFlowType = FlowType
            ' An empty run-out box, or one whose value is 0 or negative, stores -1 and "None". For
            ' example "0" gives -1, not a zero flow.
            If Not String.IsNullOrEmpty(TXT_RunoutFlowRate.Text) Then
                .RunoutFlow = CommonNumbers.CSingle(TXT_RunoutFlowRate.Text, False, False)
                If .RunoutFlow > 0.0! Then
                    ' Units come from the flow column's row 2 text, converted to the internal unit
                    ' name for the current FlowType, so run-out flow is stored in the grid's flow
                    ' units.
                    .RunoutFlowUnits = GetRENVEVIAInternalUnit(FlowParameterUnitType(FlowType), CStr(GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow))))
                Else
                    .RunoutFlow = -1.0!
                    .RunoutFlowUnits = "None"
                End If
            Else
                .RunoutFlow = -1.0!
                .RunoutFlowUnits = "None"
            End If

            ' BEP is cleared to 0 when the calculate option is chosen or the typed value is not
            ' positive; otherwise the value and the grid's flow units are kept.
            If OPT_BEP_Calculate.Checked Or CommonNumbers.CSingle(TXT_BEP.Text, False, False) <= 0.0! Then
                .BEPUser = 0.0!
                .BEPUserUnits = "None"
            Else
                .BEPUser = CommonNumbers.CSingle(TXT_BEP.Text, False, False)
                .BEPUserUnits = GetRENVEVIAInternalUnit(FlowParameterUnitType(FlowType), CStr(GRD_Data.Cell(CellPropertySettings.flexcpText, 2, GetGridColForDataType(colDataTypeEnum.colDataTypeVolMassFlow))))
            End If

            Dim tsng As Single
            ' Fans never store a POR, whatever option is checked; compressors always take source
            ' type 0 (user specified).
            If OPT_PORNone.Checked Or PumpCompType = pumpcomptypeEnum.pumpcomptypeFan Then
                .PORSourceType = -1
                .PORUpper = -1.0!
                .PORLower = -1.0
            Else
                If OPT_PORUserSpec.Checked Or PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressor Then
                    .PORSourceType = 0
                Else
                    If OPT_PORAPI610.Checked Then
                        .PORSourceType = 610
                    Else
                        ' With neither the user nor the 610 option checked, the source type is the
                        ' value selected in the standard combo box.
                        .PORSourceType = CMB_HIStandard.RENVEVIAListSelectedValue()
                    End If
                End If
                ' Single.TryParse only screens the text; the stored value is converted again with
                ' CommonNumbers.CSingle. Text that fails to parse, or parses to 0 or less, stores
                ' -1.
                If Single.TryParse(TXT_PORHigh.Text, tsng) Then
                    If tsng > 0.0! Then
                        .PORUpper = CommonNumbers.CSingle(TXT_PORHigh.Text, False, False)
                    Else
                        .PORUpper = -1.0!
                    End If
                Else
                    .PORUpper = -1.0!
                End If
                If Single.TryParse(TXT_PORLow.Text, tsng) Then
                    If tsng > 0.0! Then
                        .PORLower = CommonNumbers.CSingle(TXT_PORLow.Text, False, False)
                    Else
                        .PORLower = -1.0!
                    End If
                Else
                    .PORLower = -1.0!
                End If
                ' If neither limit is usable the source type is reset to -1 even when an option
                ' was checked; for example high "abc" and low "0" give both limits -1, so the POR
                ' is off.
                If .PORLower <= 0.0! And .PORUpper <= 0.0! Then
                    .PORSourceType = -1
                End If
            End If

            ' AOR is cleared for fans or the none option. Otherwise each of the four flows is kept
            ' only if it parses to a positive number, and the parsed value is stored directly.
            If OPT_AORNone.Checked Or PumpCompType = pumpcomptypeEnum.pumpcomptypeFan Then
                .AORLowFlowFullSpeed = -1.0!
                .AORLowFlowMinSpeed = -1.0!
                .AORHighFlowFullSpeed = -1.0!
                .AORHighFlowMinSpeed = -1.0!
                .AORFlowUnits = "None"
            Else
                If Single.TryParse(TXT_AORLowFlowFullSpeed.Text, tsng) Then
                    If tsng > 0.0! Then
                        .AORLowFlowFullSpeed = tsng
                    Else
                        .AORLowFlowFullSpeed = -1.0!
                    End If
                Else
                    .AORLowFlowFullSpeed = -1.0!
                End If
                If Single.TryParse(TXT_AORLowFlowMinSpeed.Text, tsng) Then
                    If tsng > 0.0! Then
                        .AORLowFlowMinSpeed = tsng
                    Else
                        .AORLowFlowMinSpeed = -1.0!
                    End If
                Else
                    .AORLowFlowMinSpeed = -1.0!
                End If
                If Single.TryParse(TXT_AORHighFlowFullSpeed.Text, tsng) Then
                    If tsng > 0.0! Then
                        .AORHighFlowFullSpeed = tsng
                    Else
                        .AORHighFlowFullSpeed = -1.0!
                    End If
                Else
                    .AORHighFlowFullSpeed = -1.0!
                End If
                If Single.TryParse(TXT_AORHighFlowMinSpeed.Text, tsng) Then
                    If tsng > 0.0! Then
                        .AORHighFlowMinSpeed = tsng
                    Else
                        .AORHighFlowMinSpeed = -1.0!
                    End If
                Else
                    .AORHighFlowMinSpeed = -1.0!
                End If
                ' With EnableMisaVoFeatures the units label holds a prefix and a colon, so the
                ' text after the first colon is used; for example "Flow: gpm" gives "gpm". A label
                ' without a colon raises an index error, which EXE_Mode skips, leaving
                ' AORFlowUnits unchanged.
                If EnableMisaVoFeatures Then
                    .AORFlowUnits = GetRENVEVIAInternalUnit(FlowParameterUnitType(FlowType), LBL_AORFlowUnits.Text.Split(":"c)(1).Trim)
                Else
                    ' Without that feature, the lower units label already holds the bare unit
                    ' text.
                    .AORFlowUnits = GetRENVEVIAInternalUnit(FlowParameterUnitType(FlowType), LBL_AORFlowUnitsLower.Text)
                End If
            End If
        End With
        End If

    End Sub

End Class
