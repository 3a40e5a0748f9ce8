' Holds one venturi junction type's inputs: the loss model (a constant Cd or K, or a variable K or
' resistance curve), the flow area, the CdA, the base area, diameter-based loss multipliers, the
' reference density and sizing constraints. Values arrive through the grid copy, the
' parameter-change API, the file parser and the scenario copy. Each of these raises LoadFlag so
' CalcBaseArea runs once at the end; CalcBaseArea then feeds BaseAreaSqFt and UpdateLossFactor,
' which set the parent junction's solver CdA. The same data leaves as the comma string that
' ParseJctTypeData reads back in BuildJctTypeData's field order, and as grid rows, popup lines and
' model-data cells.
Option Strict Off
Option Explicit On

Imports System.Text

Friend Class Venturi

    '*************************
    ' THE CURVE FIT METHODS FOR THE VENTURI MUST BE CONSISTANT WITH THAT DEFINED
    '  IN THE CALCJUNCTION SECTION FOR SETTING ALL LOSS DATA TO SOLVER UNITS
    '*************************

    'NOTE: when adding properties update properties in include file that considers data valid
    'NOTE: when adding properties that have a units value it must be recorded in the custom list in the file read class


#Region "Venturi Public Data"

    ''' <summary>
    ''' Selects the loss model. 0 shows as a Cd value and 1 as a K value; 2 (variable K) and 3
    ''' (resistance curve) use PressureType, FlowType, the curve fit fields and the parent
    ''' junction's raw data file. ParseJctTypeData turns a read 2 into 1 with a zero loss value.
    ''' </summary>
    Public LossType As Integer

    ''' <summary>
    ''' 0 is treated as head and 1 as pressure by the unit family lookups. ParseJctTypeData rewrites
    ''' a read 0 to 1 and clears the curve constants.
    ''' </summary>
    Public PressureType As Integer   'energy family (head or pressure)
    Public PressureUnits As String

    ''' <summary>
    ''' FlowType 0, 1 and 2 map to unit families 4, 5 and 3 in GetFlowUnitFamily. The model-data
    ''' text also handles 3 as a Reynolds number, which carries no units.
    ''' </summary>
    Public FlowType As Integer       'flow family (vol flow, mass flow, or velo)
    Public FlowUnits As String

    Public MaxGraphX As Single       'max value for generated curve fit

    ''' <summary>
    ''' Types 1 and -2 keep polynomial constants in mvarCurveFitConstant, while 2 takes X-Y points
    ''' from the parent junction's raw data file. GetMDParameterValue copies this value onto the raw
    ''' data set's CurveType before handing the set out.
    ''' </summary>
    Public CurveFitType As Integer
    Public NumCurveFitConsts As Integer
    ''' <summary>
    ''' Zero-based constants, valid up to NumCurveFitConsts - 1. InitializeJctType sizes the array
    ''' to five entries, and the copy and parse routines write into it without resizing it.
    ''' </summary>
    Private mvarCurveFitConstant() As Single

    ''' <summary>
    ''' CdA in user units. Both this setter and the units setter refresh RestrictedAreaSqFt whenever
    ''' the units are known, so value and units may be assigned in either order.
    ''' </summary>
    Private mvarRestrictedArea As Single
    Private mvarRestrictedAreaUnits As String
    ''' <summary>
    ''' Throat area in FlowAreaUnits. When it and the Cd are positive with LossType 0,
    ''' UpdateLossFactor derives the solver CdA from it instead of from RestrictedAreaSqFt.
    ''' </summary>
    Public FlowArea As Single
    Public FlowAreaUnits As String
    ''' <summary>
    ''' Normally set through LossValueUser so the solver copy follows it. Direct writes, as in the
    ''' parser and InitializeJctType, leave mvarSolverLossValue as it was.
    ''' </summary>
    Public mvarUserLossValue As Single

    ''' <summary>
    ''' BaseAreaType 0 and 1 take the upstream or downstream pipe's area, 4 and 5 the reduced area
    ''' of those pipes, 2 a user area and 3 a user diameter. CalcBaseArea turns each of these into
    ''' mvarBaseAreaSqFt.
    ''' </summary>
    Private mvarBaseAreaType As Integer
    Private mvarBaseAreaValue As Single
    Private mvarBaseAreaUnits As String

    ''' <summary>
    ''' Multiplier table keyed by diameter in its XUnits, with four Y groups: 1 loss multiplier, 2
    ''' actual loss, 3 CdA multiplier, 4 actual CdA. GetLossMultiplierFromDiameter reads group 1 and
    ''' GetCdAMultiplierFromDiameter reads group 3.
    ''' </summary>
    Private mvarLossMultipliers As RawDataSet

    ''' <summary>
    ''' Values handled in this class: 0 none, 2 cost report only, 3 cost used in sizing, 5 sized. A
    ''' value of -1 makes ChangeJctSpecificParams reject sizing-level changes.
    ''' </summary>
    Private mvarOptimizeFlag As Integer
    Private mvarNumConstraints As Integer
    ''' <summary>
    ''' One-based list of constraint names. Entry 0 is unused and mvarNumConstraints holds the
    ''' count.
    ''' </summary>
    Private mvarConstraintName() As String
    Public JctCostDBDesc As String

    Public RefDensityType As refdensityEnum
    Public RefDensityUserValue As Single
    Public RefDensityUserUnits As String

    ''' <summary>
    ''' One-based list of model-data column ids (the 101–113 enum values plus common ids), with its
    ''' count in mvarNumMDParameters. The list order is the column order.
    ''' </summary>
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    ''' <summary>
    ''' Snapshot of the column list, made by MakeTempJctTypeMDSettings and replayed by
    ''' ResetJctTypeMDToTempSettings.
    ''' </summary>
    Private mvarMDStore As DynamicArray

    ''' <summary>
    ''' Base area in square feet used to scale losses and CdA. A value of 0 or less means unknown,
    ''' and UpdateLossFactor then does nothing. CalcBaseArea starts from -1.0, so -1 is stored when
    ''' no area can be found.
    ''' </summary>
    Private mvarBaseAreaSqFt As Single
    ''' <summary>
    ''' Loss value the solver works with. It is set from the user value, by SetSolverLossValue (K
    ''' type only) and by the solver transfer sub, and LossValue reports it for solver diaChangeType
    ''' values.
    ''' </summary>
    Private mvarSolverLossValue As Single

    ''' <summary>
    ''' RestrictedArea converted to square feet. It keeps its last value while the units are
    ''' missing.
    ''' </summary>
    Public RestrictedAreaSqFt As Single
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasCostData As Boolean
    Public JctHasConstraints As Boolean
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    Public JctSupportsSpecialCondition As Boolean
    Public JctHasEvents As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctDirectionalType As Boolean
    ''' <summary>
    ''' Backing field for TransientSpecialCondition; InitializeJctType sets it to -1.
    ''' </summary>
    Private mvarTransientSpecialCondition As Integer
    Public JctSupportsReferencePressure As Boolean '  I5011 INTERNAL TEMPORARY ONLY

    ''' <summary>
    ''' Index of the owning junction in JctObj. UpdateLossFactor and CalcBaseArea use its absolute
    ''' value and stop at 0, while other members test for a value above 0.
    ''' </summary>
    Public ParentJctIndex As Integer
    Public NumJctTypePipes As Integer
    ''' <summary>
    ''' Set to 2 by the constructor and handed out by InitializeJctType.
    ''' </summary>
    Private mvarMaxNumPipes As Integer
    Public NumJctTypePopUpLines As Integer

    'The following are user entered values that are changed
    '  by the solver
    Private mvarStoredLossValueUser As Single
    ''' <summary>
    ''' This field and the stored loss value above hold the user values that
    ''' TransferSolverValuesToUser overwrites. A later call with ResetFlag puts them back, so a
    ''' reset is only meaningful after a non-reset call for the same parameter.
    ''' </summary>
    Private mvarStoredRestrictedArea As Single
    ''' <summary>
    ''' Thirteen slots (0–12) holding the scenario name each field group came from. SetDataOrigin
    ''' fills slots 2 and 4–12 from the scenario field numbers.
    ''' </summary>
    Private mvarDataOrigin(12) As String
    Private mvarDataOriginDisplay(12) As String

    'Property definition strings and their status
    Private mvarNumPropDefs As Integer
    ''' <summary>
    ''' Property-definition lines and their status (0 undefined, 1 defined), one-based with count
    ''' mvarNumPropDefs. JctConnectionsOK, JctPropertiesOK and CheckDataConsistency fill them, and
    ''' GetPropertyDefinedString reads them.
    ''' </summary>
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer

    Public SteadyCV As Single

#End Region

#Region "Venturi Public Enums"
    'Venturi ListBox Enumerated list
    Private Enum jctventurilistlistItems
        ''' <summary>
        ''' These ids are stored as grid RowData, in the model-data column list and in the popup's
        ''' item array. The model-data routines match the same numbers as literals (106 flow area,
        ''' 107 CdA, 102 loss model and so on), so the values must not change.
        ''' </summary>
        jctventurilistSpecialCondition = 101
        jctventurilistLossType = 102
        jctventurilistLossValue = 103
        jctventurilistCurveParams = 104
        jctventurilistLossConstants = 105
        jctventurilistFlowArea = 106
        jctventurilistCdA = 107
        jctventurilistBaseArea = 108
        jctventurilistOptFlag = 109
        jctventurilistOptConstraint = 110
        jctventurilistLossMultipliers = 111
        jctventurilistCostDBDesc = 112
        jctventurilistRefDensity = 113
    End Enum
#End Region

#Region "Venturi Solver Initialization Data"
    ''' <summary>
    ''' Factor from feet to the multiplier table's diameter units, set by SetLossMultDiamUnitFactor.
    ''' It is 1.0 when the table has no units.
    ''' </summary>
    Dim lossMultDiamUnitFactor As Single

    ''' <summary>
    ''' Last multipliers found by UpdateLossFactor. A value of 1 means no scaling.
    ''' </summary>
    Private mvarLossMultiplierValue As Single

    Private mvarCdAMultiplierValue As Single

    ''' <summary>
    ''' While True, CalcBaseArea returns at once. Routines that assign several base-area properties
    ''' in a row therefore compute the area only once, after all of them are set.
    ''' </summary>
    Private LoadFlag As Boolean


#End Region

#Region "Venturi Public Gets Assigns"
#End Region

#Region "Venturi Version Aware Code"
    ''' <summary>
    ''' Copies from SourceJct only the groups whose rows are checked in the grid, using each row's
    ''' RowData id to pick the group. LoadFlag is raised during the copy, CalcBaseArea runs once at
    ''' the end, and the caller's LoadFlag is then restored.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        Dim j As Integer
        Dim ConvertTagSource As Integer
        Dim AddTag As Boolean
        Dim OldLoadFlag As Boolean

        OldLoadFlag = LoadFlag
        LoadFlag = True
        AddTag = False

        With SourceJct.JVenturi
            For i = 0 To GEGrid.Rows - 1
                ' The cell property read at column 1 is compared with the checked state. Unchecked
                ' rows, and rows whose data matches no case, are skipped.
                If GEGrid.Cell(5, i, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                    Select Case GEGrid.RowData(i)
                        ' Any of the three loss rows copies the whole loss model. Checking one of
                        ' them brings the type, units, curve constants and loss value across
                        ' together.
                        Case jctventurilistlistItems.jctventurilistLossType, jctventurilistlistItems.jctventurilistLossValue, jctventurilistlistItems.jctventurilistLossConstants

                            LossType = .LossType
                            PressureType = .PressureType
                            FlowType = .FlowType
                            PressureUnits = .PressureUnits
                            FlowUnits = .FlowUnits
                            MaxGraphX = .MaxGraphX
                            CurveFitType = .CurveFitType
                            NumCurveFitConsts = .NumCurveFitConsts
                            ' Writes into this instance's existing constant array, which must
                            ' already hold NumCurveFitConsts entries.
                            For j = 0 To NumCurveFitConsts - 1
                                mvarCurveFitConstant(j) = .CurveFitConstant(j)
                            Next j
                            ' Goes through the property so the solver loss value is also reset to
                            ' the copied user value.
                            LossValueUser = .LossValueUser
                            ' The reference density is kept only for resistance curves (LossType
                            ' 3). Any other type resets it to no correction with units "None".
                            Select Case LossType
                                Case 3
                                    RefDensityType = .RefDensityType
                                    RefDensityUserValue = .RefDensityUserValue
                                    RefDensityUserUnits = .RefDensityUserUnits
                                Case Else
                                    RefDensityType = refdensityEnum.NoCorrection
                                    RefDensityUserUnits = "None"
                            End Select

                            ' The raw data file name lives on the parent junction. When it
                            ' differs, the old reference is released and the new file registered
                            ' under the current scenario; if registration returns 0, the name
                            ' becomes "None".
                            With JctObj(ParentJctIndex)
                                If .RawDataFileName <> SourceJct.RawDataFileName Then
                                    If Not EmptyString(.RawDataFileName) Then
                                        RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
                                    End If
                                    .RawDataFileName = SourceJct.RawDataFileName

                                    If Not EmptyString(.RawDataFileName) Then
                                        ConvertTagSource = RawDataManager.AddRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber, 1)
                                        If ConvertTagSource = 0 Then .RawDataFileName = "None"
                                    End If
                                End If
                            End With

                        ' These go through the properties, each of which would call CalcBaseArea.
                        ' LoadFlag keeps those calls idle until the single call at the end.
                        Case jctventurilistlistItems.jctventurilistBaseArea
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits
                        Case jctventurilistlistItems.jctventurilistFlowArea
                            FlowArea = SourceJct.JVenturi.FlowArea
                            FlowAreaUnits = SourceJct.JVenturi.FlowAreaUnits
                        Case jctventurilistlistItems.jctventurilistCdA
                            RestrictedArea = SourceJct.JVenturi.RestrictedArea
                            RestrictedAreaUnits = SourceJct.JVenturi.RestrictedAreaUnits
                        ' The table is emptied to its four Y groups before copying. The diameter
                        ' factor is then recomputed because the copied table may use other X
                        ' units.
                        Case jctventurilistlistItems.jctventurilistLossMultipliers
                            ClearAllLossMultipliers(False)
                            mvarLossMultipliers.CopyMeFrom(.LossMultipliers)
                            SetLossMultDiamUnitFactor()
                        Case jctventurilistlistItems.jctventurilistOptFlag
                            OptimizeFlag = .OptimizeFlag
                    End Select
                End If
            Next

        End With 'JVenturi

        ' LoadFlag is lowered explicitly so this CalcBaseArea actually runs, and the caller's
        ' value is put back afterwards.
        LoadFlag = False
        CalcBaseArea()
        LoadFlag = OldLoadFlag
        Return AddTag
    End Function   '  copy Venturi data from properties grid to Venturi data class

    ''' <summary>
    ''' Maps FlowType to the unit family number passed to GetCustomDisplayUnit: 0→4, 1→5, 2→3. Any
    ''' other value, such as 3, leaves the default 0.
    ''' </summary>
    Private Function GetFlowUnitFamily() As Integer
        Select Case FlowType
            Case 0
                GetFlowUnitFamily = 4
            Case 1
                GetFlowUnitFamily = 5
            Case 2
                GetFlowUnitFamily = 3
        End Select
    End Function


    ''' <summary>
    ''' Family 6 for PressureType 1 and family 0 otherwise. These are the same numbers the
    ''' model-data output uses for pressure and head.
    ''' </summary>
    Private Function GetPressureUnitFamily() As Integer
        Select Case PressureType
            Case 1 'pressure
                GetPressureUnitFamily = 6
            Case Else
                GetPressureUnitFamily = 0
        End Select
    End Function

