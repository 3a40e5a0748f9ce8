' Fills the junction edit grid for a valve with its component-specific rows. FillJctTypeGrid first
' rewrites the elevation rows already in the grid, then adds a Loss Model section whose rows are
' chosen by ValveSource and LossType, followed by rows for open percentages, loss multipliers,
' exit conditions, base area and CdA. A Transient Data section is built only when
' ShowTransientFeatures() is true. An Optional section then hands the grid to the parent
' junction's FillEditGridJctCommon before adding the special-condition row, and a Cost section
' follows only when ShowFullCostInfo() is true. Many rows show the Unspecified placeholder when
' their value is -1 or has no units, and several rows are left out when their value is negative.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class Valve

    ''' <summary>
    ''' Fill GE Grids with Component Specific Data
    ''' </summary>
    ''' <param name="GEGrid">Grid to fill</param>
    ''' <param name="Parent">Parent junction</param>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon)

        ' Loop counter used twice: once for the backward row scan and once for joining the
        ' curve-fit constants.
        Dim i As Integer
        Dim Spaces As String
        Dim SepString As String
        ' Holds the variable loss summary first, then is reused to build the constants list.
        Dim VariableLossString As String
        Dim DisableField As Boolean
        Dim JustifiedFlag As Boolean

        ' When EXE_Mode is set, On Error Resume Next skips any statement that fails and carries on
        ' with the next one, so one failed lookup affects only its own row rather than ending the
        ' fill; otherwise errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        ' Picks the separator for joining curve-fit constants. It uses the comma-type character
        ' unless that equals the current DecimalSymbol, in which case it uses the colon-type
        ' character, so the list separator never matches the decimal point.
        If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            SepString = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            SepString = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If

        ' Placeholder text shown for values stored as -1 or lacking units.
        Spaces = "Unspecified"

        'Modify the node data editing grid
        With GEGrid
            ' Scans from the bottom up because RemoveItem shifts every later row up by one.
            ' Counting upward would skip the row that moves into index i after a removal. Column 3
            ' holds the row label being matched.
            For i = .Rows - 1 To 0 Step -1

                'Replace "Inlet elevation" with "Elevation"
                If .Cell(CellPropertySettings.flexcpText, i, 3) = "Inlet Elevation" Then
                    ' The inlet row is relabeled as the only elevation row and the outlet row is
                    ' deleted, leaving one elevation entry in the grid.
                    .TextMatrix(i, 3) = "Elevation"

                ElseIf .Cell(CellPropertySettings.flexcpText, i, 3) = "Outlet Elevation" Then
                    .RemoveItem(i)
                End If

            Next i
        End With

        ' Starts the Loss Model section. All rows up to the Transient Data or Optional header
        ' describe how losses are specified.
        JustifiedFlag = AddCheckBoxGridHeaderSection(GEGrid, "Loss Model", 0, 0, False, False)

        'Modifies component data presented in the junction grid
        Select Case ValveSource

            ' For handbook data the label depends on LossType. Types 9, 13 and 10 get fixed
            ' labels; any other type takes the display name of the AddLossMgr item selected by
            ' AddLossIndex.
            Case GlobalDeclarations.valveSourceEnum.valveSourceHandbook

                If LossType = 9 Then
                    DisableField = AddCheckBoxGridRow(GEGrid, "Valve Data Source", "Handbook - 3-K (Darby)", 0, 111, "", False, "")

                ElseIf LossType = 13 Then
                    DisableField = AddCheckBoxGridRow(GEGrid, "Valve Data Source", "Handbook - Reduced Port", 0, 111, "", False, "")

                ElseIf LossType = 10 Then
                    DisableField = AddCheckBoxGridRow(GEGrid, "Valve Data Source", "Handbook - Equivalent Length", 0, 111, "", False, "")

                Else
                    DisableField = AddCheckBoxGridRow(GEGrid, "Valve Data Source", "Handbook - " & AddLossMgr.AddLossItem(AddLossIndex).GetDisplayName(2, True), 0, 111, "", False, "")

                End If

            Case GlobalDeclarations.valveSourceEnum.valveSourceUser
                DisableField = AddCheckBoxGridRow(GEGrid, "Valve Data Source", "User Specified", 0, 111, "", False, "")

            Case GlobalDeclarations.valveSourceEnum.valveSourceDarby3K
                DisableField = AddCheckBoxGridRow(GEGrid, "Valve Data Source", "3-K (Darby)", 0, 111, "", False, "")

            Case GlobalDeclarations.valveSourceEnum.valveSourceEquivLength

                ' The equivalent length label always carries the loss type text. When
                ' mvarUserLossValue is not -1, it also carries that value and EquivLengthUnits in
                ' parentheses, giving text of the form "Equivalent Length, <type> (<value>
                ' <units>)".
                If mvarUserLossValue = -1 Then
                    DisableField = AddCheckBoxGridRow(GEGrid, "Valve Data Source", "Equivalent Length, " & EquivLengthLossTypeText_Valves(EquivLengthLossType), 0, 111, "", False, "")

                Else
                    DisableField = AddCheckBoxGridRow(GEGrid, "Valve Data Source", "Equivalent Length, " & EquivLengthLossTypeText_Valves(EquivLengthLossType) & _
                     " (" & ToSTR(mvarUserLossValue) & _
                     " " & EquivLengthUnits & ")", 0, 111, "", False, "")

                End If

            ' Characteristic is the last source handled; any other ValveSource value adds no Valve
            ' Data Source row.
            Case GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic
                DisableField = AddCheckBoxGridRow(GEGrid, "Valve Data Source", "Characteristic", 0, 111, "", False, "")

        End Select

        ' The second row group depends on LossType. Types not listed fall to Case Else and add
        ' nothing here, while the rows after this Select are added for every type.
        Select Case LossType

            ' Adds each row only when its value is zero or more, so negative values leave the row
            ' out entirely.
            Case 0

                ' When CvKvFromTable is 0, shows the directly entered value. Any other value shows
                ' the percent open used with the open-percent table instead.
                If CvKvFromTable = 0 Then
                    If mvarUserLossValue >= 0 Then
                        'User Specified Cv
                        DisableField = AddCheckBoxGridRow(GEGrid, "User Specified Cv", "Cv= " & ToSTR(mvarUserLossValue), 0, 102, "", False, "")

                    End If
                Else
                    If PctOpen >= 0 Then
                        'show percent open from characteristic?
                        DisableField = AddCheckBoxGridRow(GEGrid, "Cv From Open % Table", "% Open= " & ToSTR(PctOpen), 0, 102, "", False, "")

                    End If
                End If

                If mvarXTUser >= 0 Then
                    'x-T maximum recovery factor
                    DisableField = AddCheckBoxGridRow(GEGrid, "xT", "xT= " & ToSTR(mvarXTUser), 0, 130, "", False, "")

                End If

                If FL >= 0 Then
                    DisableField = AddCheckBoxGridRow(GEGrid, "FL", "FL= " & ToSTR(FL), 0, 128, "", False, "")

                End If

                If FD >= 0 Then
                    DisableField = AddCheckBoxGridRow(GEGrid, "FD", "FD= " & ToSTR(FD), 0, 127, "", False, "")

                End If

                ' Shows the inlet diameter with its display unit, looked up in unit family 10 for
                ' IDUnits.
                If ID >= 0 Then
                    'Inlet diameter
                    DisableField = AddCheckBoxGridRow(GEGrid, "ID", "ID= " & ToSTR(ID) & _
                     " " & GetCustomDisplayUnit(10, IDUnits), 0, 129, "", False, "")

                End If

            ' Builds the same rows, in the same order and under the same conditions as case 0,
            ' with Kv in place of Cv in the labels.
            Case 7

                If CvKvFromTable = 0 Then
                    If mvarUserLossValue >= 0 Then
                        'User Specified Kv
                        DisableField = AddCheckBoxGridRow(GEGrid, "User Specified Kv", "Kv= " & ToSTR(mvarUserLossValue), 0, 102, "", False, "")

                    End If
                Else
                    If PctOpen >= 0 Then
                        'show percent open from characteristic?
                        DisableField = AddCheckBoxGridRow(GEGrid, "Kv From Open % Table", "% Open= " & ToSTR(PctOpen), 0, 102, "", False, "")

                    End If
                End If

                If mvarXTUser >= 0 Then
                    'x-T maximum recovery factor
                    DisableField = AddCheckBoxGridRow(GEGrid, "xT", "xT= " & ToSTR(mvarXTUser), 0, 130, "", False, "")

                End If

                If FL >= 0 Then
                    DisableField = AddCheckBoxGridRow(GEGrid, "FL", "FL= " & ToSTR(FL), 0, 128, "", False, "")

                End If

                If FD >= 0 Then
                    DisableField = AddCheckBoxGridRow(GEGrid, "FD", "FD= " & ToSTR(FD), 0, 127, "", False, "")

                End If

                If ID >= 0 Then
                    'Inlet diameter
                    DisableField = AddCheckBoxGridRow(GEGrid, "ID", "ID= " & ToSTR(ID) & _
                     " " & GetCustomDisplayUnit(10, IDUnits), 0, 129, "", False, "")

                End If

            ' Case 1 shows different rows by ValveSource: 3-K details, equivalent length details,
            ' or a single constant K row for every other source.
            Case 1

                If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceDarby3K Then

                    ' Only Darby3KLossType 11 lists the three coefficients K1, Ki and Kd, taken
                    ' from mvarUserLossValue, mvarUserLossValue2 and mvarUserLossValue3. Each
                    ' shows the placeholder when equal to -1. Other 3-K types show only their type
                    ' text.
                    If Darby3KLossType = 11 Then
                        DisableField = AddCheckBoxGridRow(GEGrid, "3-K Loss Type", Darby3KLossTypeText_Valves(Darby3KLossType, False), 0, 134, "", False, "")

                        If mvarUserLossValue = -1 Then
                            DisableField = AddCheckBoxGridRow(GEGrid, "K1", Spaces, 0, 103, "", False, "")

                        Else
                            DisableField = AddCheckBoxGridRow(GEGrid, "K1", ToSTR(mvarUserLossValue), 0, 103, "", False, "")

                        End If

                        If mvarUserLossValue2 = -1 Then
                            DisableField = AddCheckBoxGridRow(GEGrid, "Ki", Spaces, 0, 135, "", False, "")

                        Else
                            DisableField = AddCheckBoxGridRow(GEGrid, "Ki", ToSTR(mvarUserLossValue2), 0, 135, "", False, "")

                        End If

                        If mvarUserLossValue3 = -1 Then
                            DisableField = AddCheckBoxGridRow(GEGrid, "Kd", Spaces, 0, 136, "", False, "")

                        Else
                            DisableField = AddCheckBoxGridRow(GEGrid, "Kd", ToSTR(mvarUserLossValue3), 0, 136, "", False, "")

                        End If

                    Else
                        DisableField = AddCheckBoxGridRow(GEGrid, "3-K Loss Type", Darby3KLossTypeText_Valves(Darby3KLossType, False), 0, 134, "", False, "")

                    End If

                ElseIf ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceEquivLength Then

                    ' Only EquivLengthLossType 3 adds the modified length row, which shows the
                    ' placeholder when mvarUserLossValue is -1; other types show only their type
                    ' text.
                    If EquivLengthLossType = 3 Then
                        DisableField = AddCheckBoxGridRow(GEGrid, "Equivalent Length Loss Type", EquivLengthLossTypeText_Valves(EquivLengthLossType), 0, 137, "", False, "")

                        If mvarUserLossValue = -1 Then
                            DisableField = AddCheckBoxGridRow(GEGrid, "Equivalent Length (Modified)", Spaces, 0, 103, "", False, "")

                        Else
                            DisableField = AddCheckBoxGridRow(GEGrid, "Equivalent Length (Modified)", ToSTR(mvarUserLossValue2), 0, 103, "", False, "")

                        End If

                    Else
                        DisableField = AddCheckBoxGridRow(GEGrid, "Equivalent Length Loss Type", EquivLengthLossTypeText_Valves(EquivLengthLossType), 0, 137, "", False, "")

                    End If

                Else
                    ' For other sources the constant K row appears only when the value is zero or
                    ' more. A negative value leaves case 1 without any loss-type row.
                    If mvarUserLossValue >= 0 Then
                        DisableField = AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "K= " & ToSTR(mvarUserLossValue), 0, 102, "", False, "")

                    End If

                End If

            ' Cases 2 and 3 share one path: a summary row from GEGridCommonString, then the
            ' constants or curve row, then the reference density row.
            Case 2, 3

                ' Passes the loss, pressure and flow types plus the display units of the current
                ' pressure and flow unit families; the returned text becomes the Variable Loss
                ' Type row.
                VariableLossString = GEGridCommonString(LossType, PressureType, FlowType, _
                 GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), _
                 GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits), False)

                DisableField = AddCheckBoxGridRow(GEGrid, "Variable Loss Type", VariableLossString, 0, 102, "", False, "")

                ' CurveFitError is displayed the same way as constants mode. A curve fit type that
                ' is none of these nor CurveFitCurve adds no Constants or Values row.
                If CurveFitType = CurveFitmodeEnum.CurveFitConstantsMode Or _
                 CurveFitType = CurveFitmodeEnum.CurveFitError Then

                    'Show all relevant curve fit constants.
                    If NumCurveFitConsts = 0 Then
                        ' With no constants stored, shows the placeholder rather than an empty
                        ' list.
                        DisableField = AddCheckBoxGridRow(GEGrid, "Constants", Spaces, 0, 105, "", False, "")

                    Else
                        ' Joins the constants with SepString. With 3 constants the text is c0,
                        ' SepString, c1, SepString, c2; with 1 constant the loop runs zero times
                        ' and only c0 is shown.
                        VariableLossString = ToSTR(CurveFitConstant(0))

                        For i = 1 To NumCurveFitConsts - 1
                            VariableLossString = VariableLossString & SepString & ToSTR(CurveFitConstant(i))
                        Next i

                        DisableField = AddCheckBoxGridRow(GEGrid, "Constants", VariableLossString, 0, 105, "", False, "")

                    End If

                ElseIf CurveFitType = CurveFitmodeEnum.CurveFitCurve Then

                    'Variable loss specifies a curve
                    DisableField = AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, 105, "", False, "")

                End If

                ' Only the three listed reference density types add a row; any other value adds
                ' none.
                Select Case RefDensityType

                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        'No adjustment to the reference density
                        DisableField = AddCheckBoxGridRow(GEGrid, "Reference Density", "No Correction", 0, 133, "", False, "")

                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        'Reference density is water at standard temperature and pressure
                        DisableField = AddCheckBoxGridRow(GEGrid, "Reference Density", "Water @STP", 0, 133, "", False, "")

                    ' Formats the user density with ToString rather than ToSTR, followed by its
                    ' unit from family 8 in parentheses.
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        'User specified reference density is used to determine K-values for varying densities
                        DisableField = AddCheckBoxGridRow(GEGrid, "Reference Density", "User Specified (" & RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(8, RefDensityUserUnits) & _
                         ")", 0, 133, "", False, "")

                End Select

            ' Shows the name from RedPortTypeNames indexed by RedPortType, then PortDia turned
            ' into text by concatenation, then the display unit for RedPortUnits.
            Case 13

                DisableField = AddCheckBoxGridRow(GEGrid, "Reduced Port Loss Type", RedPortTypeNames(RedPortType) & _
                 ", Port Size = " & PortDia & " " & GetCustomDisplayUnit(GetRedPortUnitFamily(), RedPortUnits), 0, 102, "", False, "")

            Case 10  'Equivalent length

                ' For a user source, the loss type row is followed by the modified length row,
                ' with the placeholder when mvarUserLossValue is -1. Other sources show only the
                ' loss type text.
                If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceUser Then
                    DisableField = AddCheckBoxGridRow(GEGrid, "Equivalent Length Loss Type", EquivLengthLossTypeText_Valves(EquivLengthLossType), 0, 102, "", False, "")

                    If mvarUserLossValue = -1 Then
                        DisableField = AddCheckBoxGridRow(GEGrid, "Equivalent Length (Modified)", Spaces, 0, 103, "", False, "")

                    Else
                        DisableField = AddCheckBoxGridRow(GEGrid, "Equivalent Length (Modified)", ToSTR(mvarUserLossValue2), 0, 103, "", False, "")

                    End If

                Else
                    DisableField = AddCheckBoxGridRow(GEGrid, "Equivalent Length Loss Type", EquivLengthLossTypeText_Valves(EquivLengthLossType), 0, 102, "", False, "")

                End If


            ' Uses the same rows as the 3-K branch of case 1, but the coefficients are listed
            ' whenever the source is user specified, whatever the 3-K type. Other sources show
            ' only the type text.
            Case 9

                If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceUser Then

                    DisableField = AddCheckBoxGridRow(GEGrid, "3-K Loss Type", Darby3KLossTypeText_Valves(Darby3KLossType, False), 0, 102, "", False, "")

                    If mvarUserLossValue = -1 Then
                        DisableField = AddCheckBoxGridRow(GEGrid, "K1", Spaces, 0, 103, "", False, "")

                    Else
                        DisableField = AddCheckBoxGridRow(GEGrid, "K1", ToSTR(mvarUserLossValue), 0, 103, "", False, "")

                    End If

                    If mvarUserLossValue2 = -1 Then
                        DisableField = AddCheckBoxGridRow(GEGrid, "Ki", Spaces, 0, 135, "", False, "")

                    Else
                        DisableField = AddCheckBoxGridRow(GEGrid, "Ki", ToSTR(mvarUserLossValue2), 0, 135, "", False, "")

                    End If

                    If mvarUserLossValue3 = -1 Then
                        DisableField = AddCheckBoxGridRow(GEGrid, "Kd", Spaces, 0, 136, "", False, "")

                    Else
                        DisableField = AddCheckBoxGridRow(GEGrid, "Kd", ToSTR(mvarUserLossValue3), 0, 136, "", False, "")

                    End If

                Else
                    DisableField = AddCheckBoxGridRow(GEGrid, "3-K Loss Type", Darby3KLossTypeText_Valves(Darby3KLossType, False), 0, 102, "", False, "")

                End If

            Case Else
                'Do nothing

        End Select

        ' Added for every valve regardless of loss type or source.
        DisableField = AddCheckBoxGridRow(GEGrid, "Open Percentages", "Apply Open Percent Table", 0, 125, "", False, "")

        ' Shows the loss multiplier row only when the multiplier table holds at least one data
        ' point.
        If mvarLossMultipliers.NumDataPoints > 0 Then
            DisableField = AddCheckBoxGridRow(GEGrid, "Loss Multipliers", "Losses Change with Diameter", 0, 114, "", False, "")

        End If

        ' Exit pressure shows the value with its trimmed unit when BackPressureUnits exist,
        ' otherwise the placeholder, so this row is always present.
        If UnitsExist(BackPressureUnits) Then
            DisableField = AddCheckBoxGridRow(GEGrid, "Exit Pressure/HGL", ToSTR(BackPressure) & _
             " " & GetCustomDisplayUnit(GetBackPressureUnitFamily(), BackPressureUnits).Trim, 0, 107, "", False, "")

        Else
            DisableField = AddCheckBoxGridRow(GEGrid, "Exit Pressure/HGL", Spaces, 0, 107, "", False, "")

        End If

        ' Exit temperature works the same way, except that without units the placeholder row is
        ' added only when heat transfer is modeled. Otherwise the row is left out.
        If UnitsExist(BackTemperatureUnits) Then
            DisableField = AddCheckBoxGridRow(GEGrid, "Exit Temperature", ToSTR(BackTemperature) & _
             " " & GetCustomDisplayUnit(7, BackTemperatureUnits).Trim, 0, 108, "", False, "")

        Else
            If IsHeatTransferModeled() Then
                DisableField = AddCheckBoxGridRow(GEGrid, "Exit Temperature", Spaces, 0, 108, "", False, "")

            End If
        End If

        ' Chooses the base area label and text from mvarBaseAreaType. A user area uses unit family
        ' 1; a user diameter is labeled Base Diameter and uses family 10; pipe-based choices show
        ' fixed text.
        Select Case mvarBaseAreaType
            Case GlobalDeclarations.BaseAreaEnum.UserSpecifiedArea
                DisableField = AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(mvarBaseAreaValue) & _
                " " & GetCustomDisplayUnit(1, mvarBaseAreaUnits), 0, 110, "", False, "")
            Case GlobalDeclarations.BaseAreaEnum.UserSpecifiedDiameter
                DisableField = AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(mvarBaseAreaValue) & _
                " " & GetCustomDisplayUnit(10, mvarBaseAreaUnits), 0, 110, "", False, "")
            Case GlobalDeclarations.BaseAreaEnum.UpstreamPipeArea
                DisableField = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, 110, "", False, "")
            Case GlobalDeclarations.BaseAreaEnum.DownstreamPipeArea
                DisableField = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, 110, "", False, "")
            Case GlobalDeclarations.BaseAreaEnum.UpstreamRestrictedPipeArea
                DisableField = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, 110, "", False, "")
            Case GlobalDeclarations.BaseAreaEnum.DownstreamRestrictedPipeArea
                DisableField = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, 110, "", False, "")
            ' Any other base area type adds no row.
            Case Else
                'Do nothing
        End Select

        ' When units exist, CdA shows RestrictedArea with its unit from family 1; otherwise it
        ' shows the placeholder.
        If UnitsExist(RestrictedAreaUnits) Then
            DisableField = AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & _
             " " & GetCustomDisplayUnit(1, RestrictedAreaUnits), 0, 109, "", False, "")

        Else
            DisableField = AddCheckBoxGridRow(GEGrid, "CdA", Spaces, 0, 109, "", False, "")

        End If 'if unitsexist CdA units

        'Transient data: events, initiation, transient data sets and special condition
        If ShowTransientFeatures() Then

            JustifiedFlag = AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0, False, False)

            ' A negative stored event parameter means no event and is shown as Undefined.
            ' Otherwise GetEventText formats the value read through EventParameter.
            If mvarEventParameter(0) < 0 Then
                DisableField = AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, 122, "", False, "")

            Else
                DisableField = AddCheckBoxGridRow(GEGrid, "First Event", GetEventText(EventParameter(0), False), 0, 122, "", False, "")

            End If

            If mvarEventParameter(1) < 0 Then
                DisableField = AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, 123, "", False, "")

            Else
                DisableField = AddCheckBoxGridRow(GEGrid, "Second Event", GetEventText(EventParameter(1), False), 0, 123, "", False, "")

            End If

            ' Compares AbsoluteTime with the four TRANS_INIT constants; a value matching none of
            ' them adds no initiation row.
            Select Case AbsoluteTime

                Case TRANS_INIT_TIME
                    DisableField = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, 121, "", False, "")

                Case TRANS_INIT_SINGLE_EVENT
                    DisableField = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, 121, "", False, "")

                Case TRANS_INIT_CYCLIC_DUAL
                    DisableField = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, 121, "", False, "")

                Case TRANS_INIT_SEQUENTIAL_DUAL
                    DisableField = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, 121, "", False, "")

            End Select

            ' Treats a transient data set as applied when YDataVaries(1) reports varying data;
            ' otherwise shows None.
            If mvarTransientData(0).YDataVaries(1) Then
                DisableField = AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, 116, "", False, "")

            Else
                DisableField = AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, 116, "", False, "")

            End If

            If mvarTransientData(1).YDataVaries(1) Then
                DisableField = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, 117, "", False, "")

            Else
                DisableField = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, 117, "", False, "")

            End If

            ' One Repeat Transient row covers both events and shows Yes if either repeat flag is
            ' set.
            If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
                DisableField = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, 120, "", False, "")

            Else
                DisableField = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, 120, "", False, "")

            End If

            ' Only the two listed special conditions add a row.
            Select Case TransientSpecialCondition
                Case GlobalDeclarations.transSpecialEnum.NoTransientCondition
                    DisableField = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "None", 0, 119, "", False, "")
                Case GlobalDeclarations.transSpecialEnum.IgnoreTransient
                    DisableField = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "Ignore Transient Data", 0, 119, "", False, "")
            End Select

        End If

        ' Next the optional data (Special Condition)

        JustifiedFlag = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)

        ' Adds the parent junction's common rows here, between the Optional header and the
        ' special-condition row.
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        ' Reads the special condition from Parent rather than from this object; values other than
        ' None and Closed add no row.
        Select Case Parent.SpecialCondition

            Case GlobalDeclarations.SpecialConditionEnum.ValveNone
                DisableField = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, 101, "", False, "")

            Case GlobalDeclarations.SpecialConditionEnum.ValveClosed
                DisableField = AddCheckBoxGridRow(GEGrid, "Special Condition", "Closed", 0, 101, "", False, "")

        End Select

        ' Adds the Cost section only when ShowFullCostInfo() is true. RealDiameter counts as
        ' Included and every other optimize flag as Not Included.
        If ShowFullCostInfo() Then
            JustifiedFlag = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            Select Case mvarOptimizeFlag
                Case GlobalDeclarations.OptimizeEnum.RealDiameter
                    DisableField = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 112, "", False, "")

                Case Else
                    DisableField = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 112, "", False, "")

            End Select
        End If

    End Function

End Class
