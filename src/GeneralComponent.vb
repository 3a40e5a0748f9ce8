' Holds the type-specific data of a two-pipe loss component junction and moves it between file
' strings, edit grids, popups, model data grid cells and the solver. The data covers the loss
' model (constant K, variable K, or a resistance curve given by polynomial constants or
' interpolated XY data), reference density, base area, CdA (restricted area), diameter-keyed loss
' and CdA multipliers, and sizing settings with a list of design requirement names.
' ParseJctTypeData and BuildJctTypeData read and write the same comma-separated field order, and
' ParseAndConvertJctTypeData maps field layouts read from other junction types onto it. The base
' area type, value and units setters call CalcBaseArea, which writes BaseAreaSqFt on a change,
' which calls UpdateLossFactor to push a scaled CdA into the parent junction in JctObj. LoadFlag
' makes CalcBaseArea return at once, so bulk loaders save it, set it True, then clear it for one
' final CalcBaseArea call and restore it.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
''' <summary>
''' Junctions reach an instance through JGenComp, and the instance on AllJctTypeObj is the source
''' that TransferMDSettings copies model data selections from.
''' </summary>
Friend Class GeneralComponent

    ''' <summary>
    ''' IDs for the parameters this component shows in the edit grid (as RowData), in the model data
    ''' grid and in GetMDParameterValue; they start at 101 so SetMDDefaults can place the first five
    ''' in array slots by subtracting 100.
    ''' </summary>
    Private Enum jctgencomplistItems
        jctgencomplistSpecialCondition = 101
        jctgencomplistLossType = 102
        jctgencomplistLossValue = 103
        jctgencomplistCurveParams = 104
        jctgencomplistLossConstants = 105
        jctgencomplistCdA = 106
        jctgencomplistBaseArea = 107
        jctgencomplistOptFlag = 108
        jctgencomplistOptConstraint = 109
        jctgencomplistLossMultipliers = 110
        jctgencomplistCostDBDesc = 111
        jctgencomplistRefDensity = 112
    End Enum

    Public GenCompType As Integer
    ''' <summary>
    ''' Compared with LOSS_CONSTANT_K, LOSS_VARIABLE_K and LOSS_RESISTANCE_CURVE, although the edit
    ''' grid switches on the literals 1, 2 and 3; the copy routines treat 0 as undefined and reset
    ''' it to constant K.
    ''' </summary>
    Public LossType As Integer
    ''' <summary>
    ''' GetPressureUnitFamily maps 1 to the delta-pressure unit family and any other value to the
    ''' head family.
    ''' </summary>
    Public PressureType As Integer
    Public PressureUnits As String
    ''' <summary>
    ''' GetFlowUnitFamily maps 0, 1 and 2 to the volumetric, mass and velocity unit families.
    ''' </summary>
    Public FlowType As Integer
    Public FlowUnits As String
    Public MaxGraphX As Single
    ''' <summary>
    ''' Values 1 and -2 make the displays list the polynomial constants, and 2 makes them show X-Y
    ''' interpolated data taken from the parent junction's raw data file.
    ''' </summary>
    Public CurveFitType As Integer
    ''' <summary>
    ''' Number of valid entries in mvarCurveFitConstant; the CurveFitConstant property ignores
    ''' indices outside 0 to NumCurveFitConsts - 1.
    ''' </summary>
    Public NumCurveFitConsts As Integer
    ''' <summary>
    ''' Zero-based and sized only in InitializeJctType, to five entries; parsers and copy routines
    ''' write into it directly for indices below NumCurveFitConsts.
    ''' </summary>
    Private mvarCurveFitConstant() As Single 'local copy
    ''' <summary>
    ''' Value in the user's area units; the RestrictedArea and RestrictedAreaUnits setters keep
    ''' RestrictedAreaSqFt in step with it.
    ''' </summary>
    Private mvarRestrictedArea As Single
    Private mvarRestrictedAreaUnits As String
    ''' <summary>
    ''' User K value; a negative value means unspecified, so JctPropertiesOK fails it and the grid
    ''' and popup omit the K line.
    ''' </summary>
    Private mvarUserLossValue As Single 'local copy
    ''' <summary>
    ''' 0 and 1 use the upstream or downstream pipe area, 4 and 5 their reduced areas, 2 a user area
    ''' and 3 a user diameter, as CalcBaseArea and the displays handle them.
    ''' </summary>
    Private mvarBaseAreaType As Integer 'local copy
    Private mvarBaseAreaValue As Single 'local copy
    Private mvarBaseAreaUnits As String 'local copy
    ''' <summary>
    ''' Four Y groups keyed by diameter in XUnits: group 1 loss multiplier, 2 actual loss, 3 CdA
    ''' multiplier, 4 actual CdA, as AddLossMultiplier fills them.
    ''' </summary>
    Private mvarLossMultipliers As RawDataSet 'local copy
    Private mvarOptimizeFlag As Integer 'local copy
    Private mvarNumConstraints As Integer 'local copy
    ''' <summary>
    ''' One-based list of design requirement names; slot 0 is unused and the upper bound equals
    ''' mvarNumConstraints.
    ''' </summary>
    Private mvarConstraintName() As String 'local copy
    Public JctCostDBDesc As String 'local copy
    Public RefDensityType As refdensityEnum
    Public RefDensityUserValue As Single
    Public RefDensityUserUnits As String
    Private mvarNumMDParameters As Integer 'local copy
    ''' <summary>
    ''' One-based list of jctgencomplistItems IDs chosen for the model data grid; slot 0 is unused.
    ''' </summary>
    Private mvarMDParameters() As Integer 'local copy
    ''' <summary>
    ''' Snapshot of mvarMDParameters taken by MakeTempJctTypeMDSettings so
    ''' ResetJctTypeMDToTempSettings can restore the selection.
    ''' </summary>
    Private mvarMDStore As DynamicArray
    ''' <summary>
    ''' Multiplies a diameter in feet to get it in the multiplier table's XUnits;
    ''' SetLossMultDiamUnitFactor must run whenever the table or its units change.
    ''' </summary>
    Private lossMultDiamUnitFactor As Single
    ''' <summary>
    ''' Last loss multiplier found by UpdateLossFactor; 1 means no scaling and is the value after
    ''' clearing the table.
    ''' </summary>
    Private mvarLossMultiplierValue As Single
    Private mvarCdAMultiplierValue As Single
    ''' <summary>
    ''' While True, CalcBaseArea returns at once, so property setters used during loading do not
    ''' recompute the base area against half-loaded data.
    ''' </summary>
    Private LoadFlag As Boolean
    Private mvarBaseAreaSqFt As Single
    ''' <summary>
    ''' Solver-side copy of the K value; the LossValueUser setter overwrites it, so solver overrides
    ''' last only until the next user assignment.
    ''' </summary>
    Private mvarSolverLossValue As Single
    ''' <summary>
    ''' Restricted area converted to square feet; UpdateLossFactor multiplies it by the CdA
    ''' multiplier before passing it to the parent junction.
    ''' </summary>
    Public RestrictedAreaSqFt As Single
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasConstraints As Boolean
    Public JctHasEvents As Boolean
    Public JctHasCostData As Boolean
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctSupportsReferencePressure As Boolean
    Public JctDirectionalType As Boolean
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    ''' <summary>
    ''' Index of the owning junction in JctObj; 0 means not attached. CalcBaseArea and
    ''' UpdateLossFactor use its absolute value, while the special-condition setter,
    ''' SetupInitialSolverData and ParseJctTypeData act only when it is positive.
    ''' </summary>
    Public ParentJctIndex As Integer
    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer
    Private mvarTransientSpecialCondition As Integer
    ''' <summary>
    ''' Count of filled entries from the last FillJctTypePopUp call, since the returned array is
    ''' longer than that.
    ''' </summary>
    Public NumJctTypePopUpLines As Integer
#Region "Variable Declarations"

    Public IsConstantDP As Boolean ' True for components which produce constant delta p regardless of flow: pump, centrifugalpump, fan, pressure reducing valve, make-up valve
    Public DPConstant As Single ' Constant delta p for components which produce constant delta p
    Public LossAreaMultiplier As Single 'multiply restricted area result by this value before returning

    ' Code to support adding new general components (e.g., local pressure addition, show values @ centerlink
    Private mvarStoredLossValueUser As Single
    ''' <summary>
    ''' These two hold the user values saved by TransferSolverValuesToUser so a later call with
    ''' ResetFlag set can put them back.
    ''' </summary>
    Private mvarStoredRestrictedArea As Single
#End Region
    ''' <summary>
    ''' Count of entries in the one-based property definition arrays; GetPropertyDefinedString with
    ''' -2 resets it to 0 and the arrays to bound 10, and JctConnectionsOK and JctPropertiesOK
    ''' append up to four entries between them.
    ''' </summary>
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer
    Private mvarDataOrigin(11) As String
    Private mvarDataOriginDisplay(11) As String
    ''' <summary>
    ''' Built on first read of SpecialConditionOptions and kept afterwards.
    ''' </summary>
    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)

    ''' <summary>
    ''' Appends Name at slot mvarNumConstraints + 1; null or empty names are ignored and there is no
    ''' duplicate check, so a repeated name is stored twice and lookups find the first.
    ''' </summary>
    Public Sub AddConstraint(ByRef Name As String)
        ' In EXE mode a runtime error moves on to the next statement instead of raising, so a
        ' failing step leaves fields partly updated; outside that mode errors propagate to the
        ' caller.
        If EXE_Mode Then On Error Resume Next

        If String.IsNullOrEmpty(Name) Then
            Exit Sub
        End If

        mvarNumConstraints = mvarNumConstraints + 1
        ' ReDim Preserve to the new count keeps slot 0 unused, so index n holds the n-th name.
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        ' A whitespace-only name passes the empty check above and is stored here as an empty
        ' string that still counts.
        mvarConstraintName(mvarNumConstraints) = Name.Trim

    End Sub
    ''' <summary>
    ''' Removes by position: later names move up one slot, the last slot is cleared and the array
    ''' shrinks. With A, B, C and index 1, the loop sets slot 1 to B and slot 2 to C, then slot 3 is
    ''' cleared, leaving B, C. ConstraintName is not read and RetFlag is never set, so the result is
    ''' False.
    ''' </summary>
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim RetFlag As Boolean
        Dim Counter As Integer

        If ConstraintIndex < mvarNumConstraints Then
            ' There are constraints after this one - they are
            ' moved up one spot
            For Counter = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(Counter) = mvarConstraintName(Counter + 1)
            Next Counter
        End If
        ' When the shift loop ran, Counter ends one past its last value, which is the old last
        ' slot that now repeats its neighbour.
        mvarConstraintName(Counter) = ""
        mvarNumConstraints = mvarNumConstraints - 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)

        Return RetFlag

    End Function

    ''' <summary>
    ''' For each row whose column-1 box is checked, reads the item ID stored in RowData and copies
    ''' the matching group of settings from SourceJct.JGenComp into this object. RetFlag is never
    ''' set, so the result is False.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer 'loop counters
        Dim OtherCounter As Integer
        Dim GridRow As Integer 'points to the row in GEGrid for a vbCheckedIn row
        Dim RetFlag As Boolean
        Dim GridItem As Object
        Dim SourceGenComp As GeneralComponent
        Dim LocalLoadFlag As Boolean
        Dim ConstIndex As Integer

        RetFlag = False
        ' The caller's LoadFlag is saved so it can be restored at the end; setting it True also
        ' keeps the base area setters below from recomputing until every checked row is applied.
        LocalLoadFlag = LoadFlag
        LoadFlag = True  'prevents the color change on Edit Grid in ChangeParams

        SourceGenComp = SourceJct.JGenComp
        For GridRow = 0 To GEGrid.Rows - 1
            If GEGrid.Cell(CellPropertySettings.flexcpChecked, GridRow, 1) = CellCheckedSettings.flexChecked Then
                GridItem = GEGrid.RowData(GridRow)
                Select Case GridItem
                    ' Any of these four IDs copies the whole loss model together with reference
                    ' density and the raw data file link, so checking several of them repeats the
                    ' same copy.
                    Case jctgencomplistItems.jctgencomplistLossType, jctgencomplistItems.jctgencomplistLossValue, jctgencomplistItems.jctgencomplistLossConstants, jctgencomplistItems.jctgencomplistRefDensity
                        LossType = SourceGenComp.LossType
                        PressureType = SourceGenComp.PressureType
                        FlowType = SourceGenComp.FlowType
                        PressureUnits = SourceGenComp.PressureUnits
                        FlowUnits = SourceGenComp.FlowUnits
                        MaxGraphX = SourceGenComp.MaxGraphX
                        CurveFitType = SourceGenComp.CurveFitType
                        NumCurveFitConsts = SourceGenComp.NumCurveFitConsts
                        ' Copies straight into the array, so this object's array must have room
                        ' for the source's NumCurveFitConsts entries.
                        For ConstIndex = 0 To NumCurveFitConsts - 1
                            mvarCurveFitConstant(ConstIndex) = SourceGenComp.CurveFitConstant(ConstIndex)
                        Next ConstIndex
                        ' Going through the property also resets the solver loss value to the
                        ' copied K.
                        LossValueUser = SourceGenComp.LossValueUser
                        ' Reference density is copied only for loss type 3; otherwise it is reset
                        ' to no correction with units "None", while RefDensityUserValue keeps its
                        ' old value.
                        Select Case LossType
                            Case 3
                                RefDensityType = SourceGenComp.RefDensityType
                                RefDensityUserValue = SourceGenComp.RefDensityUserValue
                                RefDensityUserUnits = SourceGenComp.RefDensityUserUnits
                            Case Else
                                RefDensityType = GlobalDeclarations.refdensityEnum.NoCorrection
                                RefDensityUserUnits = "None"
                        End Select
                        ' The raw data link is swapped only when the file names differ: the old
                        ' reference for this junction and the current scenario is released before
                        ' the new one is registered.
                        With JctObj(ParentJctIndex)
                            If .RawDataFileName <> SourceJct.RawDataFileName Then
                                If Not EmptyString(.RawDataFileName) Then
                                    RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
                                End If
                                .RawDataFileName = SourceJct.RawDataFileName
                                If Not EmptyString(.RawDataFileName) Then
                                    ' ConstIndex is reused to hold the registration result; 0
                                    ' means the file was not registered, so the link falls back to
                                    ' "None".
                                    ConstIndex = RawDataManager.AddRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber, 1)
                                    If ConstIndex = 0 Then
                                        .RawDataFileName = "None"
                                    End If
                                End If
                            End If
                        End With

                    Case jctgencomplistItems.jctgencomplistBaseArea
                        BaseAreaType = SourceGenComp.BaseAreaType
                        BaseAreaValue = SourceGenComp.BaseAreaValue
                        BaseAreaUnits = SourceGenComp.BaseAreaUnits
                    Case jctgencomplistItems.jctgencomplistCdA
                        RestrictedArea = SourceGenComp.RestrictedArea
                        RestrictedAreaUnits = SourceGenComp.RestrictedAreaUnits
                    Case jctgencomplistItems.jctgencomplistLossMultipliers
                        ' Clearing first stops the copied points mixing with existing ones, and
                        ' the unit factor is recomputed because the copied table may use other
                        ' diameter units.
                        ClearAllLossMultipliers(False)
                        mvarLossMultipliers.CopyMeFrom(SourceGenComp.LossMultipliers)
                        SetLossMultDiamUnitFactor()
                    Case jctgencomplistItems.jctgencomplistOptFlag
                        OptimizeFlag = SourceGenComp.OptimizeFlag
                End Select
            End If
        Next GridRow

        SourceGenComp = Nothing
        ' A copy that leaves the loss type undefined falls back to constant K with K = -1, which
        ' JctPropertiesOK reports as an undefined loss value.
        If LossType = 0 Then
            LossType = LOSS_CONSTANT_K
            LossValueUser = -1
        End If

        ' LoadFlag is cleared for this one call so the base area reflects the copied type, value
        ' and units, then the caller's setting comes back.
        LoadFlag = False
        CalcBaseArea()
        LoadFlag = LocalLoadFlag

        Return RetFlag

    End Function
    ''' <summary>
    ''' Linear search from slot 1; on a match returns True and writes the first matching index into
    ''' ConstraintIndex, otherwise returns False and leaves ConstraintIndex unchanged.
    ''' </summary>
    Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim RetFlag As Boolean
        Dim Counter As Integer
        RetFlag = False
        For Counter = 1 To mvarNumConstraints
            If mvarConstraintName(Counter) = ConstraintName Then
                RetFlag = True
                ConstraintIndex = Counter
                Exit For
            End If
        Next
        Return RetFlag
    End Function
    Private Function GetFlowUnitFamily() As Integer
        Dim RetValue As Integer
        ' A FlowType outside 0 to 2 returns 0, because RetValue is never assigned.
        If FlowType = 0 Then
            RetValue = UNIT_FAMILY_VOLUMETRIC_FLOWRATE
        ElseIf FlowType = 1 Then
            RetValue = UNIT_FAMILY_FLOWRATE
        ElseIf FlowType = 2 Then
            RetValue = UNIT_FAMILY_VELOCITY
        End If

        Return RetValue
    End Function

    Private Function GetPressureUnitFamily() As Integer
        If PressureType = 1 Then
            Return UNIT_FAMILY_DELTA_PRESSURE
        Else
            Return UNIT_FAMILY_HEAD
        End If
    End Function

    ''' <summary>
    ''' Appends this component's rows to an edit grid of checkable rows, with each row's RowData set
    ''' to a jctgencomplistItems ID that CopyJctTypeDataFromGrid later reads back. Row order is the
    ''' loss model section, then site-dependent items, then the Optional header with the parent's
    ''' common junction rows and special condition, then an optional cost section.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon)
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer
        Dim TempStr As String
        Dim ConstFlag As String
        Dim MaxConstantStr As Integer
        Dim OriginalNumRows As Integer
        Dim RowOffset As Integer 'adjust row numbers for removed rows
        Dim SepChar As String
        Dim RetFlag As Boolean
        Dim LoopFlag As Boolean

        ' Constants are joined with a comma unless the decimal symbol is itself a comma, in which
        ' case a colon is used; with a comma decimal symbol the constants 1.5 and 2 are shown
        ' joined by a colon instead of a comma.
        If DecimalSymbol <> CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma) Then
            SepChar = CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)
        Else
            SepChar = CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.septypeColon)
        End If

        ConstFlag = "Unspecified"
        With GEGrid
            ' Walks rows from last to first so RemoveItem does not shift rows not yet visited;
            ' inlet elevation is renamed and outlet elevation dropped, leaving a single Elevation
            ' row.
            For Counter = .Rows - 1 To 0 Step -1
                If .Cell(CellPropertySettings.flexcpText, Counter, 3) = "Inlet Elevation" Then
                    .TextMatrix(Counter, 3) = "Elevation"
                ElseIf .Cell(CellPropertySettings.flexcpText, Counter, 3) = "Outlet Elevation" Then
                    .RemoveItem(Counter)
                End If
            Next Counter
        End With

        RetFlag = AddCheckBoxGridHeaderSection(GEGrid, "Loss Model", 0, 0, False, False)
        Select Case LossType
            Case 1 ' constant K
                ' A negative K means unspecified, so no constant loss row is added in that case.
                If mvarUserLossValue >= 0 Then
                    RetFlag = AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "K = " & ToSTR(mvarUserLossValue), 0, jctgencomplistItems.jctgencomplistLossType, "", False, "")
                End If

            Case 2, 3 ' variable K, resistance curve
                ' Describes the curve from the loss, pressure and flow types, with the units shown
                ' in the user's custom display units for each family.
                TempStr = GEGridCommonString(LossType, PressureType, FlowType, Units_Mod.GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), Units_Mod.GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits), False)
                RetFlag = AddCheckBoxGridRow(GEGrid, "Variable Loss Type", TempStr, 0, jctgencomplistItems.jctgencomplistLossType, "", False, "")

                ' Polynomial curves list their constants as a single row; with three constants 1,
                ' 2 and 3 and a comma separator the text is the three values each formatted by
                ' ToSTR and joined as 1,2,3.
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If NumCurveFitConsts = 0 Then
                        RetFlag = AddCheckBoxGridRow(GEGrid, "Constants", ConstFlag, 0, jctgencomplistItems.jctgencomplistLossConstants, "", False, "")
                    Else
                        TempStr = ToSTR(CurveFitConstant(0))
                        For Counter = 1 To NumCurveFitConsts - 1
                            TempStr = TempStr & SepChar & ToSTR(CurveFitConstant(Counter))
                        Next Counter
                        RetFlag = AddCheckBoxGridRow(GEGrid, "Constants", TempStr, 0, jctgencomplistItems.jctgencomplistLossConstants, "", False, "")
                    End If
                ElseIf CurveFitType = 2 Then
                    RetFlag = AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, jctgencomplistItems.jctgencomplistLossConstants, "", False, "")
                End If

                ' Shown for both variable K and resistance curve; the user-specified case falls
                ' back to "Unspecified" when its density units are not recognised.
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        RetFlag = AddCheckBoxGridRow(GEGrid, "Reference Density", "No Correction", 0, jctgencomplistItems.jctgencomplistRefDensity, "", False, "")
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        RetFlag = AddCheckBoxGridRow(GEGrid, "Reference Density", "Water @STP", 0, jctgencomplistItems.jctgencomplistRefDensity, "", False, "")
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        If UnitsExist(RefDensityUserUnits) Then
                            RetFlag = AddCheckBoxGridRow(GEGrid, "Referece Density", "User Specified (" & RefDensityUserValue.ToString & " " & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_DENSITY, RefDensityUserUnits) & ")", 0, jctgencomplistItems.jctgencomplistRefDensity, "", False, "")
                        Else
                            RetFlag = AddCheckBoxGridRow(GEGrid, "Referece Density", ConstFlag, 0, jctgencomplistItems.jctgencomplistRefDensity, "", False, "")
                        End If
                End Select
        End Select

        ' Next add in site and scenario dependent stuff
        If mvarLossMultipliers.NumDataPoints > 0 Then
            ' Loss multipliers get a row only when the table has data points.
            RetFlag = AddCheckBoxGridRow(GEGrid, "Loss Multipliers", "Losses Change with Diameter", 0, jctgencomplistItems.jctgencomplistLossMultipliers, "", False, "")
        End If
        ' Types 2 and 3 show the user value with units; the pipe-based types 0, 1, 4 and 5 show
        ' which pipe area is used.
        Select Case BaseAreaType
            Case 2
                RetFlag = AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(mvarBaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_AREA, mvarBaseAreaUnits), 0, jctgencomplistItems.jctgencomplistBaseArea, "", False, "")

            Case 3
                ' The diameter case passes unit family 10 instead of the area family.
                RetFlag = AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(mvarBaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(10, mvarBaseAreaUnits), 0, jctgencomplistItems.jctgencomplistBaseArea, "", False, "")

            Case 0
                RetFlag = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, jctgencomplistItems.jctgencomplistBaseArea, "", False, "")

            Case 1
                RetFlag = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, jctgencomplistItems.jctgencomplistBaseArea, "", False, "")

            Case 4
                RetFlag = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, jctgencomplistItems.jctgencomplistBaseArea, "", False, "")

            Case 5
                RetFlag = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, jctgencomplistItems.jctgencomplistBaseArea, "", False, "")
        End Select
        ' CdA is shown as "Unspecified" when its units are not recognised.
        If UnitsExist(RestrictedAreaUnits) Then
            RetFlag = AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & " " & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_AREA, RestrictedAreaUnits), 0, jctgencomplistItems.jctgencomplistCdA, "", False, "")
        Else
            RetFlag = AddCheckBoxGridRow(GEGrid, "CdA", ConstFlag, 0, jctgencomplistItems.jctgencomplistCdA, "", False, "")
        End If

        RetFlag = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)

        ' Fill in standard junction input data
        Call Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        ' Only the none and closed conditions produce a row; other values add nothing.
        Select Case Parent.SpecialCondition
            Case SpecCondEnum.SPECIAL_NONE
                RetFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, jctgencomplistItems.jctgencomplistSpecialCondition, "", False, "")
            Case SpecCondEnum.SPECIAL_CLOSED
                RetFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "Closed", 0, jctgencomplistItems.jctgencomplistSpecialCondition, "", False, "")
        End Select


        ' The cost section is added only when ShowFullCostInfo allows it; OPT_NO_SIZE reads as
        ' Included and every other flag as Not Included.
        If ShowFullCostInfo() Then
            ' Fill in costing choice
            RetFlag = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            Select Case mvarOptimizeFlag
                Case OPT_NO_SIZE
                    RetFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, jctgencomplistItems.jctgencomplistOptFlag, "", False, "")
                Case Else
                    RetFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, jctgencomplistItems.jctgencomplistOptFlag, "", False, "")
            End Select
        End If

    End Function
    Public Property TransientSpecialCondition() As Integer
        Get
            Return mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)

            Dim SpecStr As String
            ' The setter mirrors the value onto the parent junction when one is attached, so both
            ' stay equal.
            mvarTransientSpecialCondition = Value
            ' Change parent jct type as well
            If ParentJctIndex > 0 Then
                JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
            End If

        End Set
    End Property

    Public ReadOnly Property LossMultiplierValue() As Single
        Get

            ' Returns 1 unless automated sizing is in use and a positive multiplier has been
            ' found, so callers can multiply by the result unconditionally.
            If IsAutomatedSizingUsedAny() Then
                If mvarLossMultiplierValue > 0 Then
                    Return mvarLossMultiplierValue
                Else
                    Return 1
                End If
            Else
                Return 1
            End If

        End Get
    End Property
    Public Property LossMultipliers() As RawDataSet
        Get
            LossMultipliers = mvarLossMultipliers
        End Get
        Set(ByVal Value As RawDataSet)
            ' The diameter unit factor is recomputed because the new table may have different
            ' XUnits.
            mvarLossMultipliers = Value
            SetLossMultDiamUnitFactor()
        End Set
    End Property
    Public Property BaseAreaSqFt() As Single
        Get
            ' Like restricted area, assume that base area is stored in sq. ft.
            BaseAreaSqFt = mvarBaseAreaSqFt
        End Get
        Set(ByVal Value As Single)
            ' The loss factor is recomputed only on an actual change, which stops CalcBaseArea
            ' from triggering UpdateLossFactor when the area is unchanged.
            If mvarBaseAreaSqFt <> Value Then
                mvarBaseAreaSqFt = Value
                Call UpdateLossFactor(diaChangeEnum.diaInput)
            End If
        End Set
    End Property
    Public ReadOnly Property LossValue(Optional ByVal diaChangeType As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaInput) As Single
        Get
            ' Input and input-reduced requests return the user K, solver and solver-reduced
            ' requests return the solver K; any other request returns 0.
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    LossValue = mvarUserLossValue
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue = mvarSolverLossValue
            End Select
        End Get
    End Property
    Public Property LossValueUser() As Single
        Get
            LossValueUser = mvarUserLossValue
        End Get
        Set(ByVal Value As Single)
            mvarUserLossValue = Value
            ' Setting the user K also resets the solver copy, so a value set by SetSolverLossValue
            ' or TransferXTSAndGSCValuesToSolver is lost here.
            mvarSolverLossValue = mvarUserLossValue
        End Set
    End Property

    Public Property BaseAreaType() As Integer
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(ByVal Value As Integer)
            ' CalcBaseArea does nothing while LoadFlag is True, so loaders must call it themselves
            ' after setting type, value and units.
            mvarBaseAreaType = Value
            CalcBaseArea()
        End Set
    End Property

    Public Property BaseAreaValue() As Single
        Get
            BaseAreaValue = mvarBaseAreaValue
        End Get
        Set(ByVal Value As Single)
            mvarBaseAreaValue = Value
            CalcBaseArea()
        End Set
    End Property
    Public Property BaseAreaUnits() As String
        Get
            BaseAreaUnits = mvarBaseAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarBaseAreaUnits = Value
            CalcBaseArea()
        End Set
    End Property

    Public Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)

            If EXE_Mode Then On Error Resume Next

            ' No range check here; ChangeJctSpecificParams restricts API changes to OPT_NONE,
            ' OPT_NO_SIZE and OPT_SIZE.
            mvarOptimizeFlag = Value

        End Set
    End Property
    Public ReadOnly Property NumConstraints() As Integer
        Get
            NumConstraints = mvarNumConstraints
        End Get
    End Property
    Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next

            ' Indices outside 1 to NumConstraints return an empty string instead of raising.
            If Index <= 0 Or Index > mvarNumConstraints Then
                Return ""
            Else
                Return mvarConstraintName(Index)
            End If

        End Get
    End Property
    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next

            ' Out-of-range indices leave the result at its default of 0.
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If

        End Get
    End Property
    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)
            mvarRestrictedArea = Value
            ' RestrictedAreaSqFt is updated only when the current units are recognised; otherwise
            ' it keeps its previous value.
            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If

        End Set
    End Property
    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)
            ' Loaders assign the area first and the units second, so this setter converts the new
            ' area with the new units.
            mvarRestrictedAreaUnits = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If

        End Set
    End Property

    Public Property CurveFitConstant(ByVal Index As Integer) As Single
        Get

            If EXE_Mode Then On Error Resume Next

            ' Reads outside 0 to NumCurveFitConsts - 1 return 0 and writes there are ignored;
            ' FillJctTypeMDGrid and GetMDParameterValue rely on the zero when showing five
            ' constants.
            If Index >= 0 And Index < NumCurveFitConsts Then
                CurveFitConstant = mvarCurveFitConstant(Index)
            End If

        End Get
        Set(ByVal Value As Single)

            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index < NumCurveFitConsts Then
                mvarCurveFitConstant(Index) = Value
            End If

        End Set
    End Property
    Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            If EXE_Mode Then On Error Resume Next

            Dim Counter As Integer
            Dim RetValue As Integer

            RetValue = 0
            ' Same search as FindConstraint but returns the one-based index directly, with 0
            ' meaning not found.
            For Counter = 1 To mvarNumConstraints
                If mvarConstraintName(Counter) = ConstraintName Then
                    RetValue = Counter
                    Exit For
                End If
            Next Counter

            Return RetValue

        End Get
    End Property
    Public Sub SetSolverLossValue(ByRef NewValue As Double)
        ' Only constant-K components take the solver value; for other loss types the call does
        ' nothing, and the Double argument is narrowed to Single on assignment.
        Select Case LossType
            Case LOSS_CONSTANT_K
                mvarSolverLossValue = NewValue
        End Select
    End Sub
    ''' <summary>
    ''' Changes one parameter by ID: the CommonNumbers helpers derive the candidate value from the
    ''' current one, ChangeCode and the new value, and the candidate is stored only after the range
    ''' checks below pass. Returns chngerrNone on success, otherwise the error code of the first
    ''' failing check.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        If EXE_Mode Then On Error Resume Next

        Dim TempVar As Single
        Dim TempIntVar As Integer
        Dim RetFlag As ChangeObjErrorEnum

        RetFlag = ChangeObjErrorEnum.chngerrNone

        Select Case PrameterID
            Case ChangeParamsEnum.prmPipeSpecialCond
                TempIntVar = NewIntParam
                ' The special condition is only validated here; nothing on this object is changed.
                Select Case TempIntVar
                    Case SpecCondEnum.SPECIAL_NONE, SpecCondEnum.SPECIAL_CLOSED
                        RetFlag = ChangeObjErrorEnum.chngerrNone
                    Case Else
                        RetFlag = ChangeObjErrorEnum.chngerrParamValueInvalid
                End Select

            Case ChangeParamsEnum.prmPipeOptLevel
                ' An OptimizeFlag of -1 refuses every change to the sizing level.
                If OptimizeFlag <> -1 Then
                    TempIntVar = OptimizeFlag
                    CommonNumbers.ChangeIntegerValue(ChangeCode, NewIntParam, TempIntVar, RetFlag)
                    If RetFlag = ChangeObjErrorEnum.chngerrNone Then
                        Select Case TempIntVar
                            Case OPT_NONE, OPT_NO_SIZE, OPT_SIZE
                                OptimizeFlag = TempIntVar
                            Case Else
                                RetFlag = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    RetFlag = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmJctGenCompLossValue
                ' The loss value can be changed only for undefined or constant-K loss types; for
                ' curve types it is a conflict. Zero is accepted only for constant K, so an
                ' undefined type given 0 is rejected while constant K given 0 is stored.
                If LossType = LOSS_NOT_DEFINED Or LossType = LOSS_CONSTANT_K Then
                    TempVar = LossValueUser
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, TempVar, RetFlag)
                    If RetFlag = ChangeObjErrorEnum.chngerrNone Then
                        If TempVar > 0 Then
                            LossValueUser = TempVar
                        ElseIf TempVar = 0 And LossType = LOSS_CONSTANT_K Then
                            LossValueUser = TempVar
                        Else
                            RetFlag = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    RetFlag = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctGenCompCdA
                ' CdA must end up strictly positive; a result of 0 or less is rejected and the old
                ' area kept.
                TempVar = RestrictedArea
                CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, TempVar, RetFlag)
                If RetFlag = ChangeObjErrorEnum.chngerrNone Then
                    If TempVar > 0 Then
                        RestrictedArea = TempVar
                    Else
                        RetFlag = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If

            Case Else
                RetFlag = ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

        Return RetFlag

    End Function
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error Resume Next

        Dim RetStr As String
        ' Returns the input unchanged.
        RetStr = InString

        Return RetStr

    End Function

    Public Sub AddLossMultiplier(ByRef Diam As Single, ByRef Multiplier As Single, ByRef LossActual As Single, Optional ByRef CdAMultiplier As Single = 0, Optional ByRef CdAActual As Single = 0)
        If EXE_Mode Then On Error Resume Next

        Dim TempInt As Integer
        Dim TempInt2 As Integer

        With mvarLossMultipliers
            ' Adds one diameter point in all four groups; the index returned by the group-1 call
            ' is passed to the other three calls.
            TempInt = .AddXYData(Diam, Multiplier, 1, -2, False) 'Loss multiplier only
            TempInt2 = .AddXYData(Diam, LossActual, 2, TempInt, False)
            TempInt2 = .AddXYData(Diam, CdAMultiplier, 3, TempInt, False) ' Cda Multiplier
            TempInt2 = .AddXYData(Diam, CdAActual, 4, TempInt, False)
        End With

    End Sub
    Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single
        If EXE_Mode Then On Error Resume Next

        Dim TempSng As Single
        Dim ReturnFlagInt As Integer
        Dim ReturnFlag As Boolean

        ' The diameter is converted from feet to the table's XUnits first; with a factor of 12, a
        ' 0.5 ft diameter is looked up at 6.
        TempSng = lossMultDiamUnitFactor * LocalDiamFt

        With mvarLossMultipliers
            TempSng = .GetInterpolatedValue(TempSng, 1, True, False, 0)
            ' Interpolation results below the special-output threshold are replaced by the special
            ' flag value, other negatives become 0, and non-negative values pass through.
            If TempSng < GetSpecialOutputFlags(0, True) Then
                GetLossMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
            ElseIf TempSng < 0 Then
                GetLossMultiplierFromDiameter = 0
            Else
                GetLossMultiplierFromDiameter = TempSng
            End If
        End With

    End Function
    Public Function GetCdAMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
        If EXE_Mode Then On Error Resume Next

        Dim TempSng As Single
        Dim ReturnFlagInt As Integer
        Dim ReturnFlag As Boolean

        TempSng = lossMultDiamUnitFactor * LocalDiamFt

        With mvarLossMultipliers
            ' Same lookup as GetLossMultiplierFromDiameter, but on Y group 3, the CdA multipliers.
            TempSng = .GetInterpolatedValue(TempSng, 3, True, False, 0)
            If TempSng < GetSpecialOutputFlags(0, True) Then
                GetCdAMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
            ElseIf TempSng < 0 Then
                GetCdAMultiplierFromDiameter = 0
            Else
                GetCdAMultiplierFromDiameter = TempSng
            End If
        End With

    End Function

    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)
        ' TerminateObject releases the table itself; otherwise the table is emptied and reset to
        ' four Y groups with "None" units. In both cases the stored loss multiplier goes back to
        ' 1.
        If TerminateObject Then
            mvarLossMultipliers = Nothing
        Else
            With mvarLossMultipliers
                .ClearAllXYData()
                .ResetNumYGroups(4)
                .XUnits = "None"
                .YUnits(1) = "None"
                .YUnits(2) = "None"
                .YUnits(3) = "None"
                .YUnits(4) = "None"
            End With
        End If
        mvarLossMultiplierValue = 1 ' Will be recalculated if needed
    End Sub
    Public Sub SetLossMultDiamUnitFactor()
        '  lossMultDiamUnitFactor delivers the loss multiplier when passed the throat Diam in feet
        With mvarLossMultipliers
            ' Unrecognised XUnits give a factor of 1, so table diameters are then treated as feet.
            If UnitsExist(.XUnits) Then
                lossMultDiamUnitFactor = Convert_From_Feet(.XUnits)
            Else
                lossMultDiamUnitFactor = 1
            End If
        End With
    End Sub
    ''' <summary>
    ''' Derives an equivalent diameter from the base area, looks up the loss and CdA multipliers at
    ''' that diameter and sends RestrictedAreaSqFt times the CdA multiplier to the parent's
    ''' CdASolverSet. diaChangeType is not used.
    ''' </summary>
    Public Sub UpdateLossFactor(Optional ByRef diaChangeType As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaInput)
        Dim localDia As Single
        Dim tempBAR As Single
        Dim JctIndex As Integer

        ' The stored index may be negative, so its absolute value selects the parent junction.
        JctIndex = Math.Abs(ParentJctIndex)
        If JctIndex = 0 Then Exit Sub ' GeneralComponent set up but not yet used in this scenario

        ' Nothing is recomputed when the base area is zero or negative, which includes the -1
        ' CalcBaseArea stores when no area could be found.
        If mvarBaseAreaSqFt > 0 Then
            With JctObj(JctIndex)
                tempBAR = .BaseAreaRatio()
                ' d = sqrt(4 A / ratio / pi); with A = 0.7854 sq ft and a ratio of 1 the diameter
                ' is 1 ft.
                localDia = Math.Sqrt((4 * mvarBaseAreaSqFt / tempBAR) / PI_Renamed)

                mvarLossMultiplierValue = GetLossMultiplierFromDiameter(localDia)
                ' Multipliers of zero or below fall back to 1, so an empty table leaves losses and
                ' CdA unscaled.
                If mvarLossMultiplierValue <= 0 Then mvarLossMultiplierValue = 1
                mvarCdAMultiplierValue = GetCdAMultiplierFromDiameter(localDia)
                If mvarCdAMultiplierValue <= 0 Then mvarCdAMultiplierValue = 1

                JctObj(JctIndex).CdASolverSet(RestrictedAreaSqFt * mvarCdAMultiplierValue)
            End With
        End If
    End Sub
    Private Sub CalcBaseArea()
        ' Returns at once while loaders hold LoadFlag; they clear it for one final call after all
        ' fields are set.
        If LoadFlag Then Exit Sub
        Dim CurPipeNum, i_Renamed As Integer
        Dim localbasearea, PriorBaseArea As Single
        Dim JctIndex As Integer

        ' -1 stays as the result when units are unrecognised or the pipe cannot be found, so the
        ' stored base area changes to -1 and UpdateLossFactor skips its work.
        localbasearea = -1
        PriorBaseArea = BaseAreaSqFt

        JctIndex = Math.Abs(ParentJctIndex)
        If JctIndex = 0 Then Exit Sub ' GeneralComponent set up but not yet used in this scenario

        Select Case mvarBaseAreaType
            ' A user area is converted to square feet with the user's units.
            Case 2
                If UnitsExist(mvarBaseAreaUnits) Then
                    localbasearea = mvarBaseAreaValue * Convert_To_Feet_Squared(mvarBaseAreaUnits)
                End If
            Case 3
                If UnitsExist(mvarBaseAreaUnits) Then
                    ' A user diameter becomes pi/4 times its square after conversion to feet; a 1
                    ' ft diameter gives 0.7854 sq ft.
                    localbasearea = PI_Renamed * 0.25 * (mvarBaseAreaValue * Convert_To_Feet(mvarBaseAreaUnits)) ^ 2
                End If
            Case 0, 4
                ' The first connected pipe is used; its number may be negative, so the absolute
                ' value is looked up.
                CurPipeNum = Math.Abs(JctObj(JctIndex).PipeNumber(1))
                i_Renamed = PipeIndexFromTag(CurPipeNum)
                ' PipeIndexFromTag returning 0 means no pipe, and a nonzero integer counts as True
                ' here.
                If i_Renamed Then
                    If mvarBaseAreaType = 0 Then
                        localbasearea = PipeObj(i_Renamed).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = 4 Then
                        localbasearea = PipeObj(i_Renamed).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                ' Pipe-based types discard any user value and units, so saved data and displays
                ' carry none for them.
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"
            Case 1, 5
                ' The second connected pipe is used when there is more than one; otherwise the
                ' first pipe serves.
                If JctObj(JctIndex).NumberOfPipes > 1 Then
                    CurPipeNum = Math.Abs(JctObj(JctIndex).PipeNumber(2))
                Else
                    CurPipeNum = Math.Abs(JctObj(JctIndex).PipeNumber(1))
                End If
                i_Renamed = PipeIndexFromTag(CurPipeNum)
                If i_Renamed Then
                    If mvarBaseAreaType = 1 Then
                        localbasearea = PipeObj(i_Renamed).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = 5 Then
                        localbasearea = PipeObj(i_Renamed).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"
        End Select
        ' Assigning through BaseAreaSqFt, and only on change, makes its setter call
        ' UpdateLossFactor.
        If localbasearea <> PriorBaseArea Then
            BaseAreaSqFt = localbasearea
        End If

    End Sub

    ''' <summary>
    ''' Steps through the property definition list built by JctConnectionsOK and JctPropertiesOK.
    ''' PrevLineNumber -2 resets the list; any other negative value counts entries whose status
    ''' equals ReturnStatus (2 matches any status) and returns the count in PrevLineNumber; 0 or
    ''' more returns the next matching entry after that position and sets PrevLineNumber to its
    ''' index, or 0 with an empty string when none remain.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
        If EXE_Mode Then On Error Resume Next

        Dim NextLineNum As Integer
        Dim StoppingLine As Integer
        Dim Counter As Integer

        If PrevLineNumber = -2 Then
            ' This should reset the property counter.  Note that this
            ' is only done the first time called in the property
            ' definition scripts
            mvarNumPropDefs = 0
            ' The arrays are sized to bound 10; appending more than ten entries without a reset
            ' would run past them.
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
        Else
            If PrevLineNumber < 0 Then
                NextLineNum = 1
            Else
                NextLineNum = PrevLineNumber + 1
            End If
            ' Example with statuses Defined, NotDefined, Defined and ReturnStatus Defined: a call
            ' with -1 returns 2, a call with 0 returns entry 1, a call with 1 returns entry 3, and
            ' a call with 3 returns 0 here.
            If NextLineNum > mvarNumPropDefs Then
                PrevLineNumber = 0
                DefinedString = ""
            Else
                StoppingLine = 0
                For Counter = NextLineNum To mvarNumPropDefs
                    ' ReturnStatus 2 is a wildcard that matches every status.
                    If ((mvarPropDefStatus(Counter) = ReturnStatus) Or ReturnStatus = 2) Then
                        If PrevLineNumber < 0 Then
                            ' Return the total number of defined lines
                            StoppingLine = StoppingLine + 1
                        Else
                            ' DefinitionOnly returns the bare property name; otherwise " =
                            ' Defined" or " = Undefined" is appended according to the entry's
                            ' status.
                            If DefinitionOnly Then
                                ' Return the string without the status indicator
                                DefinedString = mvarPropDefString(Counter)
                            Else
                                ' Return the string with the status indicator
                                If mvarPropDefStatus(Counter) = propertyStatusEnum.propertyNotDefined Then
                                    DefinedString = mvarPropDefString(Counter) & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(Counter) & " = Defined"
                                End If
                            End If
                            PrevLineNumber = Counter
                            Exit For
                        End If

                    ElseIf Counter = mvarNumPropDefs And PrevLineNumber >= 0 Then
                        ' There are no more lines with this return status
                        PrevLineNumber = 0
                        DefinedString = ""
                    End If
                Next Counter
                ' If the counter is < 0, that means that
                ' this is the first time being entered, and
                ' we're running through to count the number
                ' of 'active' lines
                If PrevLineNumber < 0 Then
                    ' In counting mode PrevLineNumber carries back the number of matching entries,
                    ' not a position.
                    PrevLineNumber = StoppingLine
                    DefinedString = ""
                End If

            End If  ' no more lines
        End If


    End Sub
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer
        ' ClearTempOnly just drops the snapshot; otherwise the current list is cleared and rebuilt
        ' from the snapshot.
        If ClearTempOnly Then
            mvarMDStore = Nothing
        Else
            ClearAllJctTypeMDParams()
            With mvarMDStore
                ' Requires a prior MakeTempJctTypeMDSettings call; the snapshot is kept, so the
                ' same restore can be repeated.
                For Counter = 1 To .NumElements
                    SetJctTypeMDParam(mvarMDStore(Counter), True)
                Next
            End With
        End If

    End Sub

    Public Sub MakeTempJctTypeMDSettings()
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer

        mvarMDStore = Nothing
        ' A fresh array is made each time, so a snapshot reflects only the list at the moment of
        ' the call.
        mvarMDStore = New DynamicArray
        With mvarMDStore
            For Counter = 1 To mvarNumMDParameters
                .AddElement(mvarMDParameters(Counter), -1)
            Next Counter
        End With

    End Sub
    Public Sub TransferMDSettings()
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer

        ' Overwrites this object's list with a copy of the selection held by
        ' AllJctTypeObj.JGenComp.
        With AllJctTypeObj.JGenComp
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For Counter = 1 To mvarNumMDParameters
                mvarMDParameters(Counter) = .MDParam(Counter)
            Next Counter
        End With

    End Sub

    ''' <summary>
    ''' Appends the cells for one parameter to ClipSB, each cell prefixed by a tab. The number of
    ''' cells per ID matches the columns LoadJctTypeMDHeader adds for it, such as two for CdA value
    ''' and units, four for the curve parameters and five for the constants.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)
        If EXE_Mode Then On Error Resume Next

        Dim IDX As Integer
        Dim StrCCL As String
        Select Case ParamNum

            Case jctgencomplistItems.jctgencomplistLossType
                If LossType = LOSS_CONSTANT_K Then
                    ClipSB.Append(vbTab & "K Factor")
                ElseIf LossType = LOSS_VARIABLE_K Then
                    ClipSB.Append(vbTab & "K Variable")
                ElseIf LossType = LOSS_RESISTANCE_CURVE Then
                    ClipSB.Append(vbTab & "Resistance Curve")
                End If

            Case jctgencomplistItems.jctgencomplistLossValue
                If LossType = LOSS_CONSTANT_K Then
                    ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                ElseIf LossType = LOSS_VARIABLE_K Then
                    ClipSB.Append(vbTab & "Variable")
                ElseIf LossType = LOSS_RESISTANCE_CURVE Then
                    ClipSB.Append(vbTab & "Variable")
                End If

            Case jctgencomplistItems.jctgencomplistCdA
                If UnitsExist(RestrictedAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_AREA, RestrictedAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case jctgencomplistItems.jctgencomplistCurveParams
                ' Constant K has no curve, so four empty cells keep the columns aligned.
                If LossType <= LOSS_CONSTANT_K Then
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab)
                ElseIf LossType >= LOSS_VARIABLE_K Then
                    If FlowType = FLOW_VOLUMETRIC Then
                        ClipSB.Append(vbTab & "Vol. Flow Rate")
                        ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_VOLUMETRIC_FLOWRATE, FlowUnits).Trim)
                    ElseIf FlowType = FLOW_MASS Then
                        ClipSB.Append(vbTab & "Mass Flow Rate")
                        ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_FLOWRATE, FlowUnits).Trim)
                    ElseIf FlowType = FLOW_VELOCITY Then
                        ClipSB.Append(vbTab & "Velocity")
                        ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_VELOCITY, FlowUnits).Trim)
                    ElseIf FlowType = FLOW_REYNOLDS Then
                        ClipSB.Append(vbTab & "Reynolds No." & vbTab & "None") ' no extra tab
                    End If
                    ' The dependent variable pair follows the independent pair, making four cells:
                    ' K with no units, or head or pressure loss with units.
                    If LossType = LOSS_VARIABLE_K Then
                        ClipSB.Append(vbTab & "K" & vbTab & "None")
                    ElseIf LossType = LOSS_RESISTANCE_CURVE Then
                        If PressureType = PRESSURE_HEAD Then
                            ClipSB.Append(vbTab & "Head Loss")
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_HEAD, PressureUnits).Trim)
                        Else
                            ClipSB.Append(vbTab & "Pressure Loss")
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_PRESSURE, PressureUnits).Trim)
                        End If
                    End If
                End If

            Case jctgencomplistItems.jctgencomplistLossConstants
                ' Five empty cells keep the five constant columns aligned when there is no curve.
                If LossType <= LOSS_CONSTANT_K Then
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                ElseIf CurveFitType = 1 Or CurveFitType = -2 Then
                    ' Always five cells, for constants a to e; entries beyond NumCurveFitConsts
                    ' are written as 0, which CurveFitConstant returns for them.
                    For IDX = 0 To 4
                        ClipSB.Append(vbTab & ToSTR(CurveFitConstant(IDX)))
                    Next
                ElseIf CurveFitType = 2 Then
                    ' XY data has no constants, so the five cells all read XY-Data.
                    For IDX = 0 To 4
                        ClipSB.Append(vbTab & "XY-Data")
                    Next
                End If

            Case jctgencomplistItems.jctgencomplistRefDensity
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        ' The trailing tab here is the empty units cell that follows the density
                        ' value.
                        ClipSB.Append(vbTab & "No Correction" & vbTab) ' no extra tab
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        ClipSB.Append(vbTab & "Water @STP" & vbTab) ' no extra tab
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        ClipSB.Append(vbTab & RefDensityUserValue.ToString _
                            & vbTab & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_DENSITY, RefDensityUserUnits)) ' no extra tab
                End Select

            Case jctgencomplistItems.jctgencomplistBaseArea
                Select Case mvarBaseAreaType
                    Case 2
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_AREA, mvarBaseAreaUnits).Trim)
                    Case 3
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & Units_Mod.GetCustomDisplayUnit(10, mvarBaseAreaUnits).Trim)
                    Case 0
                        ClipSB.Append(vbTab & "Upstream Pipe" & vbTab) ' no extra tab
                    Case 1
                        ClipSB.Append(vbTab & "Downstream Pipe" & vbTab) ' no extra tab
                    Case 4
                        ClipSB.Append(vbTab & "Upstream Pipe Reduced" & vbTab) ' no extra tab
                    Case 5
                        ClipSB.Append(vbTab & "Downstream Pipe Reduced" & vbTab) ' no extra tab
                End Select

            Case jctgencomplistItems.jctgencomplistOptFlag
                ' OPT_EVENT, OPT_SIZE and OPT_NO_SIZE have their own labels; every other flag
                ' reads None.
                If mvarOptimizeFlag = OPT_EVENT Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = OPT_SIZE Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = OPT_NO_SIZE Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If

            Case jctgencomplistItems.jctgencomplistOptConstraint
                If mvarNumConstraints = 0 Then
                    ClipSB.Append(vbTab & "None")
                Else
                    StrCCL = ""
                    ' Names are joined with ", " in one cell, in list order.
                    For IDX = 1 To mvarNumConstraints
                        If IDX > 1 Then StrCCL = StrCCL & ", "
                        StrCCL = StrCCL & mvarConstraintName(IDX)
                    Next IDX
                    ClipSB.Append(vbTab & StrCCL)
                End If

            Case jctgencomplistItems.jctgencomplistCostDBDesc
                ClipSB.Append(vbTab & JctCostDBDesc)

        End Select


    End Sub
    ''' <summary>
    ''' Returns the display value for one model data ID, usually a string. Curve constants come back
    ''' as a Tuple of the text and the parent's raw data set when that set is found. IDs not handled
    ''' below, such as the special condition and cost library, and loss types outside the three
    ''' known ones give Nothing.
    ''' </summary>
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object
        Select Case ModelDataID
            Case jctgencomplistItems.jctgencomplistLossType
                If LossType = LOSS_CONSTANT_K Then
                    Return "K Factor"
                ElseIf LossType = LOSS_VARIABLE_K Then
                    Return "K Variable"
                ElseIf LossType = LOSS_RESISTANCE_CURVE Then
                    Return "Resistance Curve"
                Else

                End If
            Case jctgencomplistItems.jctgencomplistLossValue
                If LossType = LOSS_CONSTANT_K Then
                    Return ToSTR(mvarUserLossValue)
                ElseIf LossType = LOSS_VARIABLE_K Then
                    Return "Variable"
                ElseIf LossType = LOSS_RESISTANCE_CURVE Then
                    Return "Variable"
                Else

                End If
            Case jctgencomplistItems.jctgencomplistCdA
                ' CdA reads "N/A" when its units are not recognised.
                If UnitsExist(RestrictedAreaUnits) Then
                    Return ToSTR(RestrictedArea) & " " &
                        Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_AREA, RestrictedAreaUnits).Trim
                Else
                    Return "N/A"
                End If

            Case jctgencomplistItems.jctgencomplistCurveParams
                If LossType <= LOSS_CONSTANT_K Then
                    Return "N/A"
                ElseIf LossType >= LOSS_VARIABLE_K Then
                    ' Builds two lines, "Flow: ..." and "Loss: ...", separated by a new line.
                    Dim RetStr As String = "Flow: "
                    If FlowType = FLOW_VOLUMETRIC Then
                        RetStr &= "Vol. Flow Rate, " &
                            Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_VOLUMETRIC_FLOWRATE, FlowUnits).Trim
                    ElseIf FlowType = FLOW_MASS Then
                        RetStr &= "Mass Flow Rate, " &
                        Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_FLOWRATE, FlowUnits).Trim
                    ElseIf FlowType = FLOW_VELOCITY Then
                        RetStr &= "Velocity, " &
                            Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_VELOCITY, FlowUnits).Trim
                    ElseIf FlowType = FLOW_REYNOLDS Then
                        RetStr &= "Reynolds No."
                    End If
                    RetStr &= ControlChars.NewLine & "Loss: "
                    If LossType = LOSS_VARIABLE_K Then
                        RetStr &= "K"
                    ElseIf LossType = LOSS_RESISTANCE_CURVE Then
                        If PressureType = PRESSURE_HEAD Then
                            RetStr &= "Head Loss, " &
                                Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_HEAD, PressureUnits).Trim
                        Else
                            RetStr &= "Pressure Loss, " &
                                Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_DELTA_PRESSURE, PressureUnits).Trim
                        End If
                    End If
                    Return RetStr
                Else

                End If

            Case jctgencomplistItems.jctgencomplistLossConstants
                If LossType <= LOSS_CONSTANT_K Then
                    Return "N/A"
                ElseIf CurveFitType = 1 Or CurveFitType = -2 Then
                    Dim ConstantsStr As String = ""
                    Dim JctRawDataSet As RawDataSet = Nothing
                    ' Five constants are always listed, unset ones as 0, matching the five
                    ' constant columns of the grid.
                    For IDX As Integer = 0 To 4
                        ' The index runs to 4 for five constants; entries beyond NumCurveFitConsts
                        ' show as 0, which CurveFitConstant returns for them.
                        If IDX <> 0 Then ConstantsStr &= ", "
                        ConstantsStr &= ToSTR(CurveFitConstant(IDX))
                    Next
                    ' The raw data set is found by the parent junction's file name; without one
                    ' only the constant text is returned.
                    JctRawDataSet = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                    If JctRawDataSet Is Nothing Then
                        Return ConstantsStr
                    Else
                        ' The column headings and curve type are set on the set returned by
                        ' RawDataManager before it goes into the tuple.
                        JctRawDataSet.HeaderColumnNames.Clear()
                        JctRawDataSet.HeaderColumnNames.Add("")
                        JctRawDataSet.HeaderColumnNames.Add("Flow")
                        JctRawDataSet.HeaderColumnNames.Add("Head/Pressure")
                        JctRawDataSet.CurveType = CurveFitType
                        Return Tuple.Create(ConstantsStr, JctRawDataSet)
                    End If
                ElseIf CurveFitType = 2 Then ' chart
                    ' XY curves have no constants, so without a data set the text is "Undefined".
                    Dim JctRawDataSet As RawDataSet = Nothing
                    JctRawDataSet = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                    If JctRawDataSet Is Nothing Then
                        Return "Undefined"
                    Else
                        JctRawDataSet.HeaderColumnNames.Clear()
                        JctRawDataSet.HeaderColumnNames.Add("")
                        JctRawDataSet.HeaderColumnNames.Add("Flow")
                        JctRawDataSet.HeaderColumnNames.Add("Head/Pressure")
                        JctRawDataSet.CurveType = CurveFitType
                        Return Tuple.Create("XY-Data", JctRawDataSet)
                    End If
                Else

                End If
            Case jctgencomplistItems.jctgencomplistRefDensity
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        Return "No Correction"
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        Return "Water @STP"
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        Return RefDensityUserValue.ToString & " " &
                            Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_DENSITY, RefDensityUserUnits)
                End Select

            Case jctgencomplistItems.jctgencomplistBaseArea
                ' The pipe-based base area types report only which pipe is used, not a value.
                Select Case mvarBaseAreaType
                    Case 2
                        Return ToSTR(mvarBaseAreaValue) & " " &
                            Units_Mod.GetCustomDisplayUnit(UNIT_FAMILY_AREA, mvarBaseAreaUnits).Trim
                    Case 3
                        Return ToSTR(mvarBaseAreaValue) & " " &
                            Units_Mod.GetCustomDisplayUnit(10, mvarBaseAreaUnits).Trim
                    Case 0
                        Return "Upstream Pipe"
                    Case 1
                        Return "Downstream Pipe"
                    Case 4
                        Return "Upstream Pipe Reduced"
                    Case 5
                        Return "Downstream Pipe Reduced"
                End Select

            Case jctgencomplistItems.jctgencomplistOptFlag
                ' Same labels as FillJctTypeMDGrid uses for the sizing level.
                If mvarOptimizeFlag = OPT_EVENT Then
                    Return "Sized"
                ElseIf mvarOptimizeFlag = OPT_SIZE Then
                    Return "Cost in Sizing"
                ElseIf mvarOptimizeFlag = OPT_NO_SIZE Then
                    Return "Cost Report Only"
                Else
                    Return "None"
                End If

            Case jctgencomplistItems.jctgencomplistOptConstraint
                If mvarNumConstraints = 0 Then
                    Return "None"
                Else
                    Dim RetStr As String = ""
                    For IDX As Integer = 1 To mvarNumConstraints
                        If IDX > 1 Then RetStr &= ", "
                        RetStr &= mvarConstraintName(IDX)
                    Next IDX
                    Return RetStr
                End If
            Case Else

        End Select
    End Function
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
        If EXE_Mode Then On Error Resume Next

        With LocalGrid
            ' Each case advances GridCol and writes the header text into the grid's current row at
            ' that column; GridCol is ByRef, so the caller continues after the last column added.
            Select Case ParamNum
                Case jctgencomplistItems.jctgencomplistLossType
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Model"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctgencomplistItems.jctgencomplistLossValue
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Value"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctgencomplistItems.jctgencomplistRefDensity
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Reference" & vbNewLine & "Density"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    ' Reference density takes two columns, value and units, to match the two cells
                    ' written for it.
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Reference" & vbNewLine & "Density Units"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctgencomplistItems.jctgencomplistCdA
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "CdA"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "CdA" & vbNewLine & "Units"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctgencomplistItems.jctgencomplistCurveParams
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Independent" & vbNewLine & "Variable"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Ind. Variable" & vbNewLine & "Units"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Dependent" & vbNewLine & "Variable"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Dep. Variable" & vbNewLine & "Units"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctgencomplistItems.jctgencomplistLossConstants
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant a"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant b"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant c"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant d"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant e"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctgencomplistItems.jctgencomplistBaseArea
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Base Area"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Base Area" & vbNewLine & "Units"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctgencomplistItems.jctgencomplistOptFlag
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Sizing" & vbNewLine & "Level"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctgencomplistItems.jctgencomplistOptConstraint
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Design" & vbNewLine & "Requirements"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctgencomplistItems.jctgencomplistCostDBDesc
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Jct. Cost" & vbNewLine & "Library"
                    Call SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

            End Select
        End With

    End Sub
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer
        Dim RetVar As Integer

        RetVar = 0
        ' Linear search; returns the one-based position of Param or 0 when it is not in the list.
        For Counter = 1 To mvarNumMDParameters
            If mvarMDParameters(Counter) = Param Then
                RetVar = Counter
                Exit For
            End If
        Next
        Return RetVar
    End Function

    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer
        Dim CurrentIndex As Integer
        CurrentIndex = MDParamIndex(Param)

        ' Selecting an absent ID appends it; deselecting a present one removes it by shifting.
        ' Other combinations change nothing, so repeated calls are harmless. Deselecting 103 from
        ' 102, 103, 105 moves 105 to slot 2 and shrinks the count to 2.
        If Selected And CurrentIndex = 0 Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Not Selected And CurrentIndex > 0 Then
            For Counter = CurrentIndex + 1 To mvarNumMDParameters
                mvarMDParameters(Counter - 1) = mvarMDParameters(Counter)
            Next Counter
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If
    End Sub

    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))

        ' Purpose: Centralize Jct Type Malleable Data first in the GC module for clarity and easy maint
        ' Also use to hide data to simplify UI

        If EXE_Mode Then On Error Resume Next

        ' Dictionary.Add raises on a key already present; in EXE mode the error is skipped and the
        ' remaining entries still get added.
        With LocalDictionary
            .Add(jctgencomplistItems.jctgencomplistLossType, "Loss Model")
            .Add(jctgencomplistItems.jctgencomplistLossValue, "Loss Value")
            ' Reference density is offered only when ComplexityLevel is below 100.
            If ComplexityLevel < 100 Then .Add(jctgencomplistItems.jctgencomplistRefDensity, "Reference Density")
            .Add(jctgencomplistItems.jctgencomplistBaseArea, "Base Area")
            .Add(jctgencomplistItems.jctgencomplistCdA, "CdA")
            .Add(jctgencomplistItems.jctgencomplistCurveParams, "Curve Fit Parameters")
            .Add(jctgencomplistItems.jctgencomplistLossConstants, "Polynomial Constants")

            ' Sizing-related items are offered only when automated sizing is in use.
            If IsAutomatedSizingUsedAny() Then
                .Add(jctgencomplistItems.jctgencomplistOptFlag, "Sizing Level")
                .Add(jctgencomplistItems.jctgencomplistOptConstraint, "Design Requirement List")
                .Add(jctgencomplistItems.jctgencomplistCostDBDesc, "Cost Library")
            End If

            ' The special condition is added last, after the optional sizing entries.
            .Add(jctgencomplistItems.jctgencomplistSpecialCondition, "Special Condition")
        End With

    End Sub

    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        Return MDParamIndex(iMDParam) > 0
    End Function

    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)

        With LocalList
            For index As Integer = 0 To (.RENVEVIAList.Count - 1)
                ' Each list item's Value is taken as a parameter ID and the item is checked when
                ' that ID is in the current selection.
                .SetItemChecked(index, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(index).Value))
            Next
        End With

    End Sub

    Public Function GetCustomHeader() As String
        ' Section header used for this component's data.
        Return "[General Component List]"
    End Function

    Public Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)
        'Purpose: When a parent junction is setup in the Scenario layer
        'this routine locks or unlocks the raw data set relationship with the Raw data manager.
        'It ensures that multiple jcts can share data sets and that the
        'references are aligned with the program.

        ' technical note: data files attached to the jct type
        ' use key=-1 when creating or finding the index, and the actual jct
        ' key when adding the reference
        If EXE_Mode Then On Error Resume Next

        If Not EmptyString(RawDataKey) Then
            ' Curve-based loss types keep a reference on the data set; other loss types drop the
            ' reference, and in both failing and dropping cases RawDataKey comes back as "None".
            If LossType = LOSS_VARIABLE_K Or LossType = LOSS_RESISTANCE_CURVE Then
                ' remove data key if the function returns data not defined
                Dim result As Integer = RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber, 1)
                If result = 0 Then
                    RawDataKey = "None"
                End If
            Else
                RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber)
                RawDataKey = "None"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads fields in the same order BuildJctTypeData writes them, advancing IPos, so a change to
    ''' one must be mirrored in the other. Some fields go through property setters, which keeps
    ''' derived square-foot values and the solver K in step. After reading, head-based and
    ''' variable-K data are converted, then the base area is computed once.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        If EXE_Mode Then On Error Resume Next

        Dim TempStr As String
        Dim TempInt As Integer
        Dim TempSng As Single
        Dim NumConstraints As Integer
        Dim ConstIndex As Integer
        Dim ManualSetLossValue As Boolean
        Dim SetLoadFlg As Boolean

        SetLoadFlg = LoadFlag
        ' Holding LoadFlag True makes the base area setters below skip CalcBaseArea until every
        ' field is in.
        LoadFlag = True

        ManualSetLossValue = False

        GetIntegerData(DataString, IPos, SepType, GenCompType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, LossType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, PressureType, ErrFlag)
        GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag, True)
        ' Head pressure is noted here so the flow and pressure settings and constants can be reset
        ' after the rest of the record is read.
        If PressureType = PRESSURE_HEAD Then
            ManualSetLossValue = True
        End If
        GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, MaxGraphX, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, CurveFitType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, NumCurveFitConsts, ErrFlag)
        ' Constants go straight into the array, which must already hold NumCurveFitConsts entries;
        ' InitializeJctType gives it five.
        For ConstIndex = 0 To NumCurveFitConsts - 1
            GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(ConstIndex), ErrFlag)
        Next ConstIndex
        GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
        RestrictedArea = TempSng ' this is appropriate data range test before assignment to RestrictedAreaSqFt
        GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
        RestrictedAreaUnits = TempStr
        GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
        ' The property also copies the K value into the solver value.
        LossValueUser = TempSng

        ' For the file origin and conversion version tested here, with a loss type below 2, the
        ' first constant is taken as the K value and then zeroed.
        If (OrigFileAppNum = GlobalDeclarations.appNumbers.appNumberArrow AndAlso ConvertFromVer = 2) And LossType < 2 Then
            ' Version 2.01 of Arrow didn't adequately save K values...
            mvarUserLossValue = mvarCurveFitConstant(0)
            mvarCurveFitConstant(0) = 0
        End If

        ' Type, value and units are stored through their setters, which do nothing else while
        ' LoadFlag is held.
        GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
        BaseAreaType = TempInt
        GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
        BaseAreaValue = TempSng ' this is appropriate data range test before assignment to BaseAreaSqFt
        GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
        BaseAreaUnits = TempStr

        ' The table is emptied before parsing so old points are not mixed with loaded ones, and
        ' the unit factor is recomputed for the parsed units.
        ClearAllLossMultipliers()
        mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)
        SetLossMultDiamUnitFactor()

        ' Must use the same CustomJctDataOnly value that BuildJctTypeData used, or the following
        ' fields are read out of step.
        If CustomJctDataOnly Then
            ' Data not saved with custom jct data
        Else
            'read optimization variables for all data routines
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            ' read number of constraints
            GetIntegerData(DataString, IPos, SepType, NumConstraints, ErrFlag)
            ' read constraints
            For ConstIndex = 1 To NumConstraints
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                ' AddFluidComma reverses the RemoveFluidComma applied when the name was written.
                TempStr = CommonStrings.AddFluidComma(TempStr, True)
                ' Names are appended to whatever constraints already exist; nothing here clears
                ' the list first.
                AddConstraint(TempStr)
            Next ConstIndex
            ' read cost db description
            GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
            JctCostDBDesc = CommonStrings.AddFluidComma(TempStr, True)
        End If

        ' Reference density sits at the end of the record; it is taken only when this read
        ' succeeds, so a string that stops earlier leaves the current reference density settings
        ' unchanged.
        Call GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
        If ErrFlag = 0 Then
            RefDensityType = TempInt
            Call GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag, True)
        End If

        ' Head-based data is switched to delta-P with mass flow, both units set to "None", and the
        ' constants zeroed.
        If ManualSetLossValue Then
            PressureType = PRESSURE_DELTA_P
            PressureUnits = "None"
            FlowType = FLOW_MASS
            FlowUnits = "None"
            For ConstIndex = 0 To NumCurveFitConsts - 1
                mvarCurveFitConstant(ConstIndex) = 0
            Next ConstIndex
        End If

        ' Variable-K data is not kept: it becomes constant K with K = 0.
        If LossType = LOSS_VARIABLE_K Then
            LossType = LOSS_CONSTANT_K
            LossValueUser = 0
            ' The LossType of Junction objects might not actually be
            ' set yet.  So take care of the possibility here.
            If ParentJctIndex > 0 Then
                JctObj(ParentJctIndex).Defined = False
            End If
        End If

        ' LoadFlag is cleared for one base area calculation with all fields in place, then the
        ' caller's setting is restored.
        LoadFlag = False
        CalcBaseArea()
        LoadFlag = SetLoadFlg

    End Sub
    ''' <summary>
    ''' Reads a record written for another junction type (OrigJctType 6, 12, 13, 14 or 15) and maps
    ''' the fields this component uses; the remaining reads only advance IPos past fields it does
    ''' not keep. Any other type reads nothing. Each case's read count must match that type's
    ''' layout, which BuildDataFromOtherJctType walks with the same counts.
    ''' </summary>
    Public Sub ParseAndConvertJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0, Optional ByVal OrigJctType As Integer = -1)
        If EXE_Mode Then On Error Resume Next

        Dim TempStr As String
        Dim TempInt As Integer
        Dim TempSng As Single

        Dim SetLocalLoadFlg As Boolean

        ' Overrides conversion preset to handle scenario data.
        SetLocalLoadFlg = LoadFlag
        LoadFlag = True

        Select Case OrigJctType
            ' Nine fields: the first three are skipped, the loss type is set to constant K, and
            ' the fourth field becomes K unless negative, then three base area fields follow.
            Case 6 '''''''''''''''' Transition
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                LossType = LOSS_CONSTANT_K
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                ' A negative stored value leaves the current K in place.
                If TempSng >= 0 Then LossValueUser = TempSng
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                'get Units
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                'get base area type
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                BaseAreaType = TempInt
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                BaseAreaValue = TempSng
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                BaseAreaUnits = TempStr


            Case 15 '''''''''''''' Losses
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag) ' KT
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag) ' loss type
                ' A stored loss type of 4 is mapped to constant K; other values are used as read.
                If TempInt = 4 Then
                    LossType = LOSS_CONSTANT_K
                Else
                    LossType = TempInt
                End If
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag) ' press type
                PressureType = TempInt
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                PressureUnits = TempStr
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag) ' flow_type
                FlowType = TempInt
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                FlowUnits = TempStr
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag) 'CurveMaxGraphX
                MaxGraphX = TempSng
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                CurveFitType = TempInt
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                NumCurveFitConsts = TempInt
                For index As Integer = 0 To NumCurveFitConsts - 1
                    GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                    CurveFitConstant(index) = TempSng
                Next index
                ' Fourteen fields after the constants, only the last of which, the K value, is
                ' kept, followed by three base area fields.
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag) 'KT
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                LossValueUser = TempSng
                'get base area type
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                BaseAreaType = TempInt
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                BaseAreaValue = TempSng
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                BaseAreaUnits = TempStr

            Case 12 '''''''''''''''' Expansion
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                LossType = TempInt
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                PressureType = TempInt
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                PressureUnits = TempStr
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                FlowType = TempInt
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                FlowUnits = TempStr
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                MaxGraphX = TempSng
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                CurveFitType = TempInt
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                NumCurveFitConsts = TempInt
                For index As Integer = 0 To NumCurveFitConsts - 1
                    GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                    CurveFitConstant(index) = TempSng
                Next index

                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                LossValueUser = TempSng
                ' An undefined loss type or a stored value of 14 becomes constant K with K = 0.
                If LossType = LOSS_NOT_DEFINED OrElse LossType = 14 Then
                    LossType = LOSS_CONSTANT_K
                    LossValueUser = 0
                End If
                'get base area type
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                BaseAreaType = TempInt
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                BaseAreaValue = TempSng
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                BaseAreaUnits = TempStr
            Case 14 '''''''''''''''' Pressure Reducing Valve
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag) ' KT
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag) ' loss type
                LossType = TempInt
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag) ' press type
                PressureType = TempInt
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                PressureUnits = TempStr
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag) ' flow_type
                FlowType = TempInt
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                FlowUnits = TempStr
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag) 'CurveMaxGraphX
                MaxGraphX = TempSng
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                CurveFitType = TempInt
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                NumCurveFitConsts = TempInt
                For index As Integer = 0 To NumCurveFitConsts - 1
                    GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                    CurveFitConstant(index) = TempSng
                Next index
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)  ' KTdummy
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                LossValueUser = TempSng
                ' A stored loss type of 0 becomes constant K with K = 0.
                If LossType = 0 Then
                    LossType = LOSS_CONSTANT_K
                    LossValueUser = 0
                End If
                'get base area type
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                BaseAreaType = TempInt
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                BaseAreaValue = TempSng
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                BaseAreaUnits = TempStr
            ' This layout has no leading field before the loss type, unlike the other types.
            Case 13 '''''''''''''''' Constant Pressure Addition
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                LossType = TempInt
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                PressureType = TempInt
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                PressureUnits = TempStr
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                FlowType = TempInt
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                FlowUnits = TempStr
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                MaxGraphX = TempSng
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                CurveFitType = TempInt
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                NumCurveFitConsts = TempInt
                For index As Integer = 0 To NumCurveFitConsts - 1
                    GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                    CurveFitConstant(index) = TempSng
                Next index

                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                LossValueUser = TempSng

                ' An undefined loss type becomes constant K with K = 0.
                If LossType = LOSS_NOT_DEFINED Then
                    LossType = LOSS_CONSTANT_K
                    LossValueUser = 0
                End If
                'get base area type
                GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
                BaseAreaType = TempInt
                GetSingleData(DataString, IPos, SepType, TempSng, ErrFlag)
                BaseAreaValue = TempSng
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                BaseAreaUnits = TempStr

        End Select

        ' Same closing step as ParseJctTypeData: one base area calculation, then the caller's
        ' LoadFlag.
        LoadFlag = False
        CalcBaseArea()
        LoadFlag = SetLocalLoadFlg

    End Sub

    ''' <summary>
    ''' Walks a scenario string and its parent string in parallel for another junction type's
    ''' layout, comparing each field pair with CompareDataString and collecting the output in
    ''' RetStr. The field counts match the reads ParseAndConvertJctTypeData does for the same type.
    ''' </summary>
    Public Function BuildDataFromOtherJctType(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As GlobalDeclarations.datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0, Optional ByVal OrigJctType As Integer = -1) As String

        Dim TempStr1 As String
        Dim TempStr2 As String
        Dim TempPD1 As Integer
        Dim TempPD2 As Integer
        Dim TempErrFlag As Integer
        Dim TempParentErrFlag As Integer
        Dim TempJctDataSource As GlobalDeclarations.datasourceEnum
        Dim VarDataID As Integer
        Dim TempInt As Integer 'general variable (references only)
        Dim ListCount As Integer
        Dim CheckDefaults As Boolean
        Dim ChildPresentFlag As Boolean
        Dim RetStr As String = ""


        Select Case OrigJctType
            Case 6 '''''''''''''''' Transition
                ' Transition data is nine plain fields with no variable-length part.
                For ListCount = 1 To 5 + 4
                    GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                    GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)
                    CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, 0)
                Next ListCount

            Case 15 '''''''''''''''' Losses
                ChildPresentFlag = False
                For ListCount = 1 To 5 + 4
                    GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                    GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)
                    ' The ninth field is the one the parser reads as NumCurveFitConsts; it goes
                    ' through SetCounterFieldInfo, and TempInt is then passed to the comparison of
                    ' this field and to CompareVariableDataString for the constants block.
                    If ListCount = 5 + 4 Then
                        CommonStrings.SetCounterFieldInfo(ActionType, 1, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, TempStr1, TempStr2, TempErrFlag, TempInt, 0)
                    Else
                        TempInt = 0
                    End If
                    CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, TempInt)

                Next ListCount
                VarDataID = 1510
                CommonStrings.CompareVariableDataString(ActionType, 1, VarDataID, 1, RetStr, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, TempInt, ChildPresentFlag, -999)

                ' Seventeen fields after the constants, matching the fourteen skipped fields plus
                ' three base area fields the parser reads.
                For ListCount = 11 To 27
                    GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                    GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)
                    CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, 0)
                Next ListCount

            Case 12 '''''''''''''''' Expansion
                ChildPresentFlag = False
                For ListCount = 1 To 5 + 4
                    GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                    GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)
                    If ListCount = 5 + 4 Then
                        CommonStrings.SetCounterFieldInfo(ActionType, 1, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, TempStr1, TempStr2, TempErrFlag, TempInt, 0)
                    Else
                        TempInt = 0
                    End If
                    CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, TempInt)
                Next ListCount

                VarDataID = 1210
                CommonStrings.CompareVariableDataString(ActionType, 1, VarDataID, 1, RetStr, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, TempInt, ChildPresentFlag, -999)

                ' Ten fields after the constants: seven the parser reads through to the K value
                ' plus three base area fields.
                For ListCount = 11 To 20
                    GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                    GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)

                    CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, 0)
                Next ListCount

            Case 14 ''''''''''''''''' Pressure Reducing Valve

                ChildPresentFlag = False
                For ListCount = 1 To 5 + 4
                    GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                    GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)
                    If ListCount = 5 + 4 Then
                        CommonStrings.SetCounterFieldInfo(ActionType, 1, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, TempStr1, TempStr2, TempErrFlag, TempInt, 0)
                    Else
                        TempInt = 0
                    End If
                    CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, TempInt)
                Next ListCount

                VarDataID = 1410
                CommonStrings.CompareVariableDataString(ActionType, 1, VarDataID, 1, RetStr, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, TempInt, ChildPresentFlag, -999)

                ' Nine fields after the constants: six read through to the K value plus three base
                ' area fields.
                For ListCount = 11 To 19
                    GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                    GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)

                    CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, 0)
                Next ListCount

            Case 13 '''''''''''''''' Constant Pressure Addition

                ChildPresentFlag = False
                ' This layout has one fewer leading field, so the constant count is the eighth
                ' field.
                For ListCount = 1 To 5 + 3
                    GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                    GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)
                    If ListCount = 5 + 3 Then
                        CommonStrings.SetCounterFieldInfo(ActionType, 1, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, TempStr1, TempStr2, TempErrFlag, TempInt, 0)
                    Else
                        TempInt = 0
                    End If
                    CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, TempInt)
                Next ListCount

                VarDataID = 1309
                CommonStrings.CompareVariableDataString(ActionType, 1, VarDataID, 1, RetStr, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, TempInt, ChildPresentFlag, -999)
                ' Eight fields after the constants: five read through to the K value plus three
                ' base area fields.
                For ListCount = 10 To 17
                    GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                    GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)

                    CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, 0)
                Next ListCount

            Case Else
        End Select

        Return RetStr

    End Function
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
        ' ReturnUnits starts empty and the result defaults to 0 for any other value type or
        ' parameter.
        ReturnUnits = ""
        Select Case solverValueType
            Case GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC
                'The GC component has two GSC properties, one the fitting loss (i.e. user loss value)
                'and the other a restricted area (i.e., user restricted area).  Both must be taken
                'into account.
                Select Case GSCParameter
                    ' Parameter 0 is the solver K, returned as is with units "None".
                    Case 0 ' loss value
                        SolverValue = mvarSolverLossValue
                        GetSolverValueInUserUnits = mvarSolverLossValue
                        ReturnUnits = "None"
                    Case 1 ' restricted area
                        ' Parameter 1 reads the parent's solver CdA into SolverValue and converts
                        ' it with Convert_From_Feet_Squared to the user's area units; with
                        ' unrecognised units the result stays 0 while SolverValue still holds the
                        ' square-foot value.
                        SolverValue = JctObj(ParentJctIndex).CdASolver(False)
                        If UnitsExist(RestrictedAreaUnits) Then
                            GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(RestrictedAreaUnits)
                        End If
                        ReturnUnits = RestrictedAreaUnits
                End Select
        End Select

    End Function
    Public Function GetTransientTextData() As String

        Dim RawDataKey As String
        Dim TempStr As String
        Dim OutString As String
        Dim TempInt As Integer
        Dim TempSng As Single
        Dim TempSng2 As Single
        Dim FoundZ As Boolean
        Dim FoundU As Boolean
        Dim FoundV1 As Boolean
        Dim FoundV2 As Boolean
        Dim RestArea As Single
        Dim ArrayIndex As Integer

    End Function
    Public Sub SetupInitialSolverData(ByRef SolverType As GlobalDeclarations.analysisTypeEnum)

        ' Sets the parent's curve reference density for the solver: -1 for no correction or
        ' unrecognised user units, a fixed value for water, or the user value converted by
        ' Convert_To_lbm_ft3.
        If ParentJctIndex > 0 Then
            With JctObj(ParentJctIndex)
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        .CurveRefDensitySolver = -1
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        ' Fixed value used for the water case, on the same basis the user branch
                        ' converts into.
                        .CurveRefDensitySolver = 62.375
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        If UnitsExist(RefDensityUserUnits) Then
                            .CurveRefDensitySolver = RefDensityUserValue * Convert_To_lbm_ft3(RefDensityUserUnits)
                        Else
                            .CurveRefDensitySolver = -1
                        End If
                End Select
            End With
        End If
        ' Copies the user K into the solver value; this has an effect only for constant-K
        ' components.
        SetSolverLossValue(LossValueUser)
    End Sub

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

    End Sub

    Public Sub TransferSolverValuesToUser(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

        ' Writes solver results back into the user fields: without ResetFlag the current user
        ' value is saved first and then replaced; with ResetFlag the saved value is restored. A
        ' reset with no earlier call restores 0.
        If solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeAll Or solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC Then
            'The GC component has two GSC properties, one the fitting loss (i.e. user loss value)
            'and the other a restricted area (i.e., user restricted area).  Both must be taken
            'into account.
            Select Case GSCParameter
                Case 0 ' loss value
                    ' For parameter 0 the LossValueUser setter also overwrites the solver K with
                    ' the transferred value.
                    If Not ResetFlag Then
                        mvarStoredLossValueUser = LossValueUser
                        LossValueUser = GetSolverValueInUserUnits(GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        LossValueUser = mvarStoredLossValueUser
                    End If

                Case 1 ' restricted area
                    If Not ResetFlag Then
                        mvarStoredRestrictedArea = RestrictedArea
                        RestrictedArea = GetSolverValueInUserUnits(GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        RestrictedArea = mvarStoredRestrictedArea
                    End If
            End Select
        End If
    End Sub
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)

        ' Sets solver-side values only: parameter 0 sets the solver K, parameter 1 hands the value
        ' to the parent's CdASolverSet; user fields are untouched.
        If solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeAll Or solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC Then
            'The GC component has two GSC properties, one the fitting loss (i.e. user loss value)
            'and the other a restricted area (i.e., user restricted area).  Both must be taken
            'into account.
            Select Case GSCParameter
                Case 0 ' loss value
                    mvarSolverLossValue = ValueToSet
                Case 1 ' restricted area
                    JctObj(ParentJctIndex).CdASolverSet(ValueToSet)
                Case Else
                    ' There shouldn't be any other general components settable
            End Select
        End If

    End Sub
    Public Sub TransientUpdate()
    End Sub
    Public Sub ClearConstraints()

        mvarNumConstraints = 0
        ' Bound 1 keeps slot 0 unused for the one-based list, with no names counted.
        ReDim mvarConstraintName(1)

    End Sub
    ''' <summary>
    ''' Resets this object to defaults for a new junction type and reports the type name, maximum
    ''' pipe count and starting special condition back through the ByRef arguments.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
        If EXE_Mode Then On Error Resume Next

        ' Just make sure we're out of GC defaults mode
        LoadFlag = False

        ' JctName, MaxNumPipes and SpcCond are outputs filled from this object's settings.
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = SpecCondEnum.SPECIAL_NONE
        GenCompType = 0
        LossType = LOSS_CONSTANT_K
        PressureType = ParameterData.PressureType
        PressureUnits = "None"
        FlowType = ParameterData.FlowType
        FlowUnits = "None"
        MaxGraphX = -1
        CurveFitType = 1
        NumCurveFitConsts = 5
        Dim ConstIndex As Integer
        ' The constant array gets five entries, indices 0 to 4, which later loaders and copies
        ' write into.
        ReDim mvarCurveFitConstant(NumCurveFitConsts - 1)
        For ConstIndex = 0 To NumCurveFitConsts - 1
            mvarCurveFitConstant(ConstIndex) = 0
        Next ConstIndex
        ' The area is set before the units change to "None", so the area setter converts 0 with
        ' the old units, which still yields 0 square feet.
        RestrictedArea = 0
        RestrictedAreaUnits = "None"
        LossValueUser = 0
        mvarBaseAreaType = 0
        mvarBaseAreaValue = 0
        mvarBaseAreaUnits = "None"
        mvarBaseAreaSqFt = 0
        ' A new four-group multiplier table; its unit factor is not recomputed here, so
        ' lossMultDiamUnitFactor keeps its current value until SetLossMultDiamUnitFactor runs.
        mvarLossMultipliers = New RawDataSet
        With mvarLossMultipliers
            Call .ResetNumYGroups(4)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
            .YUnits(3) = "None"
            .YUnits(4) = "None"
        End With

        mvarLossMultiplierValue = 1 ' Will be recalculated if needed
        mvarOptimizeFlag = OPT_NONE
        ClearConstraints()
        JctCostDBDesc = "NA"
        RefDensityType = GlobalDeclarations.refdensityEnum.NoCorrection
        RefDensityUserUnits = "None"

        JctHasPipeValues = False
        JctHasRestrictedArea = True
        JctHasConstraints = True
        JctHasEvents = False
        JctHasCostData = True
        JctSupportsSpecialCondition = True
        JctSupportsTransientData = False
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False
        JctDirectionalType = True
        NumTransientOutput = 0
        NumTransientDataTypes = 0
        ' Going through the property also sets -1 on the parent junction when one is attached.
        TransientSpecialCondition = -1 'constSpecConditionNoTransientOutput

    End Sub
    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
        ' Called when a temp model is saved as permanent.
        If Index > 0 And Index <= mvarNumConstraints Then
            ' Out-of-range indices are ignored.
            mvarConstraintName(Index) = NewName
        End If

    End Sub
    ''' <summary>
    ''' Writes the record that ParseJctTypeData reads back, with each field preceded by a comma, so
    ''' the result starts with a comma: for example ",0,1,..." for GenCompType 0 and loss type 1.
    ''' Numbers pass through CDecimalWrite, and names through RemoveFluidComma so an embedded comma
    ''' cannot split a field.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        ' Create data output for files
        Dim DataString As New System.Text.StringBuilder
        Dim ConstIndex As Integer

        If EXE_Mode Then On Error Resume Next

        DataString.Append("")
        ' Field order: component type, loss type, pressure type and units, flow type and units,
        ' graph limit, curve type, constant count and constants, CdA and units, K, base area type,
        ' value and units, multiplier table.
        DataString.Append("," & CDecimalWrite(ToSTR(GenCompType)))
        DataString.Append("," & CDecimalWrite(ToSTR(LossType)))
        DataString.Append("," & CDecimalWrite(ToSTR(PressureType)))
        DataString.Append("," & PressureUnits.Trim)
        DataString.Append("," & CDecimalWrite(ToSTR(FlowType)))
        DataString.Append("," & FlowUnits.Trim)
        DataString.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))
        DataString.Append("," & CDecimalWrite(ToSTR(CurveFitType)))

        DataString.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))

        For ConstIndex = 0 To NumCurveFitConsts - 1
            DataString.Append("," & CDecimalWrite(ToSTR(mvarCurveFitConstant(ConstIndex))))
        Next ConstIndex
        DataString.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        DataString.Append("," & RestrictedAreaUnits.Trim)
        DataString.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue)))

        'save base area type
        DataString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
        DataString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
        'save Units
        DataString.Append("," & mvarBaseAreaUnits.Trim)

        ' The multiplier table writes its own block, which ParseDataSetData consumes on reading.
        DataString.Append("," & mvarLossMultipliers.BuildDataSetData(True))

        ' Sizing level, constraints and cost library are left out of custom library data; the
        ' reader must use the same flag to stay in step.
        If CustomJctDataOnly Then
            ' Data below isn't saved in 'To Custom Library' file
        Else
            'save optimization variables
            DataString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            ' save number of constraints
            DataString.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
            ' save constraints
            For ConstIndex = 1 To mvarNumConstraints
                DataString.Append("," & CommonStrings.RemoveFluidComma(mvarConstraintName(ConstIndex), "", True))
            Next ConstIndex
            'save cost db description
            DataString.Append("," & CommonStrings.RemoveFluidComma(JctCostDBDesc, "", True))
        End If
        ' Reference density is written last, which lets the reader treat it as optional.
        DataString.Append("," & CDecimalWrite(ToSTR(CInt(RefDensityType))))
        DataString.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
        DataString.Append("," & RefDensityUserUnits.Trim)

        Return DataString.ToString()

    End Function
    ''' <summary>
    ''' Returns a string array of popup lines filled from index 1, with NumJctTypePopUpLines set to
    ''' the number filled; index 0 is unused and the array ends at index 15. TypeFlag 2 gives the
    ''' fuller listing: it adds the "None" special condition, the multiplier line, pipe-based base
    ''' area text and an unspecified CdA line.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon)
        If EXE_Mode Then On Error Resume Next

        Dim ConstFlag As String
        Dim ConstIndex As Integer
        Dim ConstMaxIndex As Integer
        Dim PopCount As Integer
        Dim LocalArray() As String
        Dim SepChar As String
        Dim TempStr1 As String
        Dim TempStr2 As String

        ' Same separator rule as FillJctTypeGrid, so constants never use the decimal symbol as
        ' their separator.
        If DecimalSymbol <> CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma) Then
            SepChar = CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)
        Else
            SepChar = CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.septypeColon)
        End If

        ConstFlag = "Unspecified"
        ConstMaxIndex = 15
        ReDim LocalArray(ConstMaxIndex)
        PopCount = 0
        ' A closed condition is listed for every TypeFlag; "None" is listed only when TypeFlag is
        ' 2.
        Select Case Parent.SpecialCondition
            Case SpecCondEnum.SPECIAL_NONE
                If TypeFlag = 2 Then
                    PopCount = PopCount + 1
                    LocalArray(PopCount) = "Special Condition: None"
                End If
            Case SpecCondEnum.SPECIAL_CLOSED
                PopCount = PopCount + 1
                LocalArray(PopCount) = "Special Condition: Closed"

        End Select

        Select Case LossType
            Case LOSS_CONSTANT_K
                ' A negative, unspecified K gives no line.
                If mvarUserLossValue >= 0 Then
                    PopCount = PopCount + 1
                    LocalArray(PopCount) = "K= " & ToSTR(mvarUserLossValue)
                End If

            Case LOSS_VARIABLE_K, LOSS_RESISTANCE_CURVE
                PopCount = PopCount + 1
                LocalArray(PopCount) = PopupCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(Me.GetPressureUnitFamily(), PressureUnits), GetCustomDisplayUnit(Me.GetFlowUnitFamily(), FlowUnits))

                PopCount = PopCount + 1
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If NumCurveFitConsts = 0 Then
                        LocalArray(PopCount) = "Constants= " & ConstFlag
                    Else
                        LocalArray(PopCount) = "Constants= " & ToSTR(CurveFitConstant(0))
                        For ConstIndex = 1 To NumCurveFitConsts - 1
                            LocalArray(PopCount) = LocalArray(PopCount) & SepChar & ToSTR(CurveFitConstant(ConstIndex))
                        Next ConstIndex
                    End If
                ElseIf CurveFitType = 2 Then
                    LocalArray(PopCount) = "Loss Data: X-Y Interpolated"
                End If

                ' The reference density line appears only for mass flow or delta-P curves, and the
                ' no-correction case is omitted when TypeFlag is 0.
                If FlowType = FLOW_MASS Or PressureType = PRESSURE_DELTA_P Then
                    Select Case RefDensityType
                        Case GlobalDeclarations.refdensityEnum.NoCorrection
                            If TypeFlag <> 0 Then
                                PopCount = PopCount + 1
                                LocalArray(PopCount) = "Reference Density= No Correction"
                            End If
                        Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                            PopCount = PopCount + 1
                            LocalArray(PopCount) = "Reference Density= Water @STP"
                        Case GlobalDeclarations.refdensityEnum.UserSpecified
                            PopCount = PopCount + 1
                            LocalArray(PopCount) = "Reference Density= " & RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(UNIT_FAMILY_DENSITY, RefDensityUserUnits)
                    End Select
                End If

        End Select

        If TypeFlag = 2 Then

            ' no loss multipliers if not a costing jct type
            If mvarLossMultipliers.NumDataPoints > 0 Then
                PopCount = PopCount + 1
                LocalArray(PopCount) = "Losses Change with Diameter"
            End If

        End If

        ' PopCount is advanced before the select; the pipe-based types can reach it only when
        ' TypeFlag is 2, and then they fill the line too.
        If mvarBaseAreaType = 2 Or _
            mvarBaseAreaType = 3 Or _
            TypeFlag = 2 Then
            PopCount = PopCount + 1
            ' Show base area/diameter in costing popup, even when not assigned
            Select Case BaseAreaType

                Case 2
                    LocalArray(PopCount) = "Base Area= " & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(UNIT_FAMILY_AREA, mvarBaseAreaUnits)

                Case 3
                    LocalArray(PopCount) = "Base Diameter= " & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, mvarBaseAreaUnits)

                Case 0
                    If TypeFlag = 2 Then
                        LocalArray(PopCount) = "Base Area= Upstream Pipe Area"
                    End If

                Case 1
                    If TypeFlag = 2 Then
                        LocalArray(PopCount) = "Base Area= Downstream Pipe Area"
                    End If

                Case 4
                    If TypeFlag = 2 Then
                        LocalArray(PopCount) = "Base Area= Upstream Pipe Area Reduced"
                    End If

                Case 5
                    If TypeFlag = 2 Then
                        LocalArray(PopCount) = "Base Area= Downstream Pipe Area Reduced"
                    End If


            End Select

        End If

        ' An unspecified CdA is shown only for TypeFlag 2.
        If UnitsExist(RestrictedAreaUnits) Then
            PopCount = PopCount + 1
            LocalArray(PopCount) = "CdA= " & ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(UNIT_FAMILY_AREA, RestrictedAreaUnits)
        ElseIf TypeFlag = 2 Then
            PopCount = PopCount + 1
            LocalArray(PopCount) = "CdA= " & ConstFlag ' show even if not assigned
        End If

        ' With automated sizing in use the popup lists the sizing level and constraint count;
        ' otherwise, if ShowFullCostInfo allows it, only whether cost is reported.
        If IsAutomatedSizingUsedAny() Then
            Select Case mvarOptimizeFlag
                Case OPT_SIZE, OPT_EVENT ' (OPT_EVENT should be initialized for gc default type to avoid this step)
                    PopCount = PopCount + 1
                    If mvarOptimizeFlag = OPT_EVENT Then LocalArray(PopCount) = "Sizing Level= Sized"
                    If mvarOptimizeFlag = OPT_SIZE Then LocalArray(PopCount) = "Sizing Level= Cost Used in Sizing"

                Case OPT_NO_SIZE
                    PopCount = PopCount + 1
                    LocalArray(PopCount) = "Sizing Level= Cost Report Only"

                Case Else
                    PopCount = PopCount + 1
                    LocalArray(PopCount) = "Sizing Level= None"
            End Select

            PopCount = PopCount + 1
            LocalArray(PopCount) = "# Design Requirements= " & ToSTR(mvarNumConstraints)

            ' With exactly one constraint its name is added in brackets, giving "# Design
            ' Requirements= 1 (name)".
            If NumConstraints = 1 Then
                LocalArray(PopCount) = LocalArray(PopCount) & " (" & mvarConstraintName(1) & ")"
            End If

        ElseIf ShowFullCostInfo() Then
            Select Case mvarOptimizeFlag
                Case OPT_NO_SIZE
                    PopCount = PopCount + 1
                    LocalArray(PopCount) = "Cost Report= Included"
                Case Else
                    PopCount = PopCount + 1
                    LocalArray(PopCount) = "Cost Report= Not Included"
            End Select
        End If

        ' Callers need this count because the returned array is longer than the filled part.
        NumJctTypePopUpLines = PopCount
        Return LocalArray

    End Function
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Integer = 0)
        If EXE_Mode Then On Error Resume Next

        ' Purpose: to copy Loss Multiplier data to new scenario when more than one hydraulic component selected

        Dim ConstIndex As Integer
        Dim SetLocalLoadFlg As Boolean

        SetLocalLoadFlg = LoadFlag
        LoadFlag = True

        ' Only a general component source is copied; for other junction types the loss type
        ' default and base area steps below still run.
        If OtherJct.JctType = JunctionTypeEnum.GENCOMP Then ' general component

            With OtherJct.JGenComp
                ' Level 6 copies just the curve definition and reference density and returns
                ' early, skipping the loss type default, base area and loss factor steps.
                If CopyLevel = 6 Then
                    PressureType = .PressureType
                    PressureUnits = .PressureUnits
                    FlowType = .FlowType
                    FlowUnits = .FlowUnits
                    MaxGraphX = .MaxGraphX
                    CurveFitType = .CurveFitType
                    NumCurveFitConsts = .NumCurveFitConsts
                    For ConstIndex = 0 To NumCurveFitConsts - 1
                        mvarCurveFitConstant(ConstIndex) = .CurveFitConstant(ConstIndex)
                    Next ConstIndex

                    RefDensityType = .RefDensityType
                    RefDensityUserValue = .RefDensityUserValue
                    RefDensityUserUnits = .RefDensityUserUnits
                    ' LoadFlag must be restored before this early exit, as at the normal end.
                    LoadFlag = SetLocalLoadFlg
                    Exit Sub
                End If

                ' Copies through the property setters so derived values such as square-foot CdA
                ' and the solver K follow the copied fields.
                GenCompType = .GenCompType
                LossType = .LossType
                PressureType = .PressureType
                PressureUnits = .PressureUnits
                FlowType = .FlowType
                FlowUnits = .FlowUnits
                MaxGraphX = .MaxGraphX
                CurveFitType = .CurveFitType
                NumCurveFitConsts = .NumCurveFitConsts
                For ConstIndex = 0 To NumCurveFitConsts - 1
                    mvarCurveFitConstant(ConstIndex) = .CurveFitConstant(ConstIndex)
                Next ConstIndex
                RefDensityType = .RefDensityType
                RefDensityUserValue = .RefDensityUserValue
                RefDensityUserUnits = .RefDensityUserUnits
                RestrictedArea = .RestrictedArea
                RestrictedAreaUnits = .RestrictedAreaUnits
                LossValueUser = .LossValueUser
                'get base area type
                BaseAreaType = .BaseAreaType
                BaseAreaValue = .BaseAreaValue
                'get Units
                BaseAreaUnits = .BaseAreaUnits

                ' Clearing before copying avoids merging tables, and the unit factor is recomputed
                ' for the copied units.
                ClearAllLossMultipliers()
                mvarLossMultipliers.CopyMeFrom(.LossMultipliers)
                SetLossMultDiamUnitFactor()

                'copy optimization data
                CopyOptimizationData(OtherJct.JGenComp)

            End With
        End If

        ' An undefined loss type becomes constant K with K = -1, which the property checks report
        ' as undefined.
        If LossType = 0 Then
            LossType = LOSS_CONSTANT_K
            LossValueUser = -1
        End If

        ' CalcBaseArea calls UpdateLossFactor only when the area changes, so the explicit call
        ' below refreshes the multipliers for a newly copied table even when the area stays the
        ' same.
        LoadFlag = False
        CalcBaseArea()

        If ParentJctIndex > 0 Then
            Call UpdateLossFactor()
        End If
        LoadFlag = SetLocalLoadFlg

    End Sub

    Public Sub CopyOptimizationData(ByRef OtherGenComp As GeneralComponent)
        If EXE_Mode Then On Error Resume Next

        Dim LocalNumConstraints As Integer
        Dim ConstIndex As Integer
        Dim LocalName As String

        With OtherGenComp
            ' The existing constraint list is replaced, not merged, and the sizing level is copied
            ' along with it.
            ClearConstraints()
            mvarOptimizeFlag = .OptimizeFlag
            LocalNumConstraints = .NumConstraints
            For ConstIndex = 1 To LocalNumConstraints
                LocalName = .ConstraintName(ConstIndex)
                AddConstraint(LocalName)
            Next ConstIndex
        End With
    End Sub

    ''' <summary>
    ''' Checks the two pipe links and appends a "Pipe Connections" entry to the property definition
    ''' list with the result, so the list must have been reset through GetPropertyDefinedString
    ''' first.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean

        Dim RetVal As Boolean
        RetVal = True

        ' the pipe links to the junction must exist
        If Parent.NumberOfPipes <> 2 Then
            ' Exactly two pipes must be attached.
            RetVal = False ' Significant Error
        End If

        ' Both connections must be either entering or leaving the
        ' Junction.
        If Math.Sign(Parent.PipeNumber(1)) + Math.Sign(Parent.PipeNumber(2)) <> 0 Then
            ' The signs of the two pipe numbers must cancel: +5 and -7 give 1 + (-1) = 0 and pass,
            ' while +5 and +7 give 2 and fail.
            RetVal = False ' Significant Error
        End If

        ' A zero first pipe fails even though the sign test alone would pass when both are zero.
        If Parent.PipeNumber(1) = 0 Then
            RetVal = False ' Significant Error
        End If

        ' Keeps NumJctTypePipes equal to the parent's current pipe count.
        If NumJctTypePipes <> Parent.NumberOfPipes Then
            NumJctTypePipes = Parent.NumberOfPipes
        End If

        ' build propertydefined string for layer
        mvarNumPropDefs = mvarNumPropDefs + 1
        ' The entry is filled before its status is known; the status is set just below from
        ' RetVal.
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If RetVal Then
            mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyDefined
        Else
            mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyNotDefined
        End If

        Return RetVal

    End Function

    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean

        Dim ReturnValue As Boolean
        Dim TempBool As Boolean
        Dim DataSetIndex As Integer
        Dim ConstIndex As Integer
        ReturnValue = True

        ' build propertydefined string for layer
        mvarNumPropDefs = mvarNumPropDefs + 1
        ' The "Loss Value" entry is appended on every call, and its status is set only for the
        ' three known loss types.
        mvarPropDefString(mvarNumPropDefs) = "Loss Value"

        Select Case LossType
            Case LOSS_CONSTANT_K
                ' see if K factor is specified
                If mvarUserLossValue < 0 Then
                    ' A negative K fails; 0 is accepted as defined.
                    ReturnValue = False ' define failure mode
                    mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyNotDefined
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyDefined
                End If

            Case LOSS_VARIABLE_K, LOSS_RESISTANCE_CURVE
                ' see if data set exists and has at least 2 data points
                TempBool = False

                ' XY curves need the parent's raw data set with at least two points; polynomial
                ' curves need at least one nonzero constant, so all-zero constants fail.
                If CurveFitType = 2 Then
                    DataSetIndex = RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
                    If DataSetIndex > 0 Then
                        If RawDataManager(DataSetIndex).NumDataPoints > 1 Then
                            TempBool = True
                        End If
                    End If
                Else
                    For ConstIndex = 0 To NumCurveFitConsts - 1
                        If mvarCurveFitConstant(ConstIndex) <> 0 Then
                            TempBool = True
                            Exit For
                        End If

                    Next ConstIndex
                End If

                If Not TempBool Then
                    ReturnValue = False
                    mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyNotDefined
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyDefined
                End If
        End Select

        'pressure based characteristics must have reference density specified (if not open)
        If LossType = LOSS_RESISTANCE_CURVE Then

            ' build propertydefined string for layer
            mvarNumPropDefs = mvarNumPropDefs + 1
            ' Only resistance curves add a reference density entry; a user density needs a
            ' positive value and recognised units.
            mvarPropDefString(mvarNumPropDefs) = "Reference Density"
            Select Case RefDensityType
                Case GlobalDeclarations.refdensityEnum.NoCorrection
                    mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyDefined
                Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                    mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyDefined
                Case GlobalDeclarations.refdensityEnum.UserSpecified
                    If RefDensityUserValue <= 0 Or Not UnitsExist(RefDensityUserUnits) Then
                        ReturnValue = False
                        mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyNotDefined
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyDefined
                    End If
            End Select
        End If

        ' Base area is checked only for user area or diameter, which need a positive value and
        ' recognised units; pipe-based types add no entry.
        If mvarBaseAreaType = 2 Or mvarBaseAreaType = 3 Then
            'user specified base diameter or area
            ' build propertydefined string for layer
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Base Area"
            If mvarBaseAreaValue <= 0 Or Not UnitsExist(mvarBaseAreaUnits) Then
                'base area must be set
                ReturnValue = False
                mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = propertyStatusEnum.propertyDefined

            End If

        End If

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Walks a scenario string and its parent string field by field in the layout BuildJctTypeData
    ''' writes, comparing each pair with CompareDataString and collecting the output in RetStr.
    ''' Slots 1 to 9 are the fixed header, the constants are a variable block, 11 to 16 cover CdA, K
    ''' and base area, 17 the multiplier table, 18 to 21 sizing and constraints, and 22 to 24
    ''' reference density.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As GlobalDeclarations.datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String

        If EXE_Mode Then On Error Resume Next

        Dim TempStr1 As String
        Dim TempStr2 As String
        Dim TempPD1 As Integer
        Dim TempPD2 As Integer
        Dim TempErrFlag As Integer
        Dim TempParentErrFlag As Integer
        Dim TempJctDataSource As GlobalDeclarations.datasourceEnum
        Dim VarDataID As Integer
        Dim TempInt As Integer 'general variable (references only)
        Dim ListCount As Integer
        Dim CheckDefaults As Boolean
        Dim ChildPresentFlag As Boolean
        Dim RetStr As String = ""

        ' Without a scenario application number both version numbers are taken as this type's
        ' version, JctTypeVerNum.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        ChildPresentFlag = False
        For ListCount = 1 To 5 + 4
            GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
            GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)

            ' The ninth field is the constant count; SetCounterFieldInfo prepares TempInt for the
            ' constants block, and when ChildPresentFlag was set it is forced to "0" with no
            ' error.
            If ListCount = 5 + 4 Then
                CommonStrings.SetCounterFieldInfo(ActionType, 1, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, TempStr1, TempStr2, TempErrFlag, TempInt, 0)
                If ChildPresentFlag Then
                    TempErrFlag = 0
                    TempStr1 = "0"
                End If

                ' Default fields are interpreted for first version
            ElseIf ListCount = 3 Then
                If Not String.IsNullOrEmpty(TempStr1) Then
                    If CInteger(TempStr1, False) = 0 Then
                        ' A zero third field for application number 6 at data version 0 is
                        ' rewritten as 1; any other zero there sets ChildPresentFlag, which forces
                        ' the count field to zero.
                        If ScenarioAppNum = 6 And ScenarioDataVer = 0 Then
                            TempStr1 = ToSTR(1)
                        Else
                            ChildPresentFlag = True
                        End If
                    End If
                ElseIf Not String.IsNullOrEmpty(TempStr2) Then
                    If CInteger(TempStr2, False) = 0 Then
                        ChildPresentFlag = True
                    End If
                End If
            Else
                TempInt = 0
            End If

            ' TempJctDataSource reports where the compared value came from, and for action 4
            ' scenario-sourced slots are recorded through SetDataOrigin.
            CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, TempInt)
            If ActionType = 4 And TempJctDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(ListCount, ScenarioName)
            End If
        Next ListCount
        VarDataID = 2010
        CommonStrings.CompareVariableDataString(ActionType, 1, VarDataID, 1, RetStr, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, TempInt, ChildPresentFlag, -999)

        ' Six fields, matching CdA, CdA units, K, base area type, value and units in the writer's
        ' order.
        For ListCount = 11 To 16
            GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
            GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)
            CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, 0)
            If ActionType = 4 And TempJctDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(ListCount, ScenarioName)
            End If
        Next ListCount

        ' Slot 17 is the multiplier table, whose block ScenarioMgr compares with its own routine.
        VarDataID = 17
        TempStr1 = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, TempJctDataSource, JctTypeDataSource, ScenarioName)
        RetStr = RetStr & TempStr1
        If ActionType = 4 And TempJctDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
            Call SetDataOrigin(VarDataID, ScenarioName)
        End If

        ' Action 3 skips the sizing level, constraint count, constraint names and cost library, so
        ' strings for that action must not contain them.
        If ActionType <> 3 Then
            For ListCount = 18 To 19
                GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)

                If ListCount = 19 Then
                    CommonStrings.SetCounterFieldInfo(ActionType, 1, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, TempStr1, TempStr2, TempErrFlag, TempInt, 0)
                Else
                    TempInt = 0
                End If

                CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, TempInt)
                If ActionType = 4 And TempJctDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    Call SetDataOrigin(ListCount, ScenarioName)
                End If
            Next ListCount
            ' The constraint names form a variable block whose length comes from the count handled
            ' at slot 19.
            VarDataID = 2020
            CommonStrings.CompareVariableDataString(ActionType, 1, VarDataID, 1, RetStr, TempPD1, IPos, ScenarioString, TempPD2, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, TempInt, False, -999)
            For ListCount = 21 To 21
                GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
                GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)
                CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, 0)
                If ActionType = 4 And TempJctDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    Call SetDataOrigin(ListCount, ScenarioName)
                End If
            Next ListCount
        End If

        ' Reference density fields are compared for every action.
        For ListCount = 22 To 24
            GetStringData(ScenarioString, IPos, SepType, TempStr1, TempErrFlag, True)
            GetStringData(ParentString, ParentPos, SepType, TempStr2, TempParentErrFlag, True)
            CommonStrings.CompareDataString(ActionType, RetStr, TempStr1, TempStr2, TempJctDataSource, JctTypeDataSource, TempErrFlag, TempParentErrFlag, 0)
            If ActionType = 4 And TempJctDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(ListCount, ScenarioName)
            End If
        Next ListCount

        Return RetStr

    End Function

    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error Resume Next
        Exit Sub

    End Sub

    Private Sub Class_Initialize_Renamed()
        ' Fixed traits of this type; the version number 8 is what BuildJctTypeScenarioData falls
        ' back to.
        JctTypeName = JunctionTypeText(20)
        mvarMaxNumPipes = 2
        mvarNumMDParameters = 0
        JctTypeVerNum = 8

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        If EXE_Mode Then On Error Resume Next

        ' Model Data params added by Arrow, no matter what
        '''''''''''''''''''''''''''''''' Do not renumerate without debugging default operations for all cases !!!
        Dim ArrowDefaults As Integer
        Dim Counter As Integer
        ' Five fixed parameter IDs are always inserted between the caller's leading and trailing
        ' entries.
        ArrowDefaults = 5

        ' Set up Loss Component variables
        mvarNumMDParameters = NumBefore + ArrowDefaults + NumAfter
        ' Example: NumBefore 2 and NumAfter 1 give 8 slots: slots 1 and 2 from CommonArray, slots
        ' 3 to 7 the IDs 101 to 105, slot 8 from CommonArray(3).
        ReDim mvarMDParameters(mvarNumMDParameters)
        For Counter = 1 To NumBefore
            mvarMDParameters(Counter) = CommonArray(Counter)
        Next

        ' Each ID lands at NumBefore plus its value minus 100, so 101 goes to slot NumBefore + 1
        ' and 105 to NumBefore + 5.
        mvarMDParameters(NumBefore + 101 - 100) = jctgencomplistItems.jctgencomplistSpecialCondition
        mvarMDParameters(NumBefore + 102 - 100) = jctgencomplistItems.jctgencomplistLossType
        mvarMDParameters(NumBefore + 103 - 100) = jctgencomplistItems.jctgencomplistLossValue
        mvarMDParameters(NumBefore + 104 - 100) = jctgencomplistItems.jctgencomplistCurveParams
        mvarMDParameters(NumBefore + 105 - 100) = jctgencomplistItems.jctgencomplistLossConstants

        ' CommonArray is read on past NumBefore, so it must hold NumBefore + NumAfter entries from
        ' index 1.
        For Counter = 1 To NumAfter
            mvarMDParameters(NumBefore + ArrowDefaults + Counter) = CommonArray(NumBefore + Counter)
        Next

    End Sub
    Public Sub ClearAllJctTypeMDParams()
        ' Called when Jct Type setup
        If EXE_Mode Then On Error Resume Next

        ' Bound 1 keeps slot 0 unused with an empty list.
        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)
    End Sub

    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer

        Select Case OldI4Param
            Case jctgencomplistItems.jctgencomplistCdA
                ' ID 106 is mapped to 107, the current value of the base area item; other IDs pass
                ' through unchanged.
                Return jctgencomplistItems.jctgencomplistCdA + 1
            Case Else

        End Select
        Return OldI4Param

    End Function

    Private Sub Class_Terminate_Renamed()

        ' Drops the model data snapshot and releases the multiplier table.
        mvarMDStore = Nothing
        ClearAllLossMultipliers(True)

    End Sub

    Public Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)
        ' The Integer argument is converted to Boolean, so any nonzero value sets LoadFlag to
        ' True.
        LoadFlag = LoadFlagValue
    End Sub

    Public ReadOnly Property CdAMultiplier() As Single
        Get
            ' Same rule as LossMultiplierValue: the stored CdA multiplier counts only with
            ' automated sizing and a positive value, otherwise 1.
            Return CSng(If(IsAutomatedSizingUsedAny(), If(mvarCdAMultiplierValue > 0, mvarCdAMultiplierValue, 1), 1))
        End Get
    End Property

    Public ReadOnly Property SpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
        Get
            ' Built on first use and then reused, so callers share the same dictionary.
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NONE, "None")
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_CLOSED, "Closed")
            End If

            Return mvarSpecialConditionOptions
        End Get
    End Property

    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        Dim Message As String
        Dim UnitsChanged As Boolean

        Dim RetVal As Boolean

        RetVal = True
        Return RetVal
    End Function
End Class