#End Region

#Region "Venturi Grid Load"
    ''' <summary>
    ''' Builds the venturi rows of the properties grid: a "Loss Model" section, then the parent's
    ''' common rows under "Optional", then a cost section when full cost info is shown. Every row
    ''' carries its enum id as row data, so CopyJctTypeDataFromGrid can map checked rows back to
    ''' data groups.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon) As Object
        'I5011 - Original Grid Fill and Venturi routine is also called from the Flow Divider junction due to
        ' the internal Venturi calculations.

        If EXE_Mode Then On Error Resume Next

        Dim TempText As String
        Dim i As Integer
        Dim j As Integer
        Dim SepChar As String
        Dim BlankString As String
        Dim ValueString As String
        Dim AddFlag As Boolean
        Dim SectionExistsFlag As Boolean

        ' Constants are joined with a comma unless the decimal symbol is itself a comma; in that
        ' case a colon is used so the list stays readable.
        If DecimalSymbol <> CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma) Then
            SepChar = CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)
        Else
            SepChar = CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.septypeColon)
        End If
        BlankString = "Unspecified"

        'I5011 Property Changes
        '      Pipe Elev In and Out => Pipe Elevation

        With GEGrid
            ' Walks the rows bottom-up so RemoveItem cannot shift a row that is still to be
            ' checked. The common inlet elevation row is renamed and the outlet elevation row
            ' removed.
            For i = .Rows - 1 To 0 Step -1
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, i, 3) = "Inlet Elevation" Then
                    .TextMatrix(i, 3) = "Elevation"
                ElseIf .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, i, 3) = "Outlet Elevation" Then
                    .RemoveItem(i)
                End If
            Next i
        End With

        'I5011 Special condition is not needed to be shown for the venturi. Removed.

        SectionExistsFlag = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Loss Model", 0, 0, False, False)

        '  --the required Venturi parameters----------------

        Select Case LossType


            Case 0
                ' A negative loss value hides the constant-loss row, while 0 still shows. Type 0
                ' labels the value Cd and type 1 labels it K.
                If (mvarUserLossValue >= 0.0#) Then
                    AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "Cd = " & CommonStrings.ToSTR(mvarUserLossValue), 0, jctventurilistlistItems.jctventurilistLossType, "", False, "")
                End If
            Case 1
                If (mvarUserLossValue >= 0.0#) Then
                    AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "K = " & CommonStrings.ToSTR(mvarUserLossValue), 0, jctventurilistlistItems.jctventurilistLossType, "", False, "")
                End If
            Case 2, 3
                TempText = GEGridCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily, PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily, FlowUnits), False)
                AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Variable Loss Type", TempText, 0, jctventurilistlistItems.jctventurilistLossType, "", False, "")

                ' Types 1 and -2 list the constants as their ToSTR texts joined by SepChar; for
                ' example, constants a, b and c appear as a,b,c when SepChar is a comma. Type 2
                ' only states that the values are interpolated, and other types add no row.
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If (NumCurveFitConsts = 0) Then

                        AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Constants", BlankString, 0, jctventurilistlistItems.jctventurilistLossConstants, "", False, "")
                    Else
                        ValueString = ToSTR(CurveFitConstant(0))
                        For j = 1 To NumCurveFitConsts - 1
                            ValueString = ValueString & SepChar & ToSTR(CurveFitConstant(j))
                        Next
                        AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Constants", ValueString, 0, jctventurilistlistItems.jctventurilistLossConstants, "", False, "")
                    End If
                ElseIf CurveFitType = 2 Then
                    AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, jctventurilistlistItems.jctventurilistLossConstants, "", False, "")
                End If

                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "No Correction", 0, jctventurilistlistItems.jctventurilistRefDensity, "", False, "")
                    Case refdensityEnum.WaterAtSTP
                        AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "Water @STP", 0, jctventurilistlistItems.jctventurilistRefDensity, "", False, "")
                    Case refdensityEnum.UserSpecified
                        AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "User Specified (" & RefDensityUserValue.ToString() & " " & GetCustomDisplayUnit(8, RefDensityUserUnits) & ")", 0, jctventurilistlistItems.jctventurilistRefDensity, "", False, "")
                End Select


        End Select

        ' The multiplier row appears only when the table holds points.
        If (Me.mvarLossMultipliers.NumDataPoints > 0) Then

            AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Loss Multipliers", "Losses Change with Diameter", 0, jctventurilistlistItems.jctventurilistLossMultipliers, "", False, "")
        End If

        ' Area rows show "Unspecified" when no units are set, since a value cannot be displayed
        ' without its units.
        If UnitsExist(FlowAreaUnits) Then
            AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Area", ToSTR(FlowArea) & " " & GetCustomDisplayUnit(1, FlowAreaUnits), 0, jctventurilistlistItems.jctventurilistFlowArea, "", False, "")
        Else
            AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Area", BlankString, 0, jctventurilistlistItems.jctventurilistFlowArea, "", False, "")
        End If

        ' Types 2 and 3 show the entered value with area family 1 or length family 10. Types 0, 1,
        ' 4 and 5 name the pipe whose area is used, and other values add no row.
        Select Case BaseAreaType
            Case 2
                AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, BaseAreaUnits), 0, jctventurilistlistItems.jctventurilistBaseArea, "", False, "")
            Case 3
                AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, BaseAreaUnits), 0, jctventurilistlistItems.jctventurilistBaseArea, "", False, "")
            Case 0
                AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, jctventurilistlistItems.jctventurilistBaseArea, "", False, "")
            Case 1
                AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, jctventurilistlistItems.jctventurilistBaseArea, "", False, "")
            Case 4
                AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, jctventurilistlistItems.jctventurilistBaseArea, "", False, "")
            Case 5
                AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, jctventurilistlistItems.jctventurilistBaseArea, "", False, "")
        End Select

        If UnitsExist(RestrictedAreaUnits) Then
            AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits), 0, jctventurilistlistItems.jctventurilistCdA, "", False, "")
        Else
            AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "CdA", BlankString, 0, jctventurilistlistItems.jctventurilistCdA, "", False, "")
        End If

        SectionExistsFlag = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
        'note that the following must be the optional labels
        Call Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        ' Only OptimizeFlag 2 reads as included; every other value, 3 and 5 too, shows "Not
        ' Included".
        If ShowFullCostInfo() Then

            SectionExistsFlag = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)

            Select Case mvarOptimizeFlag
                Case 2
                    AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, jctventurilistlistItems.jctventurilistOptFlag, "", False, "")
                Case Else
                    AddFlag = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, jctventurilistlistItems.jctventurilistOptFlag, "", False, "")
            End Select
        End If


    End Function
#End Region

#Region "Venturi Loss"

    ''' <summary>
    ''' Linear one-based search with exact, case-sensitive string comparison. On a match
    ''' ConstraintIndex receives the position; otherwise it is left as passed and False is returned.
    ''' </summary>
    Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean
        '**************************************************************
        'DESC: Check for matching constraint name
        '
        '**************************************************************

        If EXE_Mode Then On Error Resume Next


        Dim i As Integer
        Dim ReturnStatus As Boolean

        ReturnStatus = False
        For i = 1 To mvarNumConstraints
            If mvarConstraintName(i) = ConstraintName Then

                'EXISTS, return
                ReturnStatus = True
                ConstraintIndex = i
                Exit For 'for i = 1 to
            End If
        Next

        FindConstraint = ReturnStatus

    End Function
    ''' <summary>
    ''' Shifts the names above ConstraintIndex down one place, blanks the last entry, lowers the
    ''' count and shrinks the array. ConstraintIndex is expected to be a one-based position such as
    ''' the one FindConstraint returns.
    ''' </summary>
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim x As Boolean
        Dim i As Integer

        If ConstraintIndex < mvarNumConstraints Then
            For i = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(i) = mvarConstraintName(i + 1)    'shift 'em down
            Next
        End If

        'delete last one
        mvarConstraintName(i) = ""

        'decrement counter
        mvarNumConstraints = mvarNumConstraints - 1

        'reset size
        ReDim Preserve mvarConstraintName(mvarNumConstraints)

        RemoveConstraint = x

    End Function
    ''' <summary>
    ''' Only the K-factor loss type (1) accepts the solver's value; for the other types the call is
    ''' ignored.
    ''' </summary>
    Public Sub SetSolverLossValue(ByRef NewValue As Double)

        'Changed by solver to actual losses
        Select Case LossType
            Case 1
                mvarSolverLossValue = CSng(NewValue)
        End Select
    End Sub

    ' I4811 LossMult Scaling.
    Public ReadOnly Property LossMultiplierValue As Single
        'Used by Solver For Sizeable Entities
        Get


            ' The stored multiplier applies only when automated sizing is in use and the
            ' multiplier is positive. In every other case 1.0 is returned, leaving the solver's
            ' losses unscaled.
            If IsAutomatedSizingUsedAny() Then
                If mvarLossMultiplierValue > 0 Then
                    Return mvarLossMultiplierValue
                Else
                    Return 1.0
                End If
            Else
                'Not solving for a diameter, multiplier has no determined meaning
                Return 1.0

            End If

        End Get

    End Property

    ''' <summary>
    ''' Replacing the table also refreshes the diameter unit factor, so a table in new X units is
    ''' read correctly right away.
    ''' </summary>
    Public Property LossMultipliers() As RawDataSet
        Get
            LossMultipliers = mvarLossMultipliers
        End Get
        Set(Value As RawDataSet)
            mvarLossMultipliers = Value
            SetLossMultDiamUnitFactor()
        End Set
    End Property

    ''' <summary>
    ''' Setting a different value reruns UpdateLossFactor with input diameters, which refreshes the
    ''' multipliers and the parent's CdA. An equal value does nothing.
    ''' </summary>
    Public Property BaseAreaSqFt() As Single
        Get
            BaseAreaSqFt = mvarBaseAreaSqFt
        End Get
        Set(Value As Single)
            If mvarBaseAreaSqFt <> Value Then
                mvarBaseAreaSqFt = Value
                UpdateLossFactor(diaChangeEnum.diaInput)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This setter and the value and units setters below each call CalcBaseArea, which returns
    ''' early while LoadFlag is set. Outside of loads, every single change recomputes the area.
    ''' </summary>
    Public Property BaseAreaType() As Integer
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(Value As Integer)
            mvarBaseAreaType = Value
            CalcBaseArea()
        End Set
    End Property

    Public Property BaseAreaValue() As Single
        Get
            BaseAreaValue = mvarBaseAreaValue
        End Get
        Set(Value As Single)
            mvarBaseAreaValue = Value
            CalcBaseArea()
        End Set
    End Property

    Public Property BaseAreaUnits() As String
        Get
            BaseAreaUnits = mvarBaseAreaUnits
        End Get
        Set(Value As String)
            mvarBaseAreaUnits = Value
            CalcBaseArea()
        End Set
    End Property

    'Optimization
    Public Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(Value As Integer)

            If EXE_Mode Then On Error Resume Next

            mvarOptimizeFlag = Value

        End Set
    End Property

    Public ReadOnly Property NumConstraints() As Integer
        Get
            NumConstraints = mvarNumConstraints
        End Get
    End Property

    ''' <summary>
    ''' One-based. Indexes outside 1 to the count return "" instead of raising.
    ''' </summary>
    Default Public ReadOnly Property ConstraintName(Index As Integer) As String
        Get

            If EXE_Mode Then On Error Resume Next

            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If

        End Get

    End Property

#End Region

#Region "Venturi Model Parameters"
    'I5011 Venturi Junction Model Parameters
    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    'I5011 Venturi Junction Model Parameters
    Public ReadOnly Property MDParam(Index As Integer) As Integer
        'extern methods read parameters using this property. Writing is within this module
        Get
            If EXE_Mode Then On Error Resume Next

            ' Out-of-range indexes return the default 0, which matches no parameter id.
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If

        End Get
    End Property


#End Region

#Region "Curve Fit Data"

    ''' <summary>
    ''' Reads and writes only within 0 to NumCurveFitConsts - 1. Out-of-range reads return 0 and
    ''' out-of-range writes are dropped.
    ''' </summary>
    Public Property CurveFitConstant(Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index < NumCurveFitConsts Then
                CurveFitConstant = mvarCurveFitConstant(Index)
            End If

        End Get

        Set(Value As Single)

            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index < NumCurveFitConsts Then
                mvarCurveFitConstant(Index) = Value
            End If

        End Set
    End Property
#End Region

#Region "Solver Properties"
    '  new for special conditions
    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            ' The value is mirrored onto the parent junction only once it is linked (index above
            ' 0); InitializeJctType sets -1 this way.
            If ParentJctIndex > 0 Then
                JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
            End If
        End Set
    End Property
#End Region

#Region "Auto Sizing and Constraints"
    ''' <summary>
    ''' Same one-based, exact-match search as FindConstraint, but it returns the position, or 0 when
    ''' no name matches.
    ''' </summary>
    Public ReadOnly Property GetConstraintIndexForJunction(ConstraintName As String) As Integer
        '**************************************************************
        ' DESC: Used in Cost to get index according to constraint name
        '**************************************************************
        Get


            If EXE_Mode Then On Error Resume Next


            Dim i As Integer
            Dim temp As Integer
            temp = 0
            For i = 1 To mvarNumConstraints
                If mvarConstraintName(i) = ConstraintName Then
                    temp = i
                    Exit For

                End If
            Next

            GetConstraintIndexForJunction = temp

        End Get
    End Property
#End Region

#Region "Venturi Loss Value"
    'Constant Loss Value, K
    Public ReadOnly Property LossValue(Optional diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            ' Input variants, plain or reduced, return the user value, and solver variants return
            ' the solver value. Any other diaChangeType returns 0.
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    LossValue = mvarUserLossValue
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue = mvarSolverLossValue
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Setting the user value also resets the solver value to it, discarding anything the solver
    ''' stored.
    ''' </summary>
    Public Property LossValueUser() As Single
        Get
            LossValueUser = mvarUserLossValue
        End Get
        Set(Value As Single)
            mvarUserLossValue = Value
            mvarSolverLossValue = mvarUserLossValue
        End Set
    End Property
#End Region

#Region "Venturi UI Units and Parameters"

    ''' <summary>
    ''' Applies one parameter change. The shared ChangeIntegerValue and ChangeSingleValue helpers
    ''' take the current value, ChangeCode and the new value, and fill a test value and ReturnValue.
    ''' The test value is stored only when the helper reports no error and it passes this type's
    ''' range checks.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional SetInfo As FileIO_Mod.APISetInfo = Nothing, Optional NewUnitsParam As String = Nothing) As ChangeObjErrorEnum

        If EXE_Mode Then On Error Resume Next

        Dim ReturnValue As ChangeObjErrorEnum = ChangeObjErrorEnum.chngerrNone
        Dim TestValue As Single
        Dim TestPipeDiam As Single
        Dim TempValue As Integer

        Select Case PrameterID

            Case ChangeParamsEnum.prmPipeOptLevel
                ' A sizing level of -1 locks the level against changes through this API. The
                ' accepted results are 0, 2 and 3, so 5 cannot be set here.
                If OptimizeFlag = -1 Then
                    ReturnValue = ChangeObjErrorEnum.chngerrParamValueInvalid
                    Return ReturnValue
                End If

                TempValue = OptimizeFlag
                ChangeIntegerValue(ChangeCode, NewIntParam, TempValue, ReturnValue)
                If ReturnValue = ChangeObjErrorEnum.chngerrNone Then
                    Select Case TempValue
                        Case 0, 2, 3
                            OptimizeFlag = TempValue
                        Case Else
                            ReturnValue = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End Select
                End If

            Case ChangeParamsEnum.prmJctVenturiLossValue
                ' The loss value is editable only for the constant loss types. A Cd (type 0) must
                ' be positive, while a K (type 1) may also be 0; other types return a conflict.
                If LossType = 0 Or LossType = 1 Then
                    TestValue = LossValueUser
                    ChangeSingleValue(ChangeCode, NewSingleParam, TestValue, ReturnValue)
                    If ReturnValue = ChangeObjErrorEnum.chngerrNone Then
                        If TestValue > 0.0# Then
                            LossValueUser = TestValue
                        ElseIf TestValue = 0.0# And LossType = 1 Then
                            LossValueUser = TestValue
                        Else
                            ReturnValue = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else 'not loss type specific allowed values for this parameter 
                    ReturnValue = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctVenturiCdA '"Junction.RestrictedArea"
                ' The units are set before the value is tested, so a rejected value still leaves
                ' the new units in place. With no units given, valid existing units stay, or
                ' SolverUnits(1) is used when none are set.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not (UnitsExist(RestrictedAreaUnits)) Then RestrictedAreaUnits = SolverUnits(1)
                Else
                    RestrictedAreaUnits = NewUnitsParam
                End If
                TestValue = RestrictedArea
                ChangeSingleValue(ChangeCode, NewSingleParam, TestValue, ReturnValue)
                If ReturnValue = ChangeObjErrorEnum.chngerrNone Then
                    If TestValue > 0.0 Then
                        RestrictedArea = TestValue
                    Else
                        ReturnValue = ChangeObjErrorEnum.chngerrParamValueInvalid

                    End If
                End If

            Case ChangeParamsEnum.prmJctVenturiFlowArea
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then

                    If Not (UnitsExist(FlowAreaUnits)) Then FlowAreaUnits = SolverUnits(1)
                Else
                    FlowAreaUnits = NewUnitsParam
                End If
                TestPipeDiam = FlowArea
                ChangeSingleValue(ChangeCode, NewSingleParam, TestPipeDiam, ReturnValue)
                If ReturnValue = ChangeObjErrorEnum.chngerrNone Then
                    ' The area must be positive. When an upstream pipe is linked, the area in
                    ' square feet may not exceed that pipe's reduced area; for example, 10 in
                    ' units whose factor is 1/144 gives 0.069 sq ft, which is rejected against a
                    ' 0.05 sq ft pipe. DiamFt holds that pipe area.
                    If TestPipeDiam > 0.0 Then
                        If UnitsExist(FlowAreaUnits) Then
                            If JctObj(ParentJctIndex).PipeIndex(1) Then
                                TestValue = Convert_To_Feet_Squared(FlowAreaUnits) * TestPipeDiam
                                Dim DiamFt As Single
                                DiamFt = PipeObj(JctObj(ParentJctIndex).PipeIndex(1)).Area(diaChangeEnum.diaSolverReduced)
                                If TestValue > DiamFt Then
                                    ReturnValue = ChangeObjErrorEnum.chngerrParamValueInvalid
                                Else
                                    FlowArea = TestPipeDiam
                                End If
                            Else
                                FlowArea = TestPipeDiam
                            End If
                        End If

                    Else
                        ReturnValue = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If

                End If


            ' Unknown ids return chngerrInvalidParamID without touching any field.
            Case Else
                ReturnValue = ChangeObjErrorEnum.chngerrInvalidParamID
                ChangeJctSpecificParams = ReturnValue
                Exit Function
        End Select

        ChangeJctSpecificParams = ReturnValue

    End Function


    'restrictedarea
    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(Value As Single)
            mvarRestrictedArea = Value

            ' Without known units, RestrictedAreaSqFt keeps its old value; it is refreshed once
            ' units are set through RestrictedAreaUnits.
            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If
        End Set
    End Property

    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(Value As String)


            mvarRestrictedAreaUnits = Value

            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If
        End Set
    End Property
#End Region

#Region "Venturi Loss Multipliers"
    ''' <summary>
    ''' Returns its input unchanged.
    ''' </summary>
    Public Function RemoveNonCustomData(ByRef InString As String) As String

        If EXE_Mode Then On Error Resume Next

        RemoveNonCustomData = InString

    End Function
#End Region

#Region "RawDataSeries and LossMultipliers"
    ''' <summary>
    ''' With TerminateObject the table is dropped; otherwise it is emptied and set back to four Y
    ''' groups with every unit "None". Either way, the current loss multiplier returns to 1.
    ''' </summary>
    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)

        If TerminateObject Then
            mvarLossMultipliers = Nothing
        Else
            With mvarLossMultipliers
                .ClearAllXYData()
                'NOTE: ClearAllXYData RESETS x,y units
                .ResetNumYGroups(4)
                .XUnits = "None"
                .YUnits(1) = "None"
                .YUnits(2) = "None"
                .YUnits(3) = "None"
                .YUnits(4) = "None"
            End With
        End If

        mvarLossMultiplierValue = 1
    End Sub

    'I4810 Adjust Multiplier Scaling routine added
    'This function is designed to work only when called from Solver Property Scaling Routines
    'it depends on the units in the Loss Multiplier lookup
    Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single

        If EXE_Mode Then On Error Resume Next

        Dim ConvertedDiamFt As Single
        Dim ReturnValue As Single

        ' The diameter in feet is converted to the table's X units and Y group 1 is interpolated;
        ' with a factor of 12, for example, 0.5 ft is looked up at 6. Results below the
        ' GetSpecialOutputFlags(0, True) value are replaced with GetSpecialOutputFlags(3, False),
        ' and any other negative result becomes 0.
        ConvertedDiamFt = lossMultDiamUnitFactor * LocalDiamFt

        ReturnValue = mvarLossMultipliers.GetInterpolatedValue(ConvertedDiamFt, 1, True, False, 0)

        If ReturnValue < GetSpecialOutputFlags(0, True) Then
            ReturnValue = GetSpecialOutputFlags(3, False)
        ElseIf ReturnValue < 0.0 Then
            ReturnValue = 0.0
        End If
        'End I5643 capture out of range minimum and return it.
        GetLossMultiplierFromDiameter = ReturnValue

    End Function
    ''' <summary>
    ''' Same lookup as the loss multiplier, but on Y group 3, with the same replacement of results
    ''' below the special flag and the same clamping of negatives to 0.
    ''' </summary>
    Public Function GetCdAMultiplierFromDiameter(LocalDiamFt As Single) As Single

        If EXE_Mode Then On Error Resume Next

        Dim ConvertedDiamFt As Single
        Dim ReturnValue As Single

        ConvertedDiamFt = lossMultDiamUnitFactor * LocalDiamFt

        ReturnValue = mvarLossMultipliers.GetInterpolatedValue(ConvertedDiamFt, 3, True, False, 0)

        If ReturnValue < GetSpecialOutputFlags(0, True) Then
            ReturnValue = GetSpecialOutputFlags(3, False)
        ElseIf ReturnValue < 0.0 Then
            ReturnValue = 0.0
        End If

        GetCdAMultiplierFromDiameter = ReturnValue

    End Function

    ''' <summary>
    ''' Must run whenever the table or its XUnits change. Convert_From_Feet gives the factor that
    ''' turns feet into the table's diameter units.
    ''' </summary>
    Public Sub SetLossMultDiamUnitFactor()        'I4810 New code to set multiplier for converting Loss Multipler Lookup diameter from external to ft
        With mvarLossMultipliers

            If UnitsExist(.XUnits) Then
                lossMultDiamUnitFactor = Convert_From_Feet(.XUnits)
            Else
                lossMultDiamUnitFactor = 1.0
            End If

        End With
    End Sub

#End Region

#Region "Venturi Optimizatrion Class Parameters"

    '  IF THE USER CHANGES A PARAMETER IN THE JUNCTION TYPE, UPDATE THE BASE AREA IF NEEDED
    Public Sub UpdateLossFactor(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        Dim DiamFt As Single
        Dim ctrlareaSqFt As Single
        Dim JctIndex As Integer

        ' Recomputes the diameter multipliers and the parent junction's solver CdA from the base
        ' area. Nothing happens before a parent is linked or while the base area is unknown (0 or
        ' less).
        JctIndex = Math.Abs(ParentJctIndex)
        If JctIndex = 0 Then Exit Sub

        'don't change if base area not known
        If mvarBaseAreaSqFt > 0.0 Then
            ' The base area is turned into an equivalent diameter using the junction's
            ' BaseAreaRatio: D = sqrt(4·A / ratio / π). For example, 0.7854 sq ft with a ratio of
            ' 1 gives 1 ft.
            With JctObj(JctIndex)
                ctrlareaSqFt = .BaseAreaRatio
                DiamFt = CSng(Math.Sqrt(4 * mvarBaseAreaSqFt / ctrlareaSqFt / 3.1415927))
            End With

            ' I4810 multiplier scaling
            mvarLossMultiplierValue = GetLossMultiplierFromDiameter(DiamFt)

            ' A failed or missing lookup (0 or less) falls back to 1, leaving the entered values
            ' unscaled.
            If mvarLossMultiplierValue <= 0.0 Then
                'if look up failed or is missing used the entered values
                mvarLossMultiplierValue = 1
            End If

            mvarCdAMultiplierValue = GetCdAMultiplierFromDiameter(DiamFt)
            If mvarCdAMultiplierValue <= 0.0 Then
                'if look up failed or is missing used the entered values
                mvarCdAMultiplierValue = 1
            End If

            ' For the Cd type (0) with a positive flow area and Cd, the CdA is flow area × Cd ×
            ' multiplier. For example, 2 in units with factor 1/144 and a Cd of 0.98 give about
            ' 0.0136 sq ft. Otherwise the entered CdA in square feet is scaled by the multiplier.
            If FlowArea > 0 AndAlso LossValueUser > 0 AndAlso LossType = 0 Then
                JctObj(JctIndex).CdASolverSet(FlowArea * Convert_To_Feet_Squared(FlowAreaUnits) * LossValueUser * mvarCdAMultiplierValue)
            Else
                JctObj(JctIndex).CdASolverSet(RestrictedAreaSqFt * mvarCdAMultiplierValue)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Works out the base area in square feet for the current BaseAreaType and stores it through
    ''' BaseAreaSqFt only when it differs; that store chains into UpdateLossFactor. It does nothing
    ''' while LoadFlag is set or before a parent junction is linked.
    ''' </summary>
    Private Sub CalcBaseArea()

        If LoadFlag Then Exit Sub

        'NOTE: mvarBaseAreaSqFt holds the base area value used by the solver for losses.
        ' It holds the area of either the entered base area or diameter, or of the connected pipes.

        Dim PipeIndex As Integer
        Dim PipeNum As Integer
        Dim DiameterSqFt As Single
        Dim OldDiameterSqFt As Single
        Dim JctIndex As Integer

        DiameterSqFt = -1.0
        OldDiameterSqFt = BaseAreaSqFt

        JctIndex = Math.Abs(ParentJctIndex)
        If JctIndex = 0 Then Exit Sub

        Select Case mvarBaseAreaType

            ' Type 2 converts a user area. Type 3 converts a user diameter; for example, 0.5 ft
            ' gives π/4 × 0.25 ≈ 0.196 sq ft. Without units DiameterSqFt stays -1.
            Case 2
                If UnitsExist(mvarBaseAreaUnits) Then
                    DiameterSqFt = mvarBaseAreaValue * Convert_To_Feet_Squared(mvarBaseAreaUnits)
                End If

            Case 3
                If UnitsExist(mvarBaseAreaUnits) Then
                    DiameterSqFt = CSng(3.1415927 / 4 * (mvarBaseAreaValue * Convert_To_Feet(mvarBaseAreaUnits)) ^ 2)
                End If

            ' The upstream types read the junction's first pipe number, look up its index and take
            ' its solver area (type 0) or reduced solver area (type 4). The user value and units
            ' are cleared because pipe-based types do not use them.
            Case 0, 4
                'base area = upstream pipe area
                PipeNum = Math.Abs(JctObj(JctIndex).PipeNumber(1))
                PipeIndex = PipeIndexFromTag(PipeNum)

                If PipeIndex Then
                    If mvarBaseAreaType = 0 Then
                        DiameterSqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = 4 Then
                        DiameterSqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"

            ' The downstream types use the second pipe, or the first when only one pipe is
            ' connected.
            Case 1, 5
                'base area = downstream pipe area
                If JctObj(JctIndex).NumberOfPipes > 1 Then
                    PipeNum = Math.Abs(JctObj(JctIndex).PipeNumber(2))
                Else
                    PipeNum = Math.Abs(JctObj(JctIndex).PipeNumber(1))
                End If

                PipeIndex = PipeIndexFromTag(PipeNum)

                If PipeIndex Then
                    If mvarBaseAreaType = 1 Then
                        DiameterSqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = 5 Then
                        DiameterSqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"

        End Select

        ' When no area was found, -1 is stored, which marks the area unknown so UpdateLossFactor
        ' does nothing.
        If DiameterSqFt <> OldDiameterSqFt Then
            BaseAreaSqFt = DiameterSqFt
        End If

    End Sub

    ''' <summary>
    ''' Appends to the one-based list after trimming. Nothing or empty names are ignored, and
    ''' duplicates are not checked.
    ''' </summary>
    Public Sub AddConstraint(ByRef Name As String)

        If EXE_Mode Then On Error Resume Next

        If String.IsNullOrEmpty(Name) Then Exit Sub

        mvarNumConstraints = mvarNumConstraints + 1

        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        mvarConstraintName(mvarNumConstraints) = Name.Trim()

    End Sub
    ''' <summary>
    ''' Resets the count and allocates a small array so later ReDim Preserve calls have an array to
    ''' extend.
    ''' </summary>
    Public Sub ClearConstraints()

        mvarNumConstraints = 0
        ReDim mvarConstraintName(1)

    End Sub

    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)

        'Input : PrevLineNumber < 0 means reset, get first line number
        'Input : PrevLineNumber > 0 means get next line
        'Input : ReturnStatus: -1 = not defined, 0 = undefined, 1 = defined, 2 = all
        'Input: DefinitionOnly true or false

        'Output: DefinedString (either definition only or with defined or not)
        '        PrevLineNumber = 0 means no more
        '        PrevLineNumber > 0 means there is a valid defined string

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer
        Dim Start As Integer
        Dim TempCount As Integer

        If PrevLineNumber = -2 Then
            'Reset all  - NOTE: -2 IS A SPECIAL VALUE THAT RESETS THE NUMBER OF DEFINITION LINES
            mvarNumPropDefs = 0
            ' The reset allocates eleven entries. JctConnectionsOK and JctPropertiesOK write into
            ' them without resizing.
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)

        Else

            If PrevLineNumber < 0 Then
                Start = 1
            Else
                Start = PrevLineNumber + 1
            End If

            If Start > mvarNumPropDefs Then
                'no more requested lines
                PrevLineNumber = 0
                DefinedString = ""
            Else
                'newline available
                TempCount = 0
                For i = Start To mvarNumPropDefs
                    If mvarPropDefStatus(i) = ReturnStatus Or ReturnStatus = 2 Then
                        'This line matches what is wanted
                        If PrevLineNumber < 0 Then
                            ' In count mode the loop runs to the end, and the count replaces
                            ' PrevLineNumber after the loop.
                            TempCount = TempCount + 1
                        Else
                            If DefinitionOnly = True Then
                                DefinedString = mvarPropDefString(i)
                            Else
                                If mvarPropDefStatus(i) = 0 Then
                                    DefinedString = mvarPropDefString(i) & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(i) & " = Defined"
                                End If
                            End If
                            PrevLineNumber = i
                            Exit For
                        End If
                    ElseIf i = mvarNumPropDefs And PrevLineNumber >= 0 Then
                        'end of the list and no more found
                        PrevLineNumber = 0
                        DefinedString = ""
                    End If
                Next
                If PrevLineNumber < 0 Then
                    'This was a query for the number of lines in the request
                    PrevLineNumber = TempCount
                    DefinedString = ""
                End If
            End If
        End If

    End Sub

#End Region

#Region "Venturi Scenario Management"

    ''' <summary>
    ''' Restores the snapshot by clearing the list and re-adding each stored id in order, so the
    ''' column order is kept. With ClearTempOnly the snapshot is simply discarded.
    ''' MakeTempJctTypeMDSettings must have run first.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        If ClearTempOnly Then
            mvarMDStore = Nothing
        Else
            Call ClearAllJctTypeMDParams()
            With mvarMDStore
                For i = 1 To .NumElements
                    SetJctTypeMDParam(.Element(i), True)
                Next i
            End With
        End If

    End Sub
    ''' <summary>
    ''' Replaces any earlier snapshot with the current ids 1 to the count.
    ''' </summary>
    Public Sub MakeTempJctTypeMDSettings()

        If EXE_Mode Then On Error Resume Next

        Dim MDLoop As Integer

        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray
        For MDLoop = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(MDLoop), -1)
        Next

    End Sub

    ''' <summary>
    ''' Replaces this list with the column list of the venturi held by AllJctTypeObj.
    ''' </summary>
    Public Sub TransferMDSettings()
        'I5011 Added presets for New Venturi on NEW junction

        If EXE_Mode Then On Error Resume Next

        Dim MDLoop As Integer
        With AllJctTypeObj.JVenturi
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For MDLoop = 1 To mvarNumMDParameters
                mvarMDParameters(MDLoop) = .MDParam(MDLoop)
            Next
        End With

    End Sub

    '5011 updated and checked
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As StringBuilder)

        If EXE_Mode Then On Error Resume Next


        Dim OutString As String
        Dim j As Integer

        ' Appends one tab-led cell per column for the given id. The cell count per id must match
        ' LoadJctTypeMDHeader: two for 106, 107, 108 and 113, four for 104, five for 105 and one
        ' for the rest, with empty cells included.
        Select Case ParamNum

            Case 106 ' "Junction.FlowArea"
                If UnitsExist(FlowAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(FlowArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, FlowAreaUnits).Trim)

                Else
                    ClipSB.Append(vbTab & vbTab)

                End If

            Case 107 '"Junction.RestrictedArea"
                If UnitsExist(RestrictedAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            ' A Cd type with no positive value writes one empty cell so the columns stay aligned.
            Case 102 'Loss Model
                If LossType = 0 Then
                    If (mvarUserLossValue > 0.0) Then
                        ClipSB.Append(vbTab & "Cd (Perry's)")
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf LossType = 1 Then
                    ClipSB.Append(vbTab & "K Factor")
                ElseIf LossType = 2 Then
                    ClipSB.Append(vbTab & "K Variable")
                ElseIf LossType = 3 Then
                    ClipSB.Append(vbTab & "Resistance Curve")

                End If

            Case 103 'Loss Value
                If LossType = 0 Then
                    If (mvarUserLossValue > 0.0) Then
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf LossType = 1 Then
                    ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                ElseIf LossType = 2 Then
                    ClipSB.Append(vbTab & "Variable")
                ElseIf LossType = 3 Then
                    ClipSB.Append(vbTab & "Variable")

                End If

            Case 104 ' Parameters of Loss Model
                ' The constant loss types fill the four parameter columns with blanks.
                If LossType <= 1 Then
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab)

                ElseIf LossType >= 2 Then
                    If FlowType = 0 Then
                        ClipSB.Append(vbTab & "Vol. Flow Rate")
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(4, FlowUnits).Trim)
                    ElseIf FlowType = 1 Then
                        ClipSB.Append(vbTab & "Mass Flow Rate")
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(5, FlowUnits).Trim)

                    ElseIf FlowType = 2 Then
                        ClipSB.Append(vbTab & "Velocity")
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(3, FlowUnits).Trim)

                    ElseIf FlowType = 3 Then
                        ClipSB.Append(vbTab & "Reynolds No." & vbTab & "None")
                    End If

                    If LossType = 2 Then
                        ClipSB.Append(vbTab & "K" & vbTab & "None")
                    ElseIf LossType = 3 Then

                        If PressureType = 0 Then
                            ClipSB.Append(vbTab & "Head Loss")

                            ClipSB.Append(vbTab & GetCustomDisplayUnit(0, PressureUnits).Trim)
                        Else
                            ClipSB.Append(vbTab & "Pressure Loss")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(6, PressureUnits).Trim)
                        End If
                    End If
                End If

            Case 105 'Loss Constants
                If LossType <= 1 Then
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                ElseIf CurveFitType = 1 Or CurveFitType = -2 Then
                    ' Always five cells; indexes from NumCurveFitConsts on show 0.
                    For j = 0 To 4
                        If j < NumCurveFitConsts Then
                            ClipSB.Append(vbTab & ToSTR(mvarCurveFitConstant(j)))
                        Else
                            ClipSB.Append(vbTab & ToSTR(0))
                        End If
                    Next j
                ElseIf CurveFitType = 2 Then
                    For j = 0 To 4
                        ClipSB.Append(vbTab & "XY-Data")
                    Next j
                End If

            Case 113 ' density correction factor
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        ClipSB.Append(vbTab & "No Correction" & vbTab)
                    Case refdensityEnum.WaterAtSTP
                        ClipSB.Append(vbTab & "Water @STP" & vbTab)

                    Case refdensityEnum.UserSpecified
                        ClipSB.Append(vbTab & RefDensityUserValue.ToString() & vbTab & GetCustomDisplayUnit(8, RefDensityUserUnits))
                End Select

            Case 108 'Base Area (or diameter)
                Select Case BaseAreaType
                    Case 2 'Base area
                        ClipSB.Append(vbTab & ToSTR(BaseAreaValue) & vbTab & GetCustomDisplayUnit(1, BaseAreaUnits).Trim)
                    Case 3 'Base diameter
                        ClipSB.Append(vbTab & ToSTR(BaseAreaValue) & vbTab & GetCustomDisplayUnit(10, BaseAreaUnits).Trim)
                    Case 0 'Base area = upstream pipe area
                        ClipSB.Append(vbTab & "Upstream Pipe" & vbTab)

                    Case 1 'Base area = downstream pipe area
                        ClipSB.Append(vbTab & "Downstream Pipe" & vbTab)
                    Case 4 'Base area = reduced upstream pipe area
                        ClipSB.Append(vbTab & "Upstream Pipe Reduced" & vbTab)
                    Case 5 'Base area = reduced downstream pipe area
                        ClipSB.Append(vbTab & "Downstream Pipe Reduced" & vbTab)


                End Select


            Case 109 ' "Junction.OptLevel"
                ' Shows 5 as sized, 3 as cost in sizing and 2 as cost report only; any other value
                ' shows "None".
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If

            ' Constraint names are joined with ", " in list order.
            Case 110 '"Junction.UsesConstraint"

                If (mvarNumConstraints = 0) Then
                    ClipSB.Append(vbTab & "None")
                Else
                    OutString = ""
                    For j = 1 To mvarNumConstraints
                        If (j > 1) Then
                            OutString = OutString & ", "
                        End If
                        OutString = OutString & mvarConstraintName(j)
                    Next
                    ClipSB.Append(vbTab & OutString)
                End If

            Case 112 ' "Junction.CostDBDesc"
                ClipSB.Append(vbTab & JctCostDBDesc)


        End Select
    End Sub

    ' Scripting Changes I4988
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object


        ' Returns the same model-data items as display values, one per id. Ids not listed here
        ' return Nothing.
        Select Case ModelDataID

            Case 106 ' "Junction.FlowArea"
                If UnitsExist(FlowAreaUnits) Then
                    Return ToSTR(FlowArea) & " " & GetCustomDisplayUnit(1, FlowAreaUnits).Trim
                Else
                    Return "Undefined"
                End If

            Case 107 '"Junction.RestrictedArea"
                If UnitsExist(RestrictedAreaUnits) Then
                    Return ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
                Else
                    Return "N/A"
                End If

            Case 102 'Loss Model
                If LossType = 0 Then
                    If (mvarUserLossValue > 0.0) Then
                        Return "Cd (Perry's)"
                    Else
                        Return "Undefined"
                    End If
                ElseIf LossType = 1 Then
                    Return "K Factor"
                ElseIf LossType = 2 Then
                    Return "K Variable"
                ElseIf LossType = 3 Then
                    Return "Resistance Curve"
                Else
                    'No more cases
                End If

            Case 103 'Loss Value
                If LossType = 0 Then
                    If (mvarUserLossValue > 0.0) Then
                        Return ToSTR(mvarUserLossValue)
                    Else
                        Return "Undefined"
                    End If
                ElseIf LossType = 1 Then
                    Return ToSTR(mvarUserLossValue)
                ElseIf LossType = 2 Then
                    Return "Variable"
                ElseIf LossType = 3 Then
                    Return "Variable"
                Else
                    'No more cases
                End If

            Case 104 ' Parameters of Loss Model
                If LossType <= 1 Then
                    Return "N/A"
                ElseIf LossType >= 2 Then
                    Dim Label As String
                    Label = "Flow: "
                    If FlowType = 0 Then
                        Label = Label & "Vol. Flow Rate, " & GetCustomDisplayUnit(4, FlowUnits).Trim
                    ElseIf FlowType = 1 Then
                        Label = Label & "Mass Flow Rate, " & GetCustomDisplayUnit(5, FlowUnits).Trim
                    ElseIf FlowType = 2 Then
                        Label = Label & "Velocity, " & GetCustomDisplayUnit(3, FlowUnits).Trim
                    ElseIf FlowType = 3 Then
                        Label = Label & "Reynolds No."
                    End If

                    Label = Label & vbCrLf & "Loss: "

                    If LossType = 2 Then
                        Label = Label & "K"
                    ElseIf LossType = 3 Then

                        If PressureType = 0 Then
                            Label = Label & "Head Loss, " & GetCustomDisplayUnit(0, PressureUnits).Trim
                        Else
                            Label = Label & "Pressure Loss, " & GetCustomDisplayUnit(6, PressureUnits).Trim
                        End If
                    End If
                    Return Label
                Else
                    'No more cases
                End If

            Case 105 'Loss Constants
                Dim NameString As String
                If LossType <= 1 Then
                    Return "N/A"
                ElseIf CurveFitType = 1 Or CurveFitType = -2 Then

                    ' Always yields five constants separated by ", ", with zeros past
                    ' NumCurveFitConsts; for example, two constants 3 and 4 give "3, 4, 0, 0, 0"
                    ' in ToSTR text.
                    NameString = ""
                    For j As Integer = 0 To 4
                        If j < NumCurveFitConsts Then
                            If j <> 0 Then
                                NameString = NameString & ", "
                            End If
                            NameString = NameString & ToSTR(mvarCurveFitConstant(j))
                        Else
                            If j <> 0 Then
                                NameString = NameString & ", "
                            End If
                            NameString = NameString & "0"
                        End If
                    Next j

                    Dim TempRawData As RawDataSet
                    ' When the parent's raw data set is found, its header names and curve type are
                    ' set on the object RawDataManager returns, and it comes back with the text in
                    ' a Tuple. Otherwise only the text is returned.
                    TempRawData = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))

                    If TempRawData Is Nothing Then
                        Return NameString
                    End If

                    TempRawData.HeaderColumnNames.Clear()
                    TempRawData.HeaderColumnNames.Add("")
                    TempRawData.HeaderColumnNames.Add("Flow")
                    TempRawData.HeaderColumnNames.Add("Head/Pressure")

                    TempRawData.CurveType = CurveFitType

                    Return Tuple.Create(NameString, TempRawData)
                ElseIf CurveFitType = 2 Then
                    Dim TempRawData As RawDataSet
                    TempRawData = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))

                    If TempRawData Is Nothing Then
                        Return "Undefined"
                    End If

                    TempRawData.HeaderColumnNames.Clear()
                    TempRawData.HeaderColumnNames.Add("")
                    TempRawData.HeaderColumnNames.Add("Flow")
                    TempRawData.HeaderColumnNames.Add("Head/Pressure")

                    TempRawData.CurveType = CurveFitType

                    Return Tuple.Create("XY-Data", TempRawData)
                Else
                    'No more cases curve fit type >=3
                End If

            Case 113 ' density correction factor
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        Return "No Correction"
                    Case refdensityEnum.WaterAtSTP
                        Return "Water @STP"

                    Case refdensityEnum.UserSpecified
                        Return RefDensityUserValue.ToString() & " " & GetCustomDisplayUnit(8, RefDensityUserUnits)
                End Select


            Case 108 'Base Area (or diameter)
                Select Case BaseAreaType
                    Case 2 'Base area
                        Return ToSTR(BaseAreaValue) & " " & GetCustomDisplayUnit(1, BaseAreaUnits).Trim
                    Case 3 'Base diameter
                        Return ToSTR(BaseAreaValue) & " " & GetCustomDisplayUnit(10, BaseAreaUnits).Trim
                    Case 0 'Base area = upstream pipe area
                        Return "Upstream Pipe"

                    Case 1 'Base area = downstream pipe area
                        Return "Downstream Pipe"


                End Select


            Case 109 ' "Junction.OptLevel"
                If mvarOptimizeFlag = 5 Then
                    Return "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    Return "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    Return "Cost Report Only"
                Else
                    Return "None"
                End If

            Case 110 '"Junction.UsesConstraint"

                If (mvarNumConstraints = 0) Then
                    Return "None"
                Else
                    Dim OutString As String
                    OutString = ""
                    For j As Integer = 1 To mvarNumConstraints
                        If (j > 1) Then
                            OutString = OutString & ", "
                        End If
                        OutString = OutString & mvarConstraintName(j)
                    Next
                    Return OutString
                End If

        End Select
    End Function

    ''' <summary>
    ''' Writes the header text for each column the id uses, advancing GridCol before each one so the
    ''' caller's next column follows on. The column counts per id must match FillJctTypeMDGrid, and
    ''' most value columns are right-aligned while unit columns are left-aligned.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
        If EXE_Mode Then On Error Resume Next

        With LocalGrid
            Select Case ParamNum
                'I6377i Headers on 2 lines
                Case 106 ' "Junction.FlowArea"
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Flow Area"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Flow Area" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 107 '"Junction.RestrictedArea"
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 102 'Loss Model
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Model"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 103 'Loss Value
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Value"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 113 ' density correction factor
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Density"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Density Units"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 104 ' Parameters of Loss Model
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Independent" & vbCrLf & "Variable"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Ind. Variable" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dependent" & vbCrLf & "Variable"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dep. Variable" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)


                Case 105 'Loss Constants
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant a"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant b"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant c"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant d"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant e"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 108 'Base Area (or diameter)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 109 ' "Junction.OptLevel"
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 110 '"Junction.UsesConstraint"
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Design" & vbCrLf & "Requirements"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 112 ' "Junction.CostDBDesc"
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Selecting appends a missing id at the end, and deselecting removes it and shifts later ids
    ''' down. Selecting an id already present, or deselecting one that is absent, does nothing.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)

        If EXE_Mode Then On Error Resume Next

        Dim Index As Integer

        Index = MDParamIndex(Param)
        If ((Selected = True) And (Index = 0)) Then
            'add to existing
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf ((Selected = False) And (Index > 0)) Then
            'remove item
            Dim J As Integer
            For J = Index + 1 To mvarNumMDParameters
                mvarMDParameters(J - 1) = mvarMDParameters(J)
            Next
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

    End Sub

    ''' <summary>
    ''' One-based position of the id, or 0 when it is absent.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer

        If EXE_Mode Then On Error Resume Next

        Dim ReturnStatus As Integer
        Dim i As Integer

        ReturnStatus = 0
        For i = 1 To mvarNumMDParameters
            If mvarMDParameters(i) = Param Then
                ReturnStatus = i
                Exit For
            End If
        Next

        MDParamIndex = ReturnStatus

    End Function
    ''' <summary>
    ''' Lists the ids a user may pick; the sizing-related ids are added only when automated sizing
    ''' is in use. Dictionary.Add throws on a key already present in the dictionary.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))

        If EXE_Mode Then On Error Resume Next

        With LocalDictionary
            .Add(jctventurilistlistItems.jctventurilistFlowArea, "Flow Area")
            .Add(jctventurilistlistItems.jctventurilistCdA, "CdA")
            .Add(jctventurilistlistItems.jctventurilistLossType, "Loss Model")
            .Add(jctventurilistlistItems.jctventurilistLossValue, "Loss Value")
            .Add(jctventurilistlistItems.jctventurilistRefDensity, "Reference Density")
            .Add(jctventurilistlistItems.jctventurilistBaseArea, "Base Area")
            .Add(jctventurilistlistItems.jctventurilistCurveParams, "Curve Fit Parameters")
            .Add(jctventurilistlistItems.jctventurilistLossConstants, "Polynomial Constants")
            If IsAutomatedSizingUsedAny() Then
                .Add(jctventurilistlistItems.jctventurilistOptFlag, "Sizing Level")
                .Add(jctventurilistlistItems.jctventurilistOptConstraint, "Design Requirement List")
                .Add(jctventurilistlistItems.jctventurilistCostDBDesc, "Cost Library")
            End If
        End With
    End Sub

    Friend Function JctTypeMDParamIsSelected(iMDParam As Integer) As Boolean
        Return MDParamIndex(iMDParam) > 0

    End Function

    ''' <summary>
    ''' Checks each list item whose Value is in the current column list and unchecks the rest.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(LocalList As RENVEVIACheckedListBox)
        ' NOTE, Only called when a new junction is created
        '       The item array is ordered and added in the order it appears in the list that is shown

        With LocalList
            For i As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(i).Value))

            Next i
        End With

    End Sub

#End Region

#Region "Venturi File Read / Write Section"
    'I5398 tested and clean version
    Public Function GetCustomHeader() As String
        ' Fixed section header text for this junction type's custom block.
        Return "[Venturi List]"

    End Function

    'WARNING: THIS CODE CANNOT BE USED FOR FILES BEFORE VERSION 6 BECAUSE AT VERSION 6 THE VERSION VARIABLES
    '         WERE ADDED BUT NOT SAVED TO THE DATA STRING (A MISTAKE).
    '         CHECK EXE_MODE TO DECIDE WHERE YOU ARE AND WHAT BEHAVIOR IS NEEDED.
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        '         WARNING, DATA String Version is only valid for model files, not clipboard ones etc.
        If EXE_Mode Then On Error Resume Next


        Dim TempJctNum As Integer
        Dim TempText As String
        Dim TempCheckBox As Integer
        Dim TempSingle As Single
        Dim i As Integer
        Dim OldLoadFlag As Boolean

        ' Reads the fields in the order BuildJctTypeData writes them, each GetXData call advancing
        ' IPos. LoadFlag is held so the base-area setters do not recompute until every field is
        ' read.
        OldLoadFlag = LoadFlag
        LoadFlag = True

        Dim PressConvertFromVer2Flag As Boolean = False

        Call GetIntegerData(DataString, IPos, SepType, LossType, ErrFlag)

        Call GetIntegerData(DataString, IPos, SepType, PressureType, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag, True)
        ' A read PressureType of 0 sets a flag that, after the read, converts the data to pressure
        ' and mass flow types with no units and zeroed constants.
        If PressureType = 0 Then PressConvertFromVer2Flag = True

        Call GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag, True)
        Call GetSingleData(DataString, IPos, SepType, MaxGraphX, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, CurveFitType, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, NumCurveFitConsts, ErrFlag)
        For i = 0 To NumCurveFitConsts - 1
            Call GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(i), ErrFlag)
        Next

        Call GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        ' Goes through the property setters so RestrictedAreaSqFt is recalculated.
        RestrictedArea = TempSingle 'set symbol
        Call GetStringData(DataString, IPos, SepType, TempText, ErrFlag, True)
        RestrictedAreaUnits = TempText 'set symbol

        Call GetSingleData(DataString, IPos, SepType, FlowArea, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, FlowAreaUnits, ErrFlag, True)

        Call GetSingleData(DataString, IPos, SepType, mvarUserLossValue, ErrFlag)

        ' For that source application converted from version 2 with a constant loss type, the loss
        ' value is taken from the first constant, which is then cleared.
        If OrigFileAppNum = GlobalDeclarations.appNumbers.appNumberArrow Then
            If ConvertFromVer = 2 And LossType < 2 Then
                mvarUserLossValue = mvarCurveFitConstant(0)
                mvarCurveFitConstant(0) = 0
            End If
        End If

        Call GetIntegerData(DataString, IPos, SepType, TempJctNum, ErrFlag)
        BaseAreaType = TempJctNum
        Call GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        BaseAreaValue = TempSingle
        Call GetStringData(DataString, IPos, SepType, TempText, ErrFlag, True)
        BaseAreaUnits = TempText

        ' The table is reset to four Y groups before parsing into it, and the diameter factor is
        ' refreshed from the parsed X units.
        ClearAllLossMultipliers(False)

        mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)
        SetLossMultDiamUnitFactor()

        ' The optimization block is present only when CustomJctDataOnly is False, matching
        ' BuildJctTypeData. Constraint names and the cost description pass through AddFluidComma.
        If CustomJctDataOnly = False Then
            Call GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, TempJctNum, ErrFlag)
            For i = 1 To TempJctNum
                Call GetStringData(DataString, IPos, SepType, TempText, ErrFlag, True)
                'NOTE: backward compatible since version 1 files had to have a fluid on every line
                TempText = AddFluidComma(TempText, True)
                AddConstraint(TempText)
            Next
            Call GetStringData(DataString, IPos, SepType, TempText, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(TempText, True)

        End If

        'Reference Density
        Call GetIntegerData(DataString, IPos, SepType, TempCheckBox, ErrFlag)
        ' When the reference density type cannot be read, its value and units are not read either,
        ' and the current settings stay.
        If ErrFlag = 0 Then
            RefDensityType = TempCheckBox
            Call GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag, True)
        End If

        If PressConvertFromVer2Flag Then
            PressureType = 1
            PressureUnits = "None"
            FlowType = 1
            FlowUnits = "None"

            For i = 0 To NumCurveFitConsts - 1
                mvarCurveFitConstant(i) = 0.0
            Next
        End If

        'I-5707 Backwards compatible change of loss type 2 to loss type 1

        If LossType = 2 Then
            ' A variable-K type read from the data becomes a K factor with a zero value, and the
            ' parent junction is marked not Defined.
            LossType = 1
            LossValueUser = 0
            If ParentJctIndex > 0 Then
                JctObj(ParentJctIndex).Defined = False
            End If
        End If

        LoadFlag = False
        CalcBaseArea()
        LoadFlag = OldLoadFlag

    End Sub

#End Region

#Region "Venturi Miscellaneous Solver Changes"
    ''' <summary>
    ''' Sets every default for a new junction and returns the type name, the pipe limit of 2 and a
    ''' special condition of -1 through its ByRef arguments. Pressure and flow types come from
    ''' ParameterData, and the curve defaults to five zero constants.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)

        If EXE_Mode Then On Error Resume Next

        LoadFlag = False
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = -1

        'Initialize
        LossType = 1 'LT_KFACTOR
        PressureType = ParameterData.PressureType
        PressureUnits = "None"
        FlowType = ParameterData.FlowType
        FlowUnits = "None"
        MaxGraphX = -1 'use default
        CurveFitType = 1 'CFT_POLY4
        NumCurveFitConsts = 5

        ReDim mvarCurveFitConstant(NumCurveFitConsts - 1)
        For i As Integer = 0 To NumCurveFitConsts - 1
            mvarCurveFitConstant(i) = 0
        Next
        RestrictedArea = 0
        RestrictedAreaUnits = "None"
        FlowArea = 0
        FlowAreaUnits = "None"
        mvarUserLossValue = 0

        mvarBaseAreaType = 0 'BAT_UPSTREAMPIPE
        mvarBaseAreaValue = 0
        mvarBaseAreaUnits = "None"
        mvarBaseAreaSqFt = 0

        ' A new four-group table with the same layout that ClearAllLossMultipliers produces.
        mvarLossMultipliers = New RawDataSet()

        With mvarLossMultipliers
            .ResetNumYGroups(4)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
            .YUnits(3) = "None"
            .YUnits(4) = "None"
        End With

        mvarLossMultiplierValue = 1

        'Optimization
        mvarOptimizeFlag = 0 'OLF_NONE
        ClearConstraints()

        JctCostDBDesc = "NA"

        RefDensityType = refdensityEnum.NoCorrection
        RefDensityUserUnits = "None"

        'jct type specific characteristics are set here
        JctHasPipeValues = False 'True hides the pipe section on the properties grid, False shows it
        JctHasRestrictedArea = True
        JctHasCostData = True
        JctHasConstraints = True
        JctSupportsSpecialCondition = False
        JctSupportsTransientData = False
        JctSupportsTransientDataInOutfile = False
        JctHasEvents = False
        JctDirectionalType = True 'TRUE if junction K factor depends on direction of flow
        JctSupportsReferencePressure = False

        ' Set via the property, so a linked parent junction also receives -1.
        TransientSpecialCondition = -1 'Data invalid

    End Sub

#End Region

#Region "GSC Custom Event Code for Transient and Steady XTS Software Interface"

    Public Sub TransientUpdate()
        'Required for the GSC Custom Extension Mechanism (GSC-CE)
        'Called on every transient step when a junction control is active for this junction. Often not needed by custom models.
    End Sub

    ''' <summary>
    ''' Parameter 0 returns the solver loss value, which has no units. Parameter 1 reads the
    ''' parent's solver CdA in square feet, converts it to RestrictedAreaUnits and returns those
    ''' units. SolverValue receives the raw value; without units the function returns 0 while
    ''' SolverValue is still set.
    ''' </summary>
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum _
                                            , Optional ByRef GSCParameter As Integer = 0 _
                                            , Optional ByRef ReturnUnits As String = "" _
                                            , Optional ByRef SolverValue As Single = 0) As Single

        ReturnUnits = ""

        Select Case solverValueType

            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        SolverValue = mvarSolverLossValue
                        GetSolverValueInUserUnits = mvarSolverLossValue
                        ReturnUnits = "None"
                    Case 1
                        SolverValue = JctObj(ParentJctIndex).CdASolver(False)
                        If UnitsExist(RestrictedAreaUnits) Then
                            GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(RestrictedAreaUnits)
                        End If
                        ReturnUnits = RestrictedAreaUnits
                End Select

        End Select

    End Function

    ''' <summary>
    ''' Passes the curve reference density to the parent junction in lbm/ft³, with -1 meaning no
    ''' correction. For example, a user value of 1000 in units whose factor is 0.0624 gives 62.4.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)
        'Sets the reference density used by the solver for the curve

        If ParentJctIndex > 0 Then
            With JctObj(ParentJctIndex)
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        .CurveRefDensitySolver = -1 'flag for no correction
                    Case refdensityEnum.WaterAtSTP
                        .CurveRefDensitySolver = 62.375 'Water at STP density
                    Case refdensityEnum.UserSpecified
                        If UnitsExist(RefDensityUserUnits) Then
                            .CurveRefDensitySolver = RefDensityUserValue * Convert_To_lbm_ft3(RefDensityUserUnits)
                        Else
                            .CurveRefDensitySolver = -1 'flag for no correction
                        End If
                End Select
            End With
        End If
    End Sub



    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

    End Sub

    ''' <summary>
    ''' Copies solver results into the user fields after saving the old values; with ResetFlag it
    ''' puts the saved values back. Because LossValueUser also sets the solver loss value, a reset
    ''' restores both.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum _
                                      , Optional ByRef GSCParameter As Integer = 0 _
                                      , Optional ByRef ResetFlag As Boolean = False)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0 'Loss value
                    If Not ResetFlag Then
                        mvarStoredLossValueUser = LossValueUser
                        LossValueUser = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        LossValueUser = mvarStoredLossValueUser
                    End If

                Case 1 'Area
                    If Not ResetFlag Then
                        mvarStoredRestrictedArea = RestrictedArea

                        RestrictedArea = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else  'Reset data
                        RestrictedArea = mvarStoredRestrictedArea
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Writes straight to solver-side values: the loss value here and the CdA on the parent
    ''' junction. The user fields are left untouched.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum _
                               , Optional ByRef GSCParameter As Integer = 0 _
                               , Optional ByRef ValueToSet As Single = 0.0)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0 'Loss value
                    mvarSolverLossValue = ValueToSet
                Case 1 'Area
                    JctObj(ParentJctIndex).CdASolverSet(ValueToSet)
            End Select
        End If
    End Sub

#End Region

#Region "Misc. Code"


    ''' <summary>
    ''' Renames only in-range entries, with no trimming and no duplicate check, unlike
    ''' AddConstraint, which trims.
    ''' </summary>
    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
        If Index > 0 And Index <= mvarNumConstraints Then
            mvarConstraintName(Index) = NewName
        End If
    End Sub

#End Region

#Region "Building Jct. Type Data String"


    '*************************************************************
    'FileIO  - used for file output
    '*************************************************************

    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        'Create  the string
        'assumes decimal needs to be periods instead of commas to be used later when reading the file back in

        Dim TempBuildString As New StringBuilder()
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        ' Each field is written as "," plus its value, so the string starts with a comma; numbers
        ' go through CDecimalWrite and texts are trimmed. ParseJctTypeData and
        ' BuildJctTypeScenarioData read the fields back in this exact order.
        TempBuildString.Append("")

        TempBuildString.Append("," & CDecimalWrite(ToSTR(LossType)))

        TempBuildString.Append("," & CDecimalWrite(ToSTR(PressureType)))
        TempBuildString.Append("," & PressureUnits.Trim)

        TempBuildString.Append("," & CDecimalWrite(ToSTR(FlowType)))
        TempBuildString.Append("," & FlowUnits.Trim)

        TempBuildString.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))

        TempBuildString.Append("," & CDecimalWrite(ToSTR(CurveFitType)))

        TempBuildString.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))

        For i = 0 To NumCurveFitConsts - 1
            TempBuildString.Append("," & CDecimalWrite(ToSTR(mvarCurveFitConstant(i))))
        Next

        TempBuildString.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        TempBuildString.Append("," & RestrictedAreaUnits.Trim)

        TempBuildString.Append("," & CDecimalWrite(ToSTR(FlowArea)))
        TempBuildString.Append("," & FlowAreaUnits.Trim)

        TempBuildString.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue)))

        TempBuildString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
        TempBuildString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
        TempBuildString.Append("," & mvarBaseAreaUnits.Trim)
        TempBuildString.Append("," & mvarLossMultipliers.BuildDataSetData(True))

        ' The optional block is skipped for custom-only data, so ParseJctTypeData must be given
        ' the same flag.
        If CustomJctDataOnly = False Then

            TempBuildString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))

            TempBuildString.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))

            For i = 1 To mvarNumConstraints
                ' Names pass through RemoveFluidComma here, and ParseJctTypeData applies
                ' AddFluidComma on read.
                TempBuildString.Append("," & CommonStrings.RemoveFluidComma(mvarConstraintName(i), "", True))
            Next
            TempBuildString.Append("," & CommonStrings.RemoveFluidComma(JctCostDBDesc, "", True))

        End If

        'density correction factor
        TempBuildString.Append("," & CDecimalWrite(ToSTR(RefDensityType)))
        TempBuildString.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
        TempBuildString.Append("," & RefDensityUserUnits.Trim)

        BuildJctTypeData = TempBuildString.ToString()

    End Function
    'I5094
    Public Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim tempLoadInt As Integer

        'Raw Data Managment
        If Not EmptyString(RawDataKey) Then
            ' Variable loss types keep a reference to the raw data file under the current
            ' scenario. Constant types release it and set RawDataKey to "None", as does a failed
            ' registration (0). An empty key does nothing.
            If LossType = 2 Or LossType = 3 Then
                tempLoadInt = RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber, 1)
                If tempLoadInt = 0 Then RawDataKey = "None"
            Else
                RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber)
                RawDataKey = "None"
            End If
        End If

    End Sub

#End Region

#Region "Jct. Type Report Data Code "
    ''' <summary>
    ''' Builds popup text lines in NewArray from index 1, with matching ids in JctTypeArray, and
    ''' stores the line count in NumJctTypePopUpLines. TypeFlag 2 also lists unset items; the array
    ''' holds at most 27 usable lines.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object

        If EXE_Mode Then On Error Resume Next

        Dim BlankString As String
        Dim NewArray() As String
        Dim JctTypeArray() As Integer
        Dim TestCount As Integer
        Dim MaxArraySize As Integer
        Dim j As Integer
        Dim SepChar As String

        If DecimalSymbol <> CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma) Then
            SepChar = CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)
        Else
            SepChar = CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.septypeColon)
        End If
        BlankString = "Unspecified"

        MaxArraySize = 27
        ReDim NewArray(MaxArraySize)
        ReDim JctTypeArray(MaxArraySize)
        TestCount = 0

        Select Case LossType

            Case 0
                If (mvarUserLossValue >= 0.0#) Then
                    TestCount = TestCount + 1
                    JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistLossType
                    NewArray(TestCount) = "Cd= " & ToSTR(mvarUserLossValue)
                End If
            Case 1
                If (mvarUserLossValue >= 0.0#) Then
                    TestCount = TestCount + 1
                    JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistLossType
                    NewArray(TestCount) = "K= " & ToSTR(mvarUserLossValue)
                End If
            Case 2, 3
                TestCount = TestCount + 1
                JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistLossType
                NewArray(TestCount) = PopupCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily, PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily, FlowUnits))

                TestCount = TestCount + 1
                JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistLossConstants
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If (NumCurveFitConsts = 0) Then
                        NewArray(TestCount) = "Constants= " & BlankString
                    Else
                        NewArray(TestCount) = "Constants= " & ToSTR(CurveFitConstant(0))
                        For j = 1 To NumCurveFitConsts - 1
                            NewArray(TestCount) = NewArray(TestCount) & SepChar & ToSTR(CurveFitConstant(j))
                        Next
                    End If
                ElseIf CurveFitType = 2 Then
                    NewArray(TestCount) = "Loss Data: X-Y Interpolated"
                End If

                ' Density lines appear only with mass flow or pressure types, and the
                ' no-correction line only when TypeFlag is not 0.
                If (FlowType = 1 Or PressureType = 1) Then

                    Select Case RefDensityType
                        Case refdensityEnum.NoCorrection
                            If TypeFlag <> 0 Then
                                TestCount = TestCount + 1
                                NewArray(TestCount) = "Reference Density= No Correction"
                            End If
                        Case refdensityEnum.WaterAtSTP
                            TestCount = TestCount + 1
                            NewArray(TestCount) = "Reference Density= Water @STP"

                        Case refdensityEnum.UserSpecified
                            TestCount = TestCount + 1
                            NewArray(TestCount) = "Reference Density= " & RefDensityUserValue.ToString() & " " & RefDensityUserUnits
                    End Select

                End If

        End Select

        '  Loss Multipliers report
        If TypeFlag = 2 Then
            If (Me.mvarLossMultipliers.NumDataPoints > 0) Then
                TestCount = TestCount + 1
                JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistLossMultipliers
                NewArray(TestCount) = "Losses Change with Diameter"
            End If
        End If

        If UnitsExist(FlowAreaUnits) Then
            TestCount = TestCount + 1
            JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistFlowArea
            NewArray(TestCount) = "Flow Area: " & ToSTR(FlowArea) & " " & GetCustomDisplayUnit(1, FlowAreaUnits)

        ElseIf TypeFlag = 2 Then
            TestCount = TestCount + 1
            JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistFlowArea
            NewArray(TestCount) = "Flow Area: " & BlankString
        End If

        If UnitsExist(RestrictedAreaUnits) Then
            TestCount = TestCount + 1
            JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistCdA
            NewArray(TestCount) = "CdA= " & ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits)
        ElseIf TypeFlag = 2 Then
            TestCount = TestCount + 1
            JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistCdA
            NewArray(TestCount) = "CdA= " & BlankString
        End If

        ' User base areas always show, while pipe-based ones show only with TypeFlag 2.
        If mvarBaseAreaType >= 2 Or TypeFlag = 2 Then
            TestCount = TestCount + 1
            JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistBaseArea
            Select Case BaseAreaType
                Case 2
                    NewArray(TestCount) = "Base Area= " & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, BaseAreaUnits)
                Case 3
                    NewArray(TestCount) = "Base Diameter= " & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, BaseAreaUnits)
                Case 0
                    If TypeFlag = 2 Then NewArray(TestCount) = "Base Area= Upstream Pipe Area"
                Case 1
                    If TypeFlag = 2 Then NewArray(TestCount) = "Base Area= Downstream Pipe Area"
            End Select
        End If

        'Optimization
        If IsAutomatedSizingUsedAny() Then
            ' Shows sizing info when automated sizing is in use. Otherwise, with full cost info,
            ' it shows only whether the cost report includes the junction (OptimizeFlag 2).
            Select Case mvarOptimizeFlag
                Case 2, 3
                    TestCount = TestCount + 1
                    JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistOptFlag
                    If (mvarOptimizeFlag = 3) Then
                        NewArray(TestCount) = "Sizing Level= Cost Used in Sizing"
                    Else
                        NewArray(TestCount) = "Sizing Level= Cost Report Only"
                    End If
                Case 5
                    TestCount = TestCount + 1
                    JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistOptFlag
                    NewArray(TestCount) = "Sizing Level= Sized"
                Case Else
                    TestCount = TestCount + 1
                    JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistOptFlag
                    NewArray(TestCount) = "Sizing Level= None"
            End Select

            TestCount = TestCount + 1
            JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistOptConstraint
            NewArray(TestCount) = "# Design Requirements= " & ToSTR(mvarNumConstraints)

            ' A single constraint also shows its name.
            If (Me.NumConstraints = 1) Then
                'tell name of the single constraint
                NewArray(TestCount) = NewArray(TestCount) & " (" & mvarConstraintName(1) & ")"
            End If

        ElseIf ShowFullCostInfo() Then

            Select Case mvarOptimizeFlag
                Case 2
                    TestCount = TestCount + 1
                    JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistOptFlag
                    NewArray(TestCount) = "Cost Report= Included"
                Case Else
                    TestCount = TestCount + 1
                    JctTypeArray(TestCount) = jctventurilistlistItems.jctventurilistOptFlag
                    NewArray(TestCount) = "Cost Report= Not Included"
            End Select
        End If

        NumJctTypePopUpLines = TestCount
        FillJctTypePopUp = NewArray

    End Function

    ''' <summary>
    ''' Adds one diameter row of four values. The first call creates the point in group 1 and
    ''' returns its index, which ties the other three groups to the same diameter.
    ''' </summary>
    Public Sub AddLossMultiplier_Arrow(ByVal Diam As Single, ByVal Multiplier As Single, ByVal LossActual As Single, ByVal CdAMultiplier As Single, ByVal CdAActual As Single)

        If EXE_Mode Then On Error Resume Next

        Dim PointIndex As Integer
        Dim ReturnIndex As Integer

        With mvarLossMultipliers
            PointIndex = .AddXYData(Diam, Multiplier, 1, -2, False)
            ReturnIndex = .AddXYData(Diam, LossActual, 2, PointIndex, False)
            ReturnIndex = .AddXYData(Diam, CdAMultiplier, 3, PointIndex, False)
            ReturnIndex = .AddXYData(Diam, CdAActual, 4, PointIndex, False)
        End With

    End Sub
#End Region

#Region "Used in Scenario Managment and by Venturi Grid Fill Routine"

    ''' <summary>
    ''' Copies another venturi's data. Other junction types copy nothing, though the base area and
    ''' CdA are still recomputed. CopyLevel 6 copies only the curve and density data and returns
    ''' before any recompute.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Integer = 0)

        '  Updated I4535 since version change

        If EXE_Mode Then On Error Resume Next

        Dim OldLoadFlag As Boolean

        OldLoadFlag = LoadFlag
        LoadFlag = True
        If OtherJct.JctType = JunctionTypeEnum.VENTURI Then

            With OtherJct.JVenturi
                If CopyLevel = 6 Then
                    PressureType = .PressureType
                    PressureUnits = .PressureUnits
                    FlowType = .FlowType
                    FlowUnits = .FlowUnits
                    MaxGraphX = .MaxGraphX
                    CurveFitType = .CurveFitType
                    NumCurveFitConsts = .NumCurveFitConsts
                    For i As Integer = 0 To NumCurveFitConsts - 1
                        mvarCurveFitConstant(i) = .CurveFitConstant(i)
                    Next
                    RefDensityType = .RefDensityType
                    RefDensityUserValue = .RefDensityUserValue
                    RefDensityUserUnits = .RefDensityUserUnits

                    ' LoadFlag must be restored on this early exit as well.
                    LoadFlag = OldLoadFlag
                    Exit Sub
                End If

                LossType = .LossType
                PressureType = .PressureType
                PressureUnits = .PressureUnits
                FlowType = .FlowType
                FlowUnits = .FlowUnits
                MaxGraphX = .MaxGraphX
                CurveFitType = .CurveFitType
                NumCurveFitConsts = .NumCurveFitConsts
                For i As Integer = 0 To NumCurveFitConsts - 1
                    mvarCurveFitConstant(i) = .CurveFitConstant(i)
                Next

                RefDensityType = .RefDensityType
                RefDensityUserValue = .RefDensityUserValue
                RefDensityUserUnits = .RefDensityUserUnits

                RestrictedArea = .RestrictedArea
                RestrictedAreaUnits = .RestrictedAreaUnits
                FlowArea = .FlowArea
                FlowAreaUnits = .FlowAreaUnits

                ' Goes through the property so the solver loss value matches the copied user
                ' value.
                LossValueUser = .LossValueUser

                BaseAreaType = .BaseAreaType
                BaseAreaValue = .BaseAreaValue
                BaseAreaUnits = .BaseAreaUnits

                ClearAllLossMultipliers()
                mvarLossMultipliers.CopyMeFrom(.LossMultipliers)
                SetLossMultDiamUnitFactor()
                CopyOptimizationData(OtherJct.JVenturi)

            End With


        End If

        ' UpdateLossFactor is called explicitly because CalcBaseArea only triggers it when the
        ' area value changes.
        LoadFlag = False

        CalcBaseArea()
        If ParentJctIndex > 0 Then
            UpdateLossFactor(diaChangeEnum.diaInput)
        End If
        LoadFlag = OldLoadFlag
    End Sub

    ''' <summary>
    ''' Same rule as LossMultiplierValue: the stored CdA multiplier applies only with automated
    ''' sizing and a positive value, otherwise 1.0.
    ''' </summary>
    Public ReadOnly Property CdAMultiplier As Single
        Get
            If IsAutomatedSizingUsedAny() Then
                If mvarCdAMultiplierValue > 0 Then
                    Return mvarCdAMultiplierValue
                Else
                    Return 1.0
                End If
            Else
                Return 1.0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Replaces this instance's sizing level and constraints with the other's. Names go through
    ''' AddConstraint, so they are trimmed and blanks dropped.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherVenturi As Venturi)

        If EXE_Mode Then On Error Resume Next

        Dim TempNumConstraints As Integer
        Dim ConstraintNum As Integer
        Dim ConstraintName As String

        With OtherVenturi
            Call ClearConstraints()
            mvarOptimizeFlag = .OptimizeFlag


            TempNumConstraints = .NumConstraints
            For ConstraintNum = 1 To TempNumConstraints
                ConstraintName = .ConstraintName(ConstraintNum)
                AddConstraint(ConstraintName)
            Next
        End With

    End Sub

#End Region

#Region "Properties Grid Support Functions"
    ''' <summary>
    ''' Requires exactly two pipes, a nonzero first pipe number, and pipe numbers whose signs sum to
    ''' zero: +3 and -5 give 1 + -1 = 0 and pass, while +3 and +5 give 2 and fail. The result is
    ''' also recorded as a "Pipe Connections" line.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        Dim ReturnFlag As Boolean

        ReturnFlag = True
        If Parent.NumberOfPipes <> 2 Then ReturnFlag = False
        If Math.Sign(Parent.PipeNumber(1)) + Math.Sign(Parent.PipeNumber(2)) Then ReturnFlag = False
        If Parent.PipeNumber(1) = 0 Then ReturnFlag = False
        ' Keeps NumJctTypePipes in step with the parent's pipe count.
        If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

        'set up propertydefinitions string array for output
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If ReturnFlag Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If

        JctConnectionsOK = ReturnFlag

    End Function

    ''' <summary>
    ''' Checks each required input and records one line per check in the property list. Any failed
    ''' check makes the result False, but every check still runs.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean

        'Errors handled in calling routine

        Dim ReturnValue As Boolean

        ReturnValue = True

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Flow Area"
        ' Units of "None" fail this check; the area itself is compared with the pipes in
        ' CheckDataConsistency.
        If (FlowAreaUnits = "None") Then
            ReturnValue = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        'loss model and loss value

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Loss Value"
        Select Case LossType
            Case 0 'Perry
                If mvarUserLossValue <= 0.0 Then
                    ReturnValue = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            Case 1 'fixed K
                If mvarUserLossValue < 0.0 Then
                    ReturnValue = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            Case 2, 3 ' variable K, Resistance
                Dim SetVar As Boolean
                Dim i As Integer
                Dim RawDataIndex As Integer

                SetVar = False
                ' X-Y data needs more than one point in the parent's raw data set, while
                ' polynomial types need at least one nonzero constant.
                If CurveFitType = 2 Then 'X-Ys type, need to test for existance
                    RawDataIndex = RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
                    If RawDataIndex > 0 Then
                        If RawDataManager(RawDataIndex).NumDataPoints > 1 Then
                            SetVar = True
                        End If
                    End If
                Else

                    'Polynomials and curve fit types
                    For i = 0 To NumCurveFitConsts - 1
                        If mvarCurveFitConstant(i) <> 0.0 Then
                            SetVar = True
                            Exit For
                        End If
                    Next
                End If
                If SetVar = False Then
                    ReturnValue = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
        End Select

        'reference density provision
        Select Case LossType

            ' The reference density is required only for resistance curves, and a user-specified
            ' one needs a positive value and known units.
            Case 3 'resistance
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Reference Density"
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    Case refdensityEnum.WaterAtSTP
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    Case refdensityEnum.UserSpecified
                        If (RefDensityUserValue <= 0.0 Or UnitsExist(RefDensityUserUnits) = False) Then
                            ReturnValue = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                End Select
        End Select

        ' Only user-entered base areas (types 2 and 3) are checked.
        If mvarBaseAreaType >= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Base Area"
            If mvarBaseAreaValue <= 0.0 Or UnitsExist(mvarBaseAreaUnits) = False Then
                ReturnValue = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        JctPropertiesOK = ReturnValue

    End Function

#End Region

#Region "Venturi Messaging"

    ''' <summary>
    ''' Walks the scenario and parent strings side by side in BuildJctTypeData's field order,
    ''' comparing them field by field into TempScenarioJct through CommonStrings. Slot numbers 1–25
    ''' name the fields, and with ActionType 4 the slots taken from the scenario are recorded
    ''' through SetDataOrigin.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String

        '************************************************************************
        'I4502
        '  Compares the scenario data string with the parent data string field by field
        '************************************************************************

        If EXE_Mode Then On Error Resume Next

        Dim TempScenarioJct As String = ""
        ' When ScenarioAppNum is negative, both data versions are taken as this type's version
        ' number.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        'For loop vars
        Dim CurrentDatum As String
        Dim NextDatum As String
        Dim FieldSumCount As Integer
        Dim PipeCount As Integer
        Dim CurrentI4 As Integer
        Dim NextI4 As Integer
        Dim TempSource As datasourceEnum
        Dim TempI4 As Integer
        Dim CurrentCount As Integer

        Dim NullReplaceFlag As Boolean = False

        For TempI4 = 1 To 8
            Call GetStringData(ScenarioString, IPos, SepType, CurrentDatum, CurrentI4, True)
            Call GetStringData(ParentString, ParentPos, SepType, NextDatum, NextI4, True)

            ' Slot 8 is the constant count, which sizes the variable block that follows. If slot 2
            ' (pressure type) read 0, the count is forced to 0, mirroring the constants being
            ' cleared when a pressure type of 0 is parsed.
            If TempI4 = 8 Then
                CommonStrings.SetCounterFieldInfo(ActionType, 1, FieldSumCount, IPos, ScenarioString, PipeCount, ParentPos, ParentString, SepType, CurrentDatum, NextDatum, CurrentI4, CurrentCount, 0)
                If NullReplaceFlag Then
                    CurrentI4 = 0
                    CurrentDatum = "0"
                End If
            ElseIf TempI4 = 2 Then
                ' A scenario pressure type of 0 becomes 1 for ScenarioAppNum 6 with data version
                ' 0, and otherwise sets NullReplaceFlag. An empty scenario field falls back to
                ' testing the parent's field.
                If Not String.IsNullOrEmpty(CurrentDatum) Then
                    If CommonNumbers.CInteger(CurrentDatum, False) = 0 Then
                        If ScenarioAppNum = 6 And ScenarioDataVer = 0 Then
                            CurrentDatum = ToSTR(1)
                        Else
                            NullReplaceFlag = True
                        End If
                    End If
                ElseIf Not String.IsNullOrEmpty(NextDatum) Then
                    If CommonNumbers.CInteger(NextDatum, False) = 0 Then
                        NullReplaceFlag = True
                    End If
                End If
            Else
                CurrentCount = 0
            End If

            CommonStrings.CompareDataString(ActionType, TempScenarioJct, CurrentDatum, NextDatum, TempSource, JctTypeDataSource, CurrentI4, NextI4, CurrentCount)
            If ActionType = 4 And (TempSource = datasourceEnum.datasourceScenario) Then SetDataOrigin(TempI4, ScenarioName)
        Next TempI4

        'Variable count data
        TempI4 = 1309
        ' Compares the curve constants, passing NullReplaceFlag on.
        CommonStrings.CompareVariableDataString(ActionType, 1, TempI4, 1, TempScenarioJct, FieldSumCount, IPos, ScenarioString, PipeCount, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, CurrentCount, NullReplaceFlag, -999)

        ' Slots 10–17: CdA and units, flow area and units, loss value, and base type, value and
        ' units.
        For TempI4 = 10 To 17
            Call GetStringData(ScenarioString, IPos, SepType, CurrentDatum, CurrentI4, True)
            Call GetStringData(ParentString, ParentPos, SepType, NextDatum, NextI4, True)
            CommonStrings.CompareDataString(ActionType, TempScenarioJct, CurrentDatum, NextDatum, TempSource, JctTypeDataSource, CurrentI4, NextI4, 0)
            If ActionType = 4 And (TempSource = datasourceEnum.datasourceScenario) Then SetDataOrigin(TempI4, ScenarioName)
        Next TempI4

        'Loss multipliers raw data set
        TempI4 = 18
        ' Slot 18 is the multiplier table, compared through the scenario manager.
        CurrentDatum = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, TempSource, JctTypeDataSource, ScenarioName)
        TempScenarioJct = TempScenarioJct & CurrentDatum
        If ActionType = 4 And (TempSource = datasourceEnum.datasourceScenario) Then SetDataOrigin(TempI4, ScenarioName)

        ' Slots 19–22 are the sizing block that BuildJctTypeData writes only for full data, and
        ' ActionType 3 skips it. Slot 20 is the constraint count that sizes the name list.
        If ActionType <> 3 Then
            For TempI4 = 19 To 20
                Call GetStringData(ScenarioString, IPos, SepType, CurrentDatum, CurrentI4, True)
                Call GetStringData(ParentString, ParentPos, SepType, NextDatum, NextI4, True)
                If TempI4 = 20 Then
                    CommonStrings.SetCounterFieldInfo(ActionType, 1, FieldSumCount, IPos, ScenarioString, PipeCount, ParentPos, ParentString, SepType, CurrentDatum, NextDatum, CurrentI4, CurrentCount, 0)
                Else
                    CurrentCount = 0
                End If
                CommonStrings.CompareDataString(ActionType, TempScenarioJct, CurrentDatum, NextDatum, TempSource, JctTypeDataSource, CurrentI4, NextI4, CurrentCount)
                If ActionType = 4 And (TempSource = datasourceEnum.datasourceScenario) Then SetDataOrigin(TempI4, ScenarioName)
            Next TempI4


            TempI4 = 1321
            CommonStrings.CompareVariableDataString(ActionType, 1, TempI4, 1, TempScenarioJct, FieldSumCount, IPos, ScenarioString, PipeCount, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, CurrentCount, False, -999)

            For TempI4 = 22 To 22
                Call GetStringData(ScenarioString, IPos, SepType, CurrentDatum, CurrentI4, True)
                Call GetStringData(ParentString, ParentPos, SepType, NextDatum, NextI4, True)
                CommonStrings.CompareDataString(ActionType, TempScenarioJct, CurrentDatum, NextDatum, TempSource, JctTypeDataSource, CurrentI4, NextI4, 0)
                If ActionType = 4 And (TempSource = datasourceEnum.datasourceScenario) Then SetDataOrigin(TempI4, ScenarioName)
            Next TempI4
        End If

        ' Slots 23–25: reference density type, value and units.
        For TempI4 = 23 To 25
            Call GetStringData(ScenarioString, IPos, SepType, CurrentDatum, CurrentI4, True)

            Call GetStringData(ParentString, ParentPos, SepType, NextDatum, NextI4, True)
            CommonStrings.CompareDataString(ActionType, TempScenarioJct, CurrentDatum, NextDatum, TempSource, JctTypeDataSource, CurrentI4, NextI4, 0)
            If ActionType = 4 And (TempSource = datasourceEnum.datasourceScenario) Then SetDataOrigin(TempI4, ScenarioName)
        Next TempI4

        BuildJctTypeScenarioData = TempScenarioJct
    End Function

    ''' <summary>
    ''' Maps a field slot to its origin entry. For example, slots 1 and 14 (loss type and value)
    ''' share entry 2, slots 15–17 (base area) go to entry 8 and slot 18 (multipliers) to entry 11.
    ''' Slots without a case, such as 6, change nothing.
    ''' </summary>
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)

        If EXE_Mode Then On Error Resume Next

        Select Case SlotNumber
            Case 1, 14
                mvarDataOrigin(2) = ScenarioName
            Case 2, 3, 4, 5
                mvarDataOrigin(4) = ScenarioName
            Case 7, 8, 9
                mvarDataOrigin(5) = ScenarioName
            Case 10, 11
                mvarDataOrigin(7) = ScenarioName
            Case 12, 13
                mvarDataOrigin(6) = ScenarioName
            Case 15, 16, 17
                mvarDataOrigin(8) = ScenarioName
            Case 18
                mvarDataOrigin(11) = ScenarioName
            Case 19
                mvarDataOrigin(9) = ScenarioName
            Case 20, 21
                mvarDataOrigin(10) = ScenarioName
            Case 22
                mvarDataOrigin(12) = ScenarioName    'This data is actually the junction cost library description
        End Select

    End Sub

#End Region

#Region "Venturi Class Initalize and Terminate Code - Holds model class data"
    '******************************************************
    'THIS CLASS MODULE DEFINES THE VENTURI JUNCTION TYPE
    '******************************************************
    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Sets the display name from the component text list, the two-pipe limit, an empty column list
    ''' and data version 8, which BuildJctTypeScenarioData uses as its default version.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        JctTypeName = ComponentData.JunctionTypeText(13)

        mvarMaxNumPipes = 2

        mvarNumMDParameters = 0
        JctTypeVerNum = 8

    End Sub

    ''' <summary>
    ''' Builds the default column list: NumBefore common ids, then six venturi ids, then NumAfter
    ''' common ids taken from CommonArray after the first NumBefore. For example, 3 before and 2
    ''' after give 11 entries with the venturi ids at positions 4–9.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim NumJctTypeParams As Integer
        Dim i As Integer

        NumJctTypeParams = 6
        mvarNumMDParameters = NumBefore + NumJctTypeParams + NumAfter
        ReDim mvarMDParameters(mvarNumMDParameters)
        For i = 1 To NumBefore
            mvarMDParameters(i) = CommonArray(i)
        Next

        'note venturi parameters
        mvarMDParameters(NumBefore + 1) = jctventurilistlistItems.jctventurilistFlowArea
        mvarMDParameters(NumBefore + 2) = jctventurilistlistItems.jctventurilistCdA
        mvarMDParameters(NumBefore + 3) = jctventurilistlistItems.jctventurilistLossType
        mvarMDParameters(NumBefore + 4) = jctventurilistlistItems.jctventurilistLossValue
        mvarMDParameters(NumBefore + 5) = jctventurilistlistItems.jctventurilistCurveParams
        mvarMDParameters(NumBefore + 6) = jctventurilistlistItems.jctventurilistLossConstants

        For i = 1 To NumAfter
            mvarMDParameters(NumBefore + NumJctTypeParams + i) = CommonArray(NumBefore + i)
        Next

    End Sub
    ''' <summary>
    ''' Empties the column list, leaving a small array for later appends.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()

        If EXE_Mode Then On Error Resume Next

        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)

    End Sub
    ''' <summary>
    ''' Returns the id unchanged.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        Dim TempInteger As Integer

        'I4490 Initial new encapsulated version (did not change any ID number, so compatibility achieved)
        TempInteger = OldI4Param

        ConvertI4MDParam = OldI4Param
    End Function

    ''' <summary>
    ''' Releases the model-data snapshot.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()

        mvarMDStore = Nothing

    End Sub

    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)

    ''' <summary>
    ''' Created empty on first read; nothing in this class adds entries.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions() As Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)

            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property


#End Region

#Region "Venturi Data Consistency Tests"

    ''' <summary>
    ''' Fails when the flow area in square feet is at least the reduced area of any connected pipe
    ''' with a positive area; for example, 0.07 sq ft against a 0.05 sq ft pipe fails. Every line in
    ''' ErrorList, including lines passed in, is then added to the property list as undefined.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        Dim status As Boolean


        status = True
        Try

            If FlowArea > 0.0 AndAlso UnitsExist(FlowAreaUnits) AndAlso Parent.NumberOfPipes > 0 Then
                Dim FlowAreaSqFt As Double = FlowArea * Convert_To_Feet_Squared(FlowAreaUnits)
                For i = 1 To Parent.NumberOfPipes
                    If PipeObj(Parent.PipeIndex(i)).Area(diaChangeEnum.diaSolverReduced) > 0 AndAlso FlowAreaSqFt >= PipeObj(Parent.PipeIndex(i)).Area(diaChangeEnum.diaSolverReduced) Then
                        status = False
                        ErrorList = ErrorList & Chr(149) & " Throat area must be less than flow area of connected pipes." & vbNewLine
                        Exit For
                    End If
                Next
            End If

            If ErrorList.Length > 0 Then
                Dim mList() As String
                ' Splitting on the newline that ends each line leaves an empty last element, so
                ' the loop stops at Count - 2; two lines, for example, give three parts and
                ' indexes 0 and 1. Mid drops the first two characters, the bullet and the space.
                mList = ErrorList.Split(New String() {vbNewLine}, StringSplitOptions.None)
                For i = 0 To mList.Count - 2
                    mvarNumPropDefs += 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    mvarPropDefString(mvarNumPropDefs) = Mid(mList(i), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next i
            End If

            ' A caught exception falls through to the end, and the function then returns its
            ' default, False.
            Return status
        Catch ex As Exception

        End Try


    End Function

#End Region

End Class
