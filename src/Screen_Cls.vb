Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Friend Class Screen_Cls

    ' Declarations for the Junction Screen Junction Type class

    Public ScreenType As Integer
    ''' <summary>
    ''' Loss model code 0 to 3, normally written through the LossType property so that values of 2
    ''' and above switch ScreenType to 4. Loaders replace 0 with constant K (1). Codes 2 and 3 are
    ''' curve models, and ParseJctTypeData turns 2 into 1.
    ''' </summary>
    Private mvarLossType As Integer
    ''' <summary>
    ''' A value of 1 selects the pressure unit family and the "Pressure Loss" label; any other value
    ''' uses the "Head Loss" family. A parsed value of 0 triggers the curve reset at the end of
    ''' ParseJctTypeData.
    ''' </summary>
    Public PressureType As Integer
    Public PressureUnits As String
    ''' <summary>
    ''' Values 0 to 3 pick the curve's independent variable: the grids label them volumetric flow,
    ''' mass flow, velocity and Reynolds number. GetFlowUnitFamily maps the first three to unit
    ''' families.
    ''' </summary>
    Public FlowType As Integer
    Public FlowUnits As String
    Public MaxGraphX As Single 'max value of user-specified independent variable
    ''' <summary>
    ''' A value of 1 or -2 means the curve is given by the polynomial constants. A value of 2 means
    ''' X-Y points held in the raw data set named by the parent junction's RawDataFileName.
    ''' </summary>
    Public CurveFitType As Integer
    ''' <summary>
    ''' Count of valid entries in mvarCurveFitConstant; CurveFitConstant ignores indexes at or above
    ''' it. InitializeJctType sizes the array to five entries, and the loaders write this many
    ''' entries into it without resizing it.
    ''' </summary>
    Public NumCurveFitConsts As Integer
    Private mvarCurveFitConstant() As Single 'the constants to be fitted to the curve
    ''' <summary>
    ''' Restricted (CdA) area in mvarRestrictedAreaUnits. The RestrictedArea and RestrictedAreaUnits
    ''' setters keep RestrictedAreaSqFt in step whenever the units are valid.
    ''' </summary>
    Private mvarRestrictedArea As Single
    Private mvarRestrictedAreaUnits As String
    ''' <summary>
    ''' User-entered screen flow area in mvarFlowAreaUnits. Its setters convert it into
    ''' ScreenFlowAreaSqFt, which UpdateLossFactor divides by the pipe areas.
    ''' </summary>
    Private mvarFlowArea As Single
    Private mvarFlowAreaUnits As String
    Public R_D As Single 'the ratio of round edge radius to the hole diameter
    ''' <summary>
    ''' User K factor. For calculated screen types UpdateLossFactor overwrites it in input mode. The
    ''' LossValueUser setter also copies it into the solver K, while direct writes to this field do
    ''' not.
    ''' </summary>
    Public mvarUserLossValue As Single
    ''' <summary>
    ''' Base area source: 0 upstream pipe, 1 downstream pipe, 2 an area value, 3 a diameter value,
    ''' and 4 and 5 the reduced areas of the upstream and downstream pipes. For 4 and 5,
    ''' UpdateLossFactor also asks the pipes for reduced areas.
    ''' </summary>
    Private mvarBaseAreaType As Integer
    Private mvarBaseAreaValue As Single
    Private mvarBaseAreaUnits As String
    ''' <summary>
    ''' Table keyed by diameter in its XUnits. AddLossMultiplier_Arrow fills Y group 1 with loss
    ''' multipliers, group 2 with actual losses, group 3 with CdA multipliers and group 4 with
    ''' actual CdA values; the lookups interpolate groups 1 and 3.
    ''' </summary>
    Private mvarLossMultipliers As RawDataSet
    ''' <summary>
    ''' Sizing level. The display code names 2 as cost report only, 3 as cost in sizing and 5 as
    ''' sized. ChangeJctSpecificParams refuses any change while it is -1.
    ''' </summary>
    Private mvarOptimizeFlag As Integer
    Private mvarNumConstraints As Integer
    ''' <summary>
    ''' Design requirement names, used 1-based up to mvarNumConstraints; slot 0 is not part of the
    ''' list.
    ''' </summary>
    Private mvarConstraintName() As String
    Public JctCostDBDesc As String
    Public RefDensityType As refdensityEnum 'Type of reference density
    Public RefDensityUserValue As Single
    Public RefDensityUserUnits As String
    ''' <summary>
    ''' Count of selected model data parameters. mvarMDParameters holds their ids 1-based up to this
    ''' count.
    ''' </summary>
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    ''' <summary>
    ''' Snapshot of the selected parameter ids, taken by MakeTempJctTypeMDSettings and replayed by
    ''' ResetJctTypeMDToTempSettings.
    ''' </summary>
    Private mvarMDStore As DynamicArray
    ''' <summary>
    ''' Base area in ft². CalcBaseArea stores -1 when it cannot work out a value, and
    ''' UpdateLossFactor does nothing unless it is positive.
    ''' </summary>
    Private mvarBaseAreaSqFt As Single
    ''' <summary>
    ''' K used by the solver. It is taken from the user K by the LossValueUser setter, recomputed by
    ''' UpdateLossFactor in solver modes, or written directly by TransferXTSAndGSCValuesToSolver.
    ''' </summary>
    Private mvarSolverLossValue As Single
    ''' <summary>
    ''' Restricted area in ft². UpdateLossFactor multiplies it by the CdA multiplier and passes the
    ''' product to the parent's CdASolverSet.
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
    Public JctDirectionalType As Boolean
    Private mvarTransientSpecialCondition As Integer
    Public JctSupportsReferencePressure As Boolean
    ''' <summary>
    ''' Index of the owning junction in JctObj; 0 means the screen is not attached. UpdateLossFactor
    ''' and CalcBaseArea use its absolute value, while the other methods test for a positive value.
    ''' </summary>
    Public ParentJctIndex As Integer
    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer
    Public NumJctTypePopUpLines As Integer
    Public JctSupportsTransientDataInOutfile As Boolean
    ''' <summary>
    ''' Values saved by TransferSolverValuesToUser before it overwrites the user values, so that a
    ''' later call with ResetFlag can put them back.
    ''' </summary>
    Private mvarStoredLossValueUser As Single
    Private mvarStoredFlowArea As Single
    Private mvarStoredRestrictedArea As Single
    ''' <summary>
    ''' Solver flow area in ft², seeded from ScreenFlowAreaSqFt by SetupInitialSolverData.
    ''' </summary>
    Private mvarFlowAreaSolver As Single
    ''' <summary>
    ''' Property-definition list built by the validation methods and read back by
    ''' GetPropertyDefinedString. Entries are 1-based, with status 1 for defined and 0 for
    ''' undefined.
    ''' </summary>
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer
    ''' <summary>
    ''' Scenario name that last supplied each group of fields, at the entries SetDataOrigin maps
    ''' slots to. New sizes it to indexes 0 through 14.
    ''' </summary>
    Private mvarDataOrigin() As String
    Private mvarDataOriginDisplay() As String
    Public SteadyCV As Single
    ''' <summary>
    ''' Screen flow area in ft², 0 when the flow area units are missing. The FlowAreaSolver setter
    ''' replaces it with solver values.
    ''' </summary>
    Private ScreenFlowAreaSqFt As Single
    ''' <summary>
    ''' Factor that converts a diameter in feet into the multiplier table's X units; it is 1 when
    ''' the table has no units.
    ''' </summary>
    Private lossMultDiamUnitFactor As Single
    ''' <summary>
    ''' Multipliers from the last UpdateLossFactor lookup. The loss multiplier goes back to 1
    ''' whenever the table is cleared, and both are read through properties that return 1 unless
    ''' automated sizing is in use.
    ''' </summary>
    Private mvarLossMultiplierValue As Single
    Private mvarCdAMultiplierValue As Single
    ''' <summary>
    ''' True while a batch of fields is loaded, and CalcBaseArea returns at once while it is set.
    ''' Loaders set it, assign fields in any order, then clear it to compute the base area once
    ''' before restoring the caller's value.
    ''' </summary>
    Private LoadFlag As Boolean

    '---------------------------------------------------------------------------------------
    ' Procedure : CopyJctTypeDataFromGrid
    ' Purpose   : copy just the junction type data from the EditGrid
    '             into the junction type record
    '---------------------------------------------------------------------------------------
    '
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1FlexGridClassic) As Boolean
        ' Copies from the source junction's screen only those groups of fields whose rows are
        ' checked in the edit grid. FillJctTypeGrid tags each row with a jctscreenlistItems id in
        ' RowData, and each id selects one group. After the loop the base area and loss factor are
        ' recomputed once. In EXE_Mode a failing statement is skipped and the next one runs, so an
        ' error leaves partly copied data instead of raising.
        If EXE_Mode Then On Error Resume Next

        Dim CurRow As Integer
        Dim RowData As Object
        Dim PointNum As Integer
        Dim OldLoadFlag As Boolean
        Dim ErrFlag As Boolean
        Dim CopyJctScreenMe As Screen_Cls
        Dim SourceDataSet As RawDataSet
        Dim iRefRawData As Integer

        ' With LoadFlag set, the base area setters below do not recompute on each assignment. The
        ' caller's value is put back at the end.
        OldLoadFlag = LoadFlag
        LoadFlag = True

        ErrFlag = False

        CopyJctScreenMe = SourceJct.JScreen

        'MUST LOAD DATA IN CORRECT ORDER HERE!

        For CurRow = 0 To GEGrid.Rows - 1
            ' Only rows checked in column 1 are copied; unchecked groups keep this screen's
            ' current values.
            If GEGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, CurRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                RowData = GEGrid.RowData(CurRow)
                Select Case RowData
                    ' The loss model, loss value, constants and reference density rows all copy
                    ' the whole loss group, so checking any one of them brings the others along.
                    Case jctscreenlistItems.jctscreenlistLossType, jctscreenlistItems.jctscreenlistLossValue, jctscreenlistItems.jctscreenlistLossConstants, jctscreenlistItems.jctscreenlistRefDensity
                        With CopyJctScreenMe
                            ' The LossType setter switches ScreenType to 4 for curve models.
                            ' FillJctTypeGrid adds the screen type row before the loss rows, so
                            ' when both are checked a curve loss model still turns the copied
                            ' screen type into 4.
                            LossType = .LossType
                            PressureType = .PressureType
                            FlowType = .FlowType
                            PressureUnits = .PressureUnits
                            FlowUnits = .FlowUnits
                            MaxGraphX = .MaxGraphX
                            CurveFitType = .CurveFitType
                            NumCurveFitConsts = .NumCurveFitConsts
                            ' Constants are written into the array directly for the count just
                            ' copied; the array must already hold that many entries.
                            For PointNum = 0 To NumCurveFitConsts - 1
                                mvarCurveFitConstant(PointNum) = .CurveFitConstant(PointNum)
                            Next PointNum
                            LossValueUser = .LossValueUser
                            ' Reference density is kept only for the resistance curve model (3).
                            ' Every other model is reset to no correction, so a stale user value
                            ' is not carried along.
                            Select Case LossType
                                Case 3
                                    RefDensityType = .RefDensityType
                                    RefDensityUserValue = .RefDensityUserValue
                                    RefDensityUserUnits = .RefDensityUserUnits
                                Case Else
                                    RefDensityType = refdensityEnum.NoCorrection
                                    RefDensityUserUnits = "None"
                            End Select

                            ' When the source uses a different raw data file, the parent's
                            ' reference in RawDataManager for the current scenario is moved. The
                            ' old reference is removed, the new name is stored, and a reference to
                            ' it is added.
                            With JctObj(ParentJctIndex)
                                If .RawDataFileName <> SourceJct.RawDataFileName Then
                                    'we need to update raw data reference information
                                    'first, remove the existing raw data reference
                                    If EmptyString(.RawDataFileName) = False Then
                                        Call RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
                                    End If
                                    'update the raw data filename to the new source
                                    .RawDataFileName = SourceJct.RawDataFileName
                                    If EmptyString(.RawDataFileName) = False Then
                                        iRefRawData = RawDataManager.AddRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber, 1)
                                        If iRefRawData = 0 Then
                                            'no raw data set was added; set to default for none specified
                                            .RawDataFileName = "None"
                                        End If
                                    End If
                                End If
                            End With ' JctObj(ParentJctIndex)
                        End With

                    ' Screen type and r/D are copied as a pair.
                    Case jctscreenlistItems.jctscreenlistScreenType, jctscreenlistItems.jctscreenlistR_D
                        With CopyJctScreenMe
                            ScreenType = .ScreenType
                            R_D = .R_D
                            ' A calculated screen type (0 to 3) forces the constant K model;
                            ' UpdateLossFactor then computes K for these types.
                            If ScreenType <= 3 Then mvarLossType = 1
                        End With

                    Case jctscreenlistItems.jctscreenlistFlowArea
                        With CopyJctScreenMe
                            ' Each of these setters reconverts ScreenFlowAreaSqFt. A change there
                            ' already triggers a solver-mode loss update before the final
                            ' recompute.
                            FlowArea = .FlowArea
                            FlowAreaUnits = .FlowAreaUnits
                        End With

                    Case jctscreenlistItems.jctscreenlistCdA
                        With CopyJctScreenMe
                            ' Through the setters, so RestrictedAreaSqFt is recalculated; the
                            ' units are trimmed before they are stored.
                            RestrictedArea = .RestrictedArea
                            RestrictedAreaUnits = .RestrictedAreaUnits.Trim
                        End With

                    Case jctscreenlistItems.jctscreenlistBaseArea
                        With CopyJctScreenMe
                            ' These setters call CalcBaseArea, which returns at once while
                            ' LoadFlag is set; the base area is computed after the loop.
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits
                        End With

                    Case jctscreenlistItems.jctscreenlistLossMultipliers
                        'clear out the old multipliers
                        ClearAllLossMultipliers(False)
                        With CopyJctScreenMe
                            SourceDataSet = CopyJctScreenMe.LossMultipliers
                            ' The old table has just been emptied and reset to four Y groups.
                            ' CopyMeFrom is then called on this screen's existing
                            ' mvarLossMultipliers object with the source table.
                            mvarLossMultipliers.CopyMeFrom(SourceDataSet)
                            ' Assigning the source table back to the source's property runs the
                            ' source's setter, which recomputes the source's diameter unit factor.
                            CopyJctScreenMe.LossMultipliers = SourceDataSet
                            ' The unit factor is refreshed after the copy because the X units may
                            ' have changed with the new table.
                            Call SetLossMultDiamUnitFactor()
                        End With

                    Case jctscreenlistItems.jctscreenlistOptFlag
                        With CopyJctScreenMe
                            OptimizeFlag = .OptimizeFlag
                        End With

                End Select
            End If
        Next CurRow
        CopyJctScreenMe = Nothing

        ' A loss type of 0 is not kept. It becomes constant K with a user K of -1, which
        ' JctPropertiesOK marks undefined and the pop-up leaves out.
        If LossType = 0 Then
            LossType = 1
            LossValueUser = -1
        End If

        ' LoadFlag is cleared before the two recomputations, or CalcBaseArea would return without
        ' computing. UpdateLossFactor then runs in input mode to refresh the user K.
        LoadFlag = False
        Call CalcBaseArea()
        Call UpdateLossFactor()
        LoadFlag = OldLoadFlag
        CopyJctTypeDataFromGrid = ErrFlag
    End Function

    ''' <summary>
    ''' Maps FlowType 0, 1 and 2 to the unit family codes passed to GetCustomDisplayUnit for the
    ''' curve's flow units. Any other FlowType, such as 3, leaves the result at 0.
    ''' </summary>
    Private Function GetFlowUnitFamily() As Integer
        If FlowType = 0 Then
            GetFlowUnitFamily = 4
        ElseIf FlowType = 1 Then
            GetFlowUnitFamily = 5
        ElseIf FlowType = 2 Then
            GetFlowUnitFamily = 3
        End If
    End Function

    ''' <summary>
    ''' Maps PressureType 1 to one unit family and all other values to 0. These are the same pair of
    ''' families that FillJctTypeMDGrid uses for pressure loss and head loss.
    ''' </summary>
    Private Function GetPressureUnitFamily() As Integer

        If PressureType = 1 Then
            GetPressureUnitFamily = 6
        Else
            GetPressureUnitFamily = 0
        End If
    End Function

    Public Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon) As Object
        ' Adds the screen's rows to the junction edit grid. It adds a "Loss Model" section, the
        ' screen rows each tagged with a jctscreenlistItems id, an "Optional" section filled by
        ' the parent junction, and a cost section when full cost information is shown.
        If EXE_Mode Then On Error Resume Next

        Dim NoneString As String
        Dim sepTypeString As String
        Dim ListString As String
        Dim PointNumber As Integer
        Dim bRetCode As Boolean

        ' Constants are separated by a comma, or by a colon when the comma is the decimal symbol.
        ' This keeps a list such as 1,5 and 2,0 readable.
        If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            sepTypeString = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            sepTypeString = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If
        NoneString = "Unspecified"

        bRetCode = AddCheckBoxGridHeaderSection(GEGrid, "Loss Model", 0, 0, False, False)

        Select Case ScreenType

            Case 0
                bRetCode = AddCheckBoxGridRow(GEGrid, "Screen Type", "Perforated Plate (Sharp-Edged)", 0, jctscreenlistItems.jctscreenlistScreenType, "", False, "")

            Case 1
                bRetCode = AddCheckBoxGridRow(GEGrid, "Screen Type", "Perforated Plate (Round-Edged)", 0, jctscreenlistItems.jctscreenlistScreenType, "", False, "")
                ' The r/D row appears only for round-edged plates with a positive ratio;
                ' InitializeJctType starts it at -1.
                If R_D > 0 Then
                    bRetCode = AddCheckBoxGridRow(GEGrid, "r/D", ToSTR(R_D), 0, jctscreenlistItems.jctscreenlistR_D, "", False, "")
                End If

            Case 2
                bRetCode = AddCheckBoxGridRow(GEGrid, "Screen Type", "Circular Wire Screen", 0, jctscreenlistItems.jctscreenlistScreenType, "", False, "")

            Case 3
                bRetCode = AddCheckBoxGridRow(GEGrid, "Screen Type", "Silk Thread Screen", 0, jctscreenlistItems.jctscreenlistScreenType, "", False, "")

            Case 4
                bRetCode = AddCheckBoxGridRow(GEGrid, "Screen Type", "User Specified", 0, jctscreenlistItems.jctscreenlistScreenType, "", False, "")
        End Select

        Select Case LossType

            ' For constant K, only the user-specified screen shows a K row; calculated types get K
            ' from UpdateLossFactor.
            Case 1
                If ScreenType = 4 Then
                    bRetCode = AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "K = " & ToSTR(mvarUserLossValue), 0, jctscreenlistItems.jctscreenlistLossType, "", False, "")
                End If

            Case 2, 3
                ' GEGridCommonString formats the loss type with the pressure and flow choices,
                ' using the display units of both families.
                ListString = GEGridCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits), False)
                bRetCode = AddCheckBoxGridRow(GEGrid, "Variable Loss Type", ListString, 0, jctscreenlistItems.jctscreenlistLossType, "", False, "")
                ' Polynomial curves (CurveFitType 1 or -2) list their constants, and X-Y curves
                ' (2) show a fixed label. Any other curve type adds no constants row.
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If NumCurveFitConsts = 0 Then
                        bRetCode = AddCheckBoxGridRow(GEGrid, "Constants", NoneString, 0, jctscreenlistItems.jctscreenlistLossConstants, "", False, "")
                    Else
                        ListString = ToSTR(CurveFitConstant(0))
                        For PointNumber = 1 To NumCurveFitConsts - 1
                            ListString = ListString & sepTypeString & ToSTR(CurveFitConstant(PointNumber))
                        Next PointNumber
                        bRetCode = AddCheckBoxGridRow(GEGrid, "Constants", ListString, 0, jctscreenlistItems.jctscreenlistLossConstants, "", False, "")
                    End If 'If NumCurveFitConsts = 0 Then
                Else
                    If CurveFitType = 2 Then
                        bRetCode = AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, jctscreenlistItems.jctscreenlistLossConstants, "", False, "")
                    End If
                End If

                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        bRetCode = AddCheckBoxGridRow(GEGrid, "Reference Density", "No Correction", 0, jctscreenlistItems.jctscreenlistRefDensity, "", False, "")
                    Case refdensityEnum.WaterAtSTP
                        bRetCode = AddCheckBoxGridRow(GEGrid, "Reference Density", "Water @STP", 0, jctscreenlistItems.jctscreenlistRefDensity, "", False, "")
                    Case refdensityEnum.UserSpecified
                        bRetCode = AddCheckBoxGridRow(GEGrid, "Reference Density", "User Specified (" & RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(8, RefDensityUserUnits) & ")", 0, jctscreenlistItems.jctscreenlistRefDensity, "", False, "")
                End Select
        End Select

        ' The multiplier row appears only when the table holds at least one data point.
        If mvarLossMultipliers.NumDataPoints > 0 Then
            bRetCode = AddCheckBoxGridRow(GEGrid, "Loss Multipliers", "Losses Change with Diameter", 0, jctscreenlistItems.jctscreenlistLossMultipliers, "", False, "")
        End If
        ' Without valid flow area units the row still appears, reading "Unspecified", so the flow
        ' area group can still be checked and copied.
        If UnitsExist(FlowAreaUnits) Then
            bRetCode = AddCheckBoxGridRow(GEGrid, "Flow Area", ToSTR(mvarFlowArea) & " " & GetCustomDisplayUnit(1, mvarFlowAreaUnits), 0, jctscreenlistItems.jctscreenlistFlowArea, "", False, "")
        Else
            bRetCode = AddCheckBoxGridRow(GEGrid, "Flow Area", NoneString, 0, jctscreenlistItems.jctscreenlistFlowArea, "", False, "")
        End If

        ' Types 2 and 3 show the stored value with area or diameter units, and the pipe-based
        ' types name the pipe that supplies the area. Values outside 0 to 5 add no row.
        Select Case BaseAreaType
            Case 2
                bRetCode = AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, BaseAreaUnits), 0, jctscreenlistItems.jctscreenlistBaseArea, "", False, "")
            Case 3
                bRetCode = AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, BaseAreaUnits), 0, jctscreenlistItems.jctscreenlistBaseArea, "", False, "")
            Case 0
                bRetCode = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, jctscreenlistItems.jctscreenlistBaseArea, "", False, "")
            Case 1
                bRetCode = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, jctscreenlistItems.jctscreenlistBaseArea, "", False, "")
            Case 4
                bRetCode = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, jctscreenlistItems.jctscreenlistBaseArea, "", False, "")
            Case 5
                bRetCode = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, jctscreenlistItems.jctscreenlistBaseArea, "", False, "")
        End Select

        ' The CdA row follows the same pattern: the value with its units, or "Unspecified".
        If UnitsExist(RestrictedAreaUnits) Then
            bRetCode = AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits), 0, jctscreenlistItems.jctscreenlistCdA, "", False, "")
        Else
            bRetCode = AddCheckBoxGridRow(GEGrid, "CdA", NoneString, 0, jctscreenlistItems.jctscreenlistCdA, "", False, "")
        End If

        bRetCode = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)

        ' The parent junction adds its common rows between the screen rows and the cost section.
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        If ShowFullCostInfo() Then
            bRetCode = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            ' Only sizing level 2 is shown as included in the cost report; every other level shows
            ' as not included.
            Select Case mvarOptimizeFlag
                Case 2
                    bRetCode = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, jctscreenlistItems.jctscreenlistOptFlag, "", False, "")

                Case Else
                    bRetCode = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, jctscreenlistItems.jctscreenlistOptFlag, "", False, "")

            End Select
        End If

    End Function

    '----------------------------------------------------------------------------
    'Purpose: Determine if the specified value exists in the constraint list
    'Input: ConstraintName, String; the constraint to be located
    'ConstraintIndex, Integer; the index of the constraint (if found)
    'Output: Boolean; True if constraint exists, False if constraint does
    'not exist.
    '----------------------------------------------------------------------------
    '
    Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean
        ' Scans the 1-based name list for an exact match. ConstraintIndex is written only on a
        ' match, so after a False result it still holds the caller's value.
        If EXE_Mode Then On Error Resume Next

        Dim ScanRow As Integer

        FindConstraint = False
        For ScanRow = 1 To mvarNumConstraints
            If mvarConstraintName(ScanRow) = ConstraintName Then
                FindConstraint = True
                ConstraintIndex = ScanRow
                Exit For
            End If
        Next ScanRow

    End Function

    'removes the specified Junction constraint from the list of constraints
    'Input: ConstraintName - name of the constraint to be removed
    '       ConstraintIndex - location of the constraint in the constraint list
    '
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean
        ' Removes by index: later names shift down one slot, the last slot is cleared and the
        ' array shrinks by one. For example, names A, B, C with index 2 become A, C, and the count
        ' drops from 3 to 2. The index is expected to lie between 1 and the count.
        If EXE_Mode Then On Error Resume Next

        Dim ArrayIdx As Integer

        'if the constraint is not at the end of the list, shift the rest down a place
        If ConstraintIndex < mvarNumConstraints Then
            For ArrayIdx = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(ArrayIdx) = mvarConstraintName(ArrayIdx + 1)
            Next ArrayIdx
        End If
        mvarConstraintName(ArrayIdx) = ""

        'now, change the count associated with the constraint list and redim
        'the array to save space
        mvarNumConstraints = mvarNumConstraints - 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)

    End Function

    '----------------------------------------------------------------------------
    'Purpose: Set up the initial junction data used by the solver
    '----------------------------------------------------------------------------
    '
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)

        ' Gives the parent junction the reference density the solver uses for curve corrections.
        ' It writes -1 when no correction applies or the user units are missing.
        If ParentJctIndex > 0 Then
            With JctObj(ParentJctIndex)
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        .CurveRefDensitySolver = -1
                    Case refdensityEnum.WaterAtSTP
                        ' Water at STP uses a fixed density, in the same lbm/ft³ that the
                        ' user-specified branch converts to.
                        .CurveRefDensitySolver = 62.375
                    Case refdensityEnum.UserSpecified
                        If UnitsExist(RefDensityUserUnits) Then
                            'convert user specified values to lbm/ft3 for solver
                            .CurveRefDensitySolver = RefDensityUserValue * Convert_To_lbm_ft3(RefDensityUserUnits)
                        Else
                            .CurveRefDensitySolver = -1
                        End If
                End Select
            End With
        End If

        ' ScreenFlowAreaSqFt is refreshed from the user area first, so the solver flow area copies
        ' the current value.
        Call UpdateScreenFlowArea()

        'pipe junction variables with no user-specified values simply transfer the value by default
        mvarFlowAreaSolver = ScreenFlowAreaSqFt
        ' Only a user-specified screen (type 4) takes the user K as its starting solver K. For
        ' calculated types the solver K keeps the value last left by UpdateLossFactor or the
        ' LossValueUser setter.
        Call SetSolverLossValue(LossValueUser)
    End Sub

    '----------------------------------------------------------------------------
    'Purpose: Setup up all values needed for transient execution.
    '         No type-specific values are needed.
    '----------------------------------------------------------------------------
    '
    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

        Dim VariableID As Integer
        Dim IDTransient As Integer
        Dim ValueTest As Double

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : TransferSolverValuesToUser
    ' Purpose   : Set user values with the current solver values
    '             Used only for GSC data values
    '---------------------------------------------------------------------------------------
    '
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)
        ' Handles three GSC parameters: 0 flow area, 1 loss value and 2 CdA. A call with ResetFlag
        ' False saves the user value and replaces it with the solver value in user units. A later
        ' call with ResetFlag True puts the saved value back, so for each parameter the calls must
        ' come in that order.
        If solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeAll Or solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0
                    If ResetFlag = False Then
                        mvarStoredFlowArea = mvarFlowArea
                        ' The field is written directly, so ScreenFlowAreaSqFt and the loss factor
                        ' are not recomputed here.
                        mvarFlowArea = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        mvarFlowArea = mvarStoredFlowArea
                    End If
                Case 1
                    If ResetFlag = False Then
                        mvarStoredLossValueUser = LossValueUser
                        ' Goes through the LossValueUser setter, which also sets the solver K to
                        ' the same value.
                        LossValueUser = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        LossValueUser = mvarStoredLossValueUser
                    End If
                Case 2
                    If ResetFlag = False Then
                        mvarStoredRestrictedArea = RestrictedArea
                        ' Goes through the RestrictedArea setter, so RestrictedAreaSqFt follows
                        ' when the units are valid.
                        RestrictedArea = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        RestrictedArea = mvarStoredRestrictedArea
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Solver flow area in ft². The setter also replaces ScreenFlowAreaSqFt and recomputes the
    ''' solver K in reduced mode, and it skips both when the value is unchanged.
    ''' </summary>
    Public Property FlowAreaSolver() As Single
        Get
            FlowAreaSolver = mvarFlowAreaSolver
        End Get
        Set(ByVal Value As Single)
            'call only if the value has changed
            If mvarFlowAreaSolver <> Value Then
                mvarFlowAreaSolver = Value
                'the solver is transferring a direct Area value
                ScreenFlowAreaSqFt = mvarFlowAreaSolver

                Call UpdateLossFactor(diaChangeEnum.diaSolverReduced)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the table reference and recomputes the diameter unit factor from the new
    ''' table's X units.
    ''' </summary>
    Public Property LossMultipliers() As RawDataSet
        Get
            LossMultipliers = mvarLossMultipliers
        End Get
        Set(ByVal Value As RawDataSet)
            mvarLossMultipliers = Value
            Call SetLossMultDiamUnitFactor()
        End Set
    End Property

    ''' <summary>
    ''' Setting the value or its units reconverts ScreenFlowAreaSqFt, which recomputes the solver K
    ''' whenever the ft² value changes.
    ''' </summary>
    Public Property FlowArea() As Single
        'FlowArea is the USER SPECIFIED VALUE FOR FLOW AREA
        Get
            FlowArea = mvarFlowArea
        End Get
        Set(ByVal Value As Single)
            mvarFlowArea = Value
            Call UpdateScreenFlowArea()
        End Set
    End Property

    Public Property FlowAreaUnits() As String
        'FlowAreaUnits is the units in the user specified value for flow area
        Get
            FlowAreaUnits = mvarFlowAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarFlowAreaUnits = Value
            Call UpdateScreenFlowArea()
        End Set
    End Property

    ''' <summary>
    ''' Base area in ft². The setter recomputes the loss factor in input mode only when the value
    ''' changes, and CalcBaseArea writes through it.
    ''' </summary>
    Public Property BaseAreaSqFt() As Single
        Get
            BaseAreaSqFt = mvarBaseAreaSqFt
        End Get
        Set(ByVal Value As Single)
            If mvarBaseAreaSqFt <> Value Then
                mvarBaseAreaSqFt = Value
                Call UpdateLossFactor() 'Update screen loss factor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the type, value or units calls CalcBaseArea, which does nothing while LoadFlag is
    ''' set or when there is no parent junction.
    ''' </summary>
    Public Property BaseAreaType() As Integer
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(ByVal Value As Integer)
            mvarBaseAreaType = Value
            Call CalcBaseArea()
        End Set
    End Property

    Public Property BaseAreaValue() As Single
        Get
            BaseAreaValue = mvarBaseAreaValue
        End Get
        Set(ByVal Value As Single)
            mvarBaseAreaValue = Value
            Call CalcBaseArea()
        End Set
    End Property

    Public Property BaseAreaUnits() As String
        Get
            BaseAreaUnits = mvarBaseAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarBaseAreaUnits = Value
            Call CalcBaseArea()
        End Set
    End Property

    Public Property OptimizeFlag() As Integer
        Get
            ' Retrieves a numeric value specifying
            ' whether the junction is part of the Optimization System
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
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
    ''' Default property, indexed from 1; an index outside 1 to NumConstraints returns an empty
    ''' string.
    ''' </summary>
    Default Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next

            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Setting a curve model (2 or more) switches ScreenType to 4. Setting 0 or 1 leaves ScreenType
    ''' unchanged, so leaving a curve model does not bring back the earlier screen type.
    ''' </summary>
    Public Property LossType() As Integer
        Get
            LossType = mvarLossType
        End Get
        Set(ByVal Value As Integer)
            mvarLossType = Value
            If Value >= 2 Then ScreenType = 4
        End Set
    End Property

    '---------------------------------------------------------------------------------------
    ' Procedure : NumMDParams   purpose : Provides the number of selected parameters
    '---------------------------------------------------------------------------------------
    '
    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    '---------------------------------------------------------------------------------------
    ' Procedure : MDParam
    ' Purpose   : Provides the Parameter for the indexed selected parameter
    '---------------------------------------------------------------------------------------
    '
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next

            ' An index out of range returns 0, the Integer default.
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property

    '----------------------------------------------------------------------------
    'This property holds the curve fit loss constants for the item.
    '----------------------------------------------------------------------------
    Public Property CurveFitConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next

            ' Indexes outside 0 to NumCurveFitConsts - 1 read as 0, and writes to them are
            ' ignored.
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

    ''' <summary>
    ''' The setter mirrors the value onto the parent junction when one is attached.
    ''' </summary>
    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            If ParentJctIndex > 0 Then
                JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same scan as FindConstraint; it returns the 1-based index, or 0 when the name is absent.
    ''' </summary>
    Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            If EXE_Mode Then On Error Resume Next

            Dim iResult As Integer

            iResult = 0 'set to index if found
            Dim ScanRow As Integer
            For ScanRow = 1 To mvarNumConstraints
                If mvarConstraintName(ScanRow) = ConstraintName Then
                    iResult = ScanRow
                    Exit For
                End If
            Next ScanRow
            GetConstraintIndexForJunction = iResult
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored multiplier only when automated sizing is in use and the multiplier is
    ''' positive. Otherwise it returns 1, which leaves losses unscaled.
    ''' </summary>
    Public ReadOnly Property LossMultiplierValue() As Single
        Get
            If IsAutomatedSizingUsedAny() Then
                If mvarLossMultiplierValue > 0 Then
                    LossMultiplierValue = mvarLossMultiplierValue
                Else
                    LossMultiplierValue = 1
                End If
            Else
                LossMultiplierValue = 1
            End If
        End Get
    End Property

    '---------------------------------------------------------------------------------------
    ' Procedure : LossValue purpose : Depending upon the mode of operation
    '             returns either the User loss value or the loss value used by the
    '             solver.
    '---------------------------------------------------------------------------------------
    '
    Public ReadOnly Property LossValue(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            ' diaInput and diaInputReduced return the user K, and diaSolver and diaSolverReduced
            ' return the solver K. Any other mode returns 0.
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced 'Return user values
                    LossValue = mvarUserLossValue
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced 'Return Solver Values
                    LossValue = mvarSolverLossValue
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Setting the user K also resets the solver K to it, replacing any value the solver side had
    ''' set.
    ''' </summary>
    Public Property LossValueUser() As Single 'user defined pressure loss
        Get
            LossValueUser = mvarUserLossValue
        End Get
        Set(ByVal Value As Single)
            mvarUserLossValue = Value
            mvarSolverLossValue = mvarUserLossValue
        End Set
    End Property

    'Set the initial loss coefficient for solver operation
    Public Sub SetSolverLossValue(ByRef NewValue As Double)
        ' Only screen type 4 takes the new value; for other types the call changes nothing.
        With Me
            Select Case .ScreenType
                Case 4
                    mvarSolverLossValue = NewValue
            End Select
        End With
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : TransferXTSAndGSCValuesToSolver
    ' Purpose   : Set solver values (flow area, loss, CdA) to the value passed
    '---------------------------------------------------------------------------------------
    '
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)
        ' Writes solver-side values directly with no unit conversion: flow area in ft², K, or CdA
        ' through the parent junction. Unlike the FlowAreaSolver setter, writing the flow area
        ' here leaves ScreenFlowAreaSqFt alone and does not recompute K.
        If solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeAll Or solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0
                    mvarFlowAreaSolver = ValueToSet
                Case 1
                    mvarSolverLossValue = ValueToSet
                Case 2
                    JctObj(ParentJctIndex).CdASolverSet(ValueToSet)
            End Select
        End If
    End Sub

    '----------------------------------------------------------------------------
    'Purpose: Get the solver data values in user units
    '----------------------------------------------------------------------------
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
        ' Converts a solver value back to user units for a GSC parameter. It reports the units
        ' through ReturnUnits and the raw solver value through SolverValue. Any type other than
        ' GSC, or an unknown parameter, returns 0 with empty units.
        ReturnUnits = ""
        Select Case solverValueType
            Case GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        'get the solver version of flow area in ft^2
                        SolverValue = mvarFlowAreaSolver
                        'Convert ft^2 to user screen area units
                        GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(mvarFlowAreaUnits)
                        ReturnUnits = mvarFlowAreaUnits

                    ' K carries no units, so no conversion applies.
                    Case 1
                        SolverValue = mvarSolverLossValue
                        GetSolverValueInUserUnits = SolverValue
                        ' loss coefficients values
                        ReturnUnits = "None"

                    Case 2
                        SolverValue = JctObj(ParentJctIndex).CdASolver(False)
                        'Convert ft^2 to user area units
                        If UnitsExist(RestrictedAreaUnits) Then
                            ' Without valid CdA units the function returns 0, while SolverValue
                            ' still holds the ft² value.
                            GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(RestrictedAreaUnits)
                        End If
                        ReturnUnits = RestrictedAreaUnits
                End Select
        End Select
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ChangeJctSpecificParams
    ' Purpose   : Junction type specific ability for changing information
    'Inputs     : ID of the parameter variable to change, change code, New
    '             value (if needed for that parmID)
    'Output     : ChangeObjErrorEnum Enumeration value
    '---------------------------------------------------------------------------------------
    '
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ComponentData.ChangeParamsEnum, ByRef ChangeCode As ComponentData.ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As FileIO_Mod.APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ComponentData.ChangeObjErrorEnum
        ' Applies one API change to a screen-specific parameter. Each branch copies the current
        ' value into a local and lets ChangeIntegerValue or ChangeSingleValue apply ChangeCode and
        ' report an error. The result is stored only if it passes that branch's range check.
        If EXE_Mode Then On Error Resume Next

        Dim SaveSingleVar As Single
        Dim SaveIntVar As Integer

        'Initialize with No errors
        ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone

        Select Case PrameterID
            ' Special condition values 0 and 1 are accepted and anything else is rejected; no
            ' field changes in either case.
            Case ComponentData.ChangeParamsEnum.prmPipeSpecialCond
                SaveIntVar = NewIntParam
                Select Case SaveIntVar
                    Case 0, 1
                        ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone
                    Case Else
                        ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                End Select

            Case ComponentData.ChangeParamsEnum.prmPipeOptLevel
                ' A sizing level of -1 locks the value; otherwise only results of 0, 2 and 3 are
                ' accepted.
                If OptimizeFlag <> -1 Then
                    SaveIntVar = OptimizeFlag
                    ChangeIntegerValue(ChangeCode, NewIntParam, SaveIntVar, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                        Select Case SaveIntVar
                            Case 0, 2, 3
                                OptimizeFlag = SaveIntVar
                            Case Else
                                ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ComponentData.ChangeParamsEnum.prmJctScreenLossValue
                ' The loss value can change only for loss types 0 and 1; curve models report a
                ' conflict. For example, a result of 0 is stored with LossType 1 but rejected with
                ' LossType 0, and a negative result is rejected for both.
                If LossType = 0 Or LossType = 1 Then
                    SaveSingleVar = LossValueUser
                    ChangeSingleValue(ChangeCode, NewSingleParam, SaveSingleVar, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                        If SaveSingleVar > 0 Then
                            LossValueUser = SaveSingleVar
                        ElseIf SaveSingleVar = 0 And LossType = 1 Then
                            'zero value allowed for a constant K
                            LossValueUser = SaveSingleVar
                        Else
                            ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamConflict
                End If

            ' The units are settled before the value, so the RestrictedArea setter converts with
            ' them. A missing or "None" unit keeps the current units when they are valid, or else
            ' uses SolverUnits(1). The units are assigned whether or not the value is then
            ' accepted.
            Case ComponentData.ChangeParamsEnum.prmJctScreenCdA
                'the passed value is the restricted area
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(RestrictedAreaUnits) Then
                        RestrictedAreaUnits = SolverUnits(1)
                    End If
                Else
                    RestrictedAreaUnits = NewUnitsParam
                End If
                SaveSingleVar = RestrictedArea
                ChangeSingleValue(ChangeCode, NewSingleParam, SaveSingleVar, ChangeJctSpecificParams)
                If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                    ' Only a positive CdA is accepted.
                    If SaveSingleVar > 0 Then
                        RestrictedArea = SaveSingleVar
                    Else
                        ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If

            Case Else
                ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

    End Function

    '----------------------------------------------------------------------------
    'Purpose: Strip non tabular data from a custom string
    'Input: String string
    'Output: String string without non custom data
    '----------------------------------------------------------------------------
    '
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error Resume Next

        RemoveNonCustomData = InString

        ' For calculated screen types (below 4), NullFieldInString blanks the field at position 16
        ' plus the number of curve-fit constants. The offset grows with the constant count because
        ' the constants are written before that field.
        If ScreenType < 4 Then
            RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, 16 + NumCurveFitConsts, sepTypeEnum.SepTypeComma)
        End If

    End Function

    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)
        ' With TerminateObject the table reference is dropped. Otherwise the table is emptied and
        ' reset to four Y groups with no units. In both cases the current loss multiplier goes
        ' back to 1.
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
        ' make sure ending multiplier is 1 for reset pipes
        mvarLossMultiplierValue = 1
    End Sub

    Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single
        If EXE_Mode Then On Error Resume Next

        Dim DiamConv As Single
        Dim TempMult As Single
        ' The diameter arrives in feet and is scaled to the table's X units; for example, with a
        ' factor of 12 a 0.5 ft diameter is looked up at 6.
        DiamConv = lossMultDiamUnitFactor * LocalDiamFt

        ' Interpolates Y group 1, the loss multipliers, at that diameter. A result below the
        ' special-output threshold is passed on as the failure flag.
        TempMult = mvarLossMultipliers.GetInterpolatedValue(DiamConv, 1, True, False, 0)
        'now check for Special Output flags
        If TempMult < Common_Mod.GetSpecialOutputFlags(0, True) Then
            'calculation failure; return the failure flag
            GetLossMultiplierFromDiameter = Common_Mod.GetSpecialOutputFlags(3, False)
        Else
            ' A negative result that is not a failure flag becomes 0, which UpdateLossFactor
            ' treats as missing and replaces with 1.
            If TempMult < 0 Then
                GetLossMultiplierFromDiameter = 0 'Just a default
            Else
                GetLossMultiplierFromDiameter = TempMult
            End If
        End If
    End Function

    Public Function GetCdAMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
        If EXE_Mode Then On Error Resume Next

        Dim DiamConv As Single
        Dim TempMult As Single
        ' Same lookup as GetLossMultiplierFromDiameter, reading Y group 3, the CdA multipliers.
        DiamConv = lossMultDiamUnitFactor * LocalDiamFt

        TempMult = mvarLossMultipliers.GetInterpolatedValue(DiamConv, 3, True, False, 0)
        'now check for Special Output flags
        If TempMult < Common_Mod.GetSpecialOutputFlags(0, True) Then
            'calculation failure; return the failure flag
            GetCdAMultiplierFromDiameter = Common_Mod.GetSpecialOutputFlags(3, False)
        Else
            If TempMult < 0 Then
                GetCdAMultiplierFromDiameter = 0 'Just a default
            Else
                GetCdAMultiplierFromDiameter = TempMult
            End If
        End If
    End Function

    Public Sub SetLossMultDiamUnitFactor()
        With mvarLossMultipliers
            ' Without valid X units the factor is 1, so the table's diameters are taken as feet.
            If UnitsExist(.XUnits) Then
                lossMultDiamUnitFactor = Convert_From_Feet(.XUnits)
            Else
                lossMultDiamUnitFactor = 1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reconverts the user flow area to ft². Only when the ft² value changes does it recompute the
    ''' solver K in reduced mode; the user K is not touched here.
    ''' </summary>
    Private Sub UpdateScreenFlowArea()
        Dim iniMassFlow As Single

        ' iniMassFlow holds the previous ft² area for the change check.
        iniMassFlow = ScreenFlowAreaSqFt

        'convert the screen area to ft^2 from local area units
        If UnitsExist(mvarFlowAreaUnits) Then
            ScreenFlowAreaSqFt = Convert_To_Feet_Squared(mvarFlowAreaUnits) * mvarFlowArea
        Else
            ' Missing units give an area of 0, which makes UpdateLossFactor mark the parent
            ' undefined for calculated screen types.
            ScreenFlowAreaSqFt = 0
        End If
        If iniMassFlow <> ScreenFlowAreaSqFt Then Call UpdateLossFactor(diaChangeEnum.diaSolverReduced)
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : UpdateLossFactor
    ' Purpose   : Calculate the screen loss from the flow area, the pipe areas and
    '             the base area
    '---------------------------------------------------------------------------------------
    '
    Public Sub UpdateLossFactor(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        ' Recomputes the screen's K and CdA for the parent junction. Calculated types get K from
        ' CalcScreen_K, using the screen-to-pipe area ratios and the parent's base area ratio.
        ' User-specified screens instead look up a loss multiplier at the diameter implied by the
        ' base area. Both paths end by pushing the multiplied restricted area to the parent as its
        ' solver CdA. Nothing happens without a parent or a positive base area.
        Dim UpID As Integer
        Dim DwnID As Integer
        Dim UpArea As Single
        Dim DwnArea As Single
        Dim BaseRatio As Single
        Dim UpFlowRatio As Single
        Dim DwnFlowRatio As Single
        Dim JctNum As Integer
        Dim TempDiam As Single

        Dim newDiaChangeType As diaChangeEnum 'Type passed to Pipe object

        JctNum = Math.Abs(ParentJctIndex)

        If JctNum = 0 Then Exit Sub

        ' CalcBaseArea leaves -1 here when it cannot compute an area, so nothing is recomputed
        ' until a positive base area exists.
        If mvarBaseAreaSqFt > 0 Then
            Select Case BaseAreaType
                ' Base area types 4 and 5 use reduced pipe areas. Plain input and solver modes are
                ' switched to their reduced forms before the pipes are asked for areas, and
                ' reduced modes pass through unchanged.
                Case 4, 5
                    Select Case diaChangeType
                        Case diaChangeEnum.diaInput
                            newDiaChangeType = diaChangeEnum.diaInputReduced
                        Case diaChangeEnum.diaSolver
                            newDiaChangeType = diaChangeEnum.diaSolverReduced
                        Case Else
                            newDiaChangeType = diaChangeType
                    End Select
                Case Else
                    newDiaChangeType = diaChangeType
            End Select

            If ScreenType < 4 Then 'screen types with calculated K
                ' Without a flow area the parent is marked undefined, and K is left as it was.
                If ScreenFlowAreaSqFt <= 0 Then
                    JctObj(JctNum).Defined = False
                Else
                    BaseRatio = JctObj(JctNum).BaseAreaRatio()

                    ' Pipe slot 1 is taken as upstream and slot 2 as downstream; the tags are
                    ' stored signed, so their absolute values are looked up.
                    UpID = PipeIndexFromTag(System.Math.Abs(JctObj(JctNum).PipeNumber(1)))
                    DwnID = PipeIndexFromTag(System.Math.Abs(JctObj(JctNum).PipeNumber(2)))

                    ' When the upstream pipe cannot be found, K is not recomputed. A missing
                    ' downstream pipe reuses the upstream area.
                    If UpID > 0 Then
                        UpArea = PipeObj(UpID).Area(newDiaChangeType)
                        If DwnID > 0 Then
                            DwnArea = PipeObj(DwnID).Area(newDiaChangeType)
                        Else
                            DwnArea = UpArea
                        End If

                        'Calculate flow ratios from screen area and pipe area
                        If UpArea > 0 Then
                            ' Each ratio is the screen flow area over the pipe area. For example,
                            ' 0.2 ft² in a 0.5 ft² upstream pipe gives 0.4, and a pipe with no
                            ' area gives 1.
                            UpFlowRatio = ScreenFlowAreaSqFt / UpArea
                        Else
                            UpFlowRatio = 1
                        End If
                        If DwnArea > 0 Then
                            DwnFlowRatio = ScreenFlowAreaSqFt / DwnArea
                        Else
                            DwnFlowRatio = 1
                        End If

                        ' Ratios are capped at 1, so a screen area larger than the pipe counts as
                        ' equal to it.
                        If UpFlowRatio > 1 Then UpFlowRatio = 1
                        If DwnFlowRatio > 1 Then DwnFlowRatio = 1

                        ' Input modes write the user K and mark the parent undefined when K cannot
                        ' be computed. Solver modes write only the solver K and leave the defined
                        ' state alone.
                        Select Case newDiaChangeType
                            Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                                ' update user value
                                If mvarBaseAreaSqFt > 0 And UpFlowRatio > 0 And UpFlowRatio <= 1 Then
                                    mvarUserLossValue = CalcScreen_K(ScreenType, UpFlowRatio, DwnFlowRatio, R_D, BaseRatio)
                                Else
                                    mvarUserLossValue = 0
                                    JctObj(JctNum).Defined = False
                                End If
                            Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                                ' update solver value
                                If mvarBaseAreaSqFt > 0 And UpFlowRatio > 0 And UpFlowRatio <= 1 Then
                                    mvarSolverLossValue = CalcScreen_K(ScreenType, UpFlowRatio, DwnFlowRatio, R_D, BaseRatio)
                                Else
                                    mvarSolverLossValue = 0
                                End If
                        End Select
                    End If
                End If
            Else
                ' For user-specified screens, the base area divided by the parent's base area
                ' ratio is turned back into a circle diameter with D = sqrt(4A/π). For example,
                ' 0.785 ft² with a ratio of 1 gives about 1.0 ft.
                With JctObj(JctNum)
                    BaseRatio = .BaseAreaRatio()
                    TempDiam = CSng(Math.Sqrt(4 * mvarBaseAreaSqFt / BaseRatio / 3.1415927))
                End With ' JctObj(JctNum)

                ' A non-positive multiplier, including the 0 returned for a negative lookup, falls
                ' back to 1, so the loss is unscaled.
                mvarLossMultiplierValue = GetLossMultiplierFromDiameter(TempDiam)
                If mvarLossMultiplierValue <= 0 Then mvarLossMultiplierValue = 1
            End If
            ' The CdA multiplier falls back to 1 in the same way.
            mvarCdAMultiplierValue = GetCdAMultiplierFromDiameter(TempDiam)
            If mvarCdAMultiplierValue <= 0 Then mvarCdAMultiplierValue = 1

            ' The solver CdA is the restricted area in ft² times the multiplier; for example, 0.1
            ' ft² with a multiplier of 1.2 gives 0.12.
            Call JctObj(JctNum).CdASolverSet(RestrictedAreaSqFt * mvarCdAMultiplierValue)
        End If 'Base Area > 0

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : CalcBaseArea
    ' Purpose   : Calculate the base area in sq ft
    '             1) base area specified directly (type 2): convert the input area to ft^2
    '             2) base area defined by diameter (type 3): Pi/4*Diameter^2
    '             3) base area defined by the upstream (0), downstream (1) pipe or their
    '                reduced versions (4, 5): the area of the associated pipe
    '---------------------------------------------------------------------------------------
    '
    Private Sub CalcBaseArea()

        ' The area is worked out in a local and written through BaseAreaSqFt only if it differs,
        ' so UpdateLossFactor runs only on a real change.
        Dim PipeIndex As Integer
        Dim SlotCode As Integer
        Dim CalcBaseAreaSqFt As Single
        Dim JctNum As Integer
        Dim OriginalBaseSqFt As Single

        ' Needs an attached parent, and is skipped entirely while a load is in progress.
        JctNum = Math.Abs(ParentJctIndex)
        If JctNum = 0 Then Exit Sub
        'Do not calc during load
        If LoadFlag Then Exit Sub

        ' -1 marks an area that could not be computed, for missing units or a pipe not found. If
        ' stored, UpdateLossFactor ignores it because it is not positive.
        CalcBaseAreaSqFt = -1
        OriginalBaseSqFt = BaseAreaSqFt

        Select Case mvarBaseAreaType
            Case 2
                If UnitsExist(mvarBaseAreaUnits) Then CalcBaseAreaSqFt = mvarBaseAreaValue * Convert_To_Feet_Squared(mvarBaseAreaUnits)
            Case 3
                ' The diameter is converted to feet, squared and multiplied by π/4; for example, a
                ' 1 ft diameter gives about 0.785 ft².
                If UnitsExist(mvarBaseAreaUnits) Then CalcBaseAreaSqFt = 0.785398175 * ((mvarBaseAreaValue * Convert_To_Feet(mvarBaseAreaUnits)) ^ 2)

            ' Pipe-based types take the pipe's solver-mode area, or its reduced form for type 4.
            Case 0, 4
                SlotCode = System.Math.Abs(JctObj(JctNum).PipeNumber(1))
                PipeIndex = PipeIndexFromTag(SlotCode)
                If PipeIndex <> 0 Then
                    If mvarBaseAreaType = 0 Then
                        CalcBaseAreaSqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = 4 Then
                        CalcBaseAreaSqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If

                'base area value and units are not used for pipe based areas
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"

            Case 1, 5
                ' With a single connected pipe, the downstream types fall back to pipe slot 1.
                If JctObj(JctNum).NumberOfPipes > 1 Then
                    SlotCode = System.Math.Abs(JctObj(JctNum).PipeNumber(2))
                Else
                    SlotCode = System.Math.Abs(JctObj(JctNum).PipeNumber(1))
                End If
                PipeIndex = PipeIndexFromTag(SlotCode)
                If PipeIndex <> 0 Then
                    If mvarBaseAreaType = 1 Then
                        CalcBaseAreaSqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = 5 Then
                        CalcBaseAreaSqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                'base area value and units are not used for pipe based areas
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"

        End Select

        'UPDATE VALUE ONLY IF CHANGE OCCURRED
        If CalcBaseAreaSqFt <> OriginalBaseSqFt Then BaseAreaSqFt = CalcBaseAreaSqFt

    End Sub

    Public Sub AddConstraint(ByRef Name As String)
        'Purpose: add a constraint to the list of constraints for the Junction
        'Input: Name of the constraint (string)
        If EXE_Mode Then On Error Resume Next

        ' Null or empty names are ignored. Names are trimmed but not checked for duplicates, so
        ' the same name can be added twice.
        If String.IsNullOrEmpty(Name) Then Exit Sub

        'Resize the constraint array and add the name
        mvarNumConstraints = mvarNumConstraints + 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        mvarConstraintName(mvarNumConstraints) = Name.Trim
    End Sub

    'clears all constraints from the constraint list (resets to empty list)
    Public Sub ClearConstraints()
        mvarNumConstraints = 0
        ' Leaves slots 0 and 1 with a count of 0, ready for AddConstraint to grow the array with
        ' ReDim Preserve.
        ReDim mvarConstraintName(1)
    End Sub

    '--------------------------------------------------------------------------------
    'Purpose: get the next property definition string from the list of property
    '       definitions for the junction object.
    'Input: PrevLineNumber  The string number returned from the last call
    '                       or -2 for an initialization call
    '       ReturnStatus     Key for what type of defstring you want
    '                           0 = Not Defined
    '                           1 = Defined
    '                           2 = All
    '       DefinitionOnly   True = definition only
    'Output: PrevLineNumber  Line that was found
    '        DefinedString   DefString for the line
    '--------------------------------------------------------------------------------
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
        ' Walks the property-definition list. A PrevLineNumber of -2 empties the list and leaves
        ' room for entries 1 to 10. Any other negative value counts the entries that match
        ' ReturnStatus (2 matches all) and returns the count in PrevLineNumber. Zero or a positive
        ' value returns the next match after that entry, sets PrevLineNumber to its index, and
        ' signals the end with 0 and an empty string.
        If EXE_Mode Then On Error Resume Next

        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
        Else
            Dim LineNum As Integer
            Dim FoundCount As Integer
            Dim SearchIndex As Integer
            If PrevLineNumber < 0 Then
                LineNum = 1
            Else
                ' For example, with statuses 1, 0, 1 and ReturnStatus 1: a call with 0 returns
                ' entry 1, a call with 1 returns entry 3, and a call with 3 returns 0. A call with
                ' -1 returns the count, 2.
                LineNum = PrevLineNumber + 1
            End If
            If LineNum > mvarNumPropDefs Then
                PrevLineNumber = 0
                DefinedString = ""
            Else
                FoundCount = 0
                For SearchIndex = LineNum To mvarNumPropDefs
                    If mvarPropDefStatus(SearchIndex) = ReturnStatus Or ReturnStatus = 2 Then
                        If PrevLineNumber < 0 Then
                            FoundCount = FoundCount + 1
                        Else 'Return the defstring
                            If DefinitionOnly Then
                                DefinedString = mvarPropDefString(SearchIndex)
                            Else ' build message that shows the status
                                If mvarPropDefStatus(SearchIndex) = 0 Then
                                    DefinedString = mvarPropDefString(SearchIndex) & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(SearchIndex) & " = Defined"
                                End If
                            End If
                            PrevLineNumber = SearchIndex
                            Exit For
                        End If
                    Else
                        ' Reaching the last entry without a match ends the walk; this applies only
                        ' when fetching, not when counting.
                        If SearchIndex = mvarNumPropDefs And PrevLineNumber >= 0 Then
                            'tripped end of search loop
                            PrevLineNumber = 0
                            DefinedString = ""
                        End If
                    End If
                Next SearchIndex
                'if enumerated return the found count
                If PrevLineNumber < 0 Then
                    PrevLineNumber = FoundCount
                    DefinedString = ""
                End If
            End If
        End If

    End Sub

    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        ' Rebuilds the selected parameters from the snapshot taken by MakeTempJctTypeMDSettings,
        ' in snapshot order; ClearTempOnly just discards the snapshot. A snapshot must exist
        ' before a full reset.
        If EXE_Mode Then On Error Resume Next

        If ClearTempOnly Then
            mvarMDStore = Nothing
        Else
            Dim Counter As Integer
            Call ClearAllJctTypeMDParams()
            With mvarMDStore
                For Counter = 1 To .NumElements
                    ' With Selected True, SetJctTypeMDParam appends each id only if it is not
                    ' already listed.
                    Call SetJctTypeMDParam(mvarMDStore(Counter), True)
                Next Counter
            End With
        End If
    End Sub

    Public Sub MakeTempJctTypeMDSettings()
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer

        ' Copies ids 1 to the count into a fresh DynamicArray, replacing any earlier snapshot.
        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray
        For Counter = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(Counter), -1)
        Next Counter
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : TransferMDSettings   purpose : Copies the default selected parameters
    '             from the model into this object
    '---------------------------------------------------------------------------------------
    '
    Public Sub TransferMDSettings()
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer
        Dim TempScreen As Screen_Cls

        ' Copies the default selection from the screen held by AllJctTypeObj, resizing this
        ' screen's list to match.
        TempScreen = AllJctTypeObj.JScreen

        mvarNumMDParameters = TempScreen.NumMDParams
        ReDim mvarMDParameters(mvarNumMDParameters)
        For Counter = 1 To mvarNumMDParameters
            mvarMDParameters(Counter) = TempScreen.MDParam(Counter)
        Next Counter

        TempScreen = Nothing

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : FillJctTypeMDGrid
    ' Purpose   : Appends the parameter values for the junction type to the
    '             tab delimited text
    ' Input     : ParentObj - The parent junction object
    '             ParamNum - Parameter Number
    '---------------------------------------------------------------------------------------
    '
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As Text.StringBuilder)
        ' Appends tab-prefixed cells for one parameter to the model data text. The cell counts
        ' match the headers LoadJctTypeMDHeader adds: two for flow area, CdA, reference density
        ' and base area; four for curve parameters; five for loss constants; one for the rest.
        If EXE_Mode Then On Error Resume Next

        Dim PointNum As Integer

        With Me
            Select Case ParamNum

                Case jctscreenlistItems.jctscreenlistScreenType
                    If .ScreenType = 0 Then
                        ClipSB.Append(vbTab & "Sharp-Edged")
                    ElseIf .ScreenType = 1 Then
                        ClipSB.Append(vbTab & "Round-Edged")
                    ElseIf .ScreenType = 2 Then
                        ClipSB.Append(vbTab & "Wire Mesh")
                    ElseIf .ScreenType = 3 Then
                        ClipSB.Append(vbTab & "Silk Thread")
                    ElseIf .ScreenType = 4 Then
                        ClipSB.Append(vbTab & "Custom")
                    End If

                Case jctscreenlistItems.jctscreenlistFlowArea
                    If UnitsExist(.FlowAreaUnits) Then
                        ClipSB.Append(vbTab & ToSTR(.mvarFlowArea))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(1, .mvarFlowAreaUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If

                Case jctscreenlistItems.jctscreenlistR_D
                    If .R_D > 0 Then
                        ClipSB.Append(vbTab & ToSTR(.R_D))
                    Else
                        ClipSB.Append(vbTab)
                    End If

                Case jctscreenlistItems.jctscreenlistCdA
                    If UnitsExist(.RestrictedAreaUnits) Then
                        ClipSB.Append(vbTab & ToSTR(.RestrictedArea))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(1, .RestrictedAreaUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If

                Case jctscreenlistItems.jctscreenlistLossType
                    ' Loss type 0 adds an empty cell.
                    If .LossType = 0 Then
                        If .LossType > 0 Then
                            ClipSB.Append(vbTab & "Cd Constant")
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    ElseIf .LossType = 1 Then
                        ClipSB.Append(vbTab & "K Factor")
                    ElseIf .LossType = 2 Then
                        ClipSB.Append(vbTab & "K Variable")
                    ElseIf .LossType = 3 Then
                        ClipSB.Append(vbTab & "Resistance Curve")
                    End If

                Case jctscreenlistItems.jctscreenlistLossValue
                    If .LossType = 0 Then
                        If .mvarUserLossValue > 0 Then
                            ClipSB.Append(vbTab & ToSTR(.mvarUserLossValue))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    ElseIf .LossType = 1 Then
                        ClipSB.Append(vbTab & ToSTR(.mvarUserLossValue))
                    ElseIf .LossType = 2 Then
                        ClipSB.Append(vbTab & "Variable")
                    ElseIf .LossType = 3 Then
                        ClipSB.Append(vbTab & "Variable")
                    End If

                Case jctscreenlistItems.jctscreenlistCurveParams
                    If .LossType <= 1 Then
                        ' Non-curve models fill the four curve columns with empty cells.
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab)
                    ElseIf .LossType >= 2 Then
                        ' Curve models add the independent variable and its units, then the
                        ' dependent variable and its units. Reynolds number has no units and
                        ' writes "None".
                        If .FlowType = 0 Then
                            ClipSB.Append(vbTab & "Vol. Flow Rate")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(4, .FlowUnits).Trim)
                        ElseIf .FlowType = 1 Then
                            ClipSB.Append(vbTab & "Mass Flow Rate")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(5, .FlowUnits).Trim)
                        ElseIf .FlowType = 2 Then
                            ClipSB.Append(vbTab & "Velocity")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(3, .FlowUnits).Trim)
                        ElseIf .FlowType = 3 Then
                            ClipSB.Append(vbTab & "Reynolds No." & vbTab & "None")
                        End If
                        If .LossType = 2 Then
                            ClipSB.Append(vbTab & "K" & vbTab & "None")
                        ElseIf .LossType = 3 Then
                            If .PressureType = 0 Then
                                ClipSB.Append(vbTab & "Head Loss")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(0, .PressureUnits).Trim)
                            Else
                                ClipSB.Append(vbTab & "Pressure Loss")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(6, .PressureUnits).Trim)
                            End If
                        End If
                    End If

                Case jctscreenlistItems.jctscreenlistLossConstants
                    If .LossType <= 1 Then
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                    ' Polynomial constants are padded with 0 up to five cells, and X-Y curves
                    ' write a placeholder in each of the five.
                    ElseIf .CurveFitType = 1 Or .CurveFitType = -2 Then
                        For PointNum = 0 To 4
                            If PointNum < .NumCurveFitConsts Then
                                ClipSB.Append(vbTab & ToSTR(.mvarCurveFitConstant(PointNum)))
                            Else
                                ClipSB.Append(vbTab & ToSTR(0))
                            End If
                        Next PointNum
                    ElseIf .CurveFitType = 2 Then
                        'Note the number of columns MUST match the case above
                        For PointNum = 0 To 4
                            ClipSB.Append(vbTab & "XY-Data")
                        Next PointNum
                    End If

                Case jctscreenlistItems.jctscreenlistRefDensity
                    Select Case .RefDensityType
                        Case refdensityEnum.NoCorrection
                            ClipSB.Append(vbTab & "No Correction" & vbTab)
                        Case refdensityEnum.WaterAtSTP
                            ClipSB.Append(vbTab & "Water @STP" & vbTab)
                        Case refdensityEnum.UserSpecified
                            ClipSB.Append(vbTab & .RefDensityUserValue.ToString & vbTab & GetCustomDisplayUnit(8, .RefDensityUserUnits))
                    End Select

                Case jctscreenlistItems.jctscreenlistBaseArea
                    Select Case .BaseAreaType
                        Case 2
                            ClipSB.Append(vbTab & ToSTR(.mvarBaseAreaValue) & vbTab & GetCustomDisplayUnit(1, .BaseAreaUnits).Trim)
                        Case 3
                            ClipSB.Append(vbTab & ToSTR(.mvarBaseAreaValue) & vbTab & GetCustomDisplayUnit(10, .BaseAreaUnits).Trim)
                        Case 0
                            ClipSB.Append(vbTab & "Upstream Pipe" & vbTab)
                        Case 1
                            ClipSB.Append(vbTab & "Downstream Pipe" & vbTab)
                        Case 4
                            ClipSB.Append(vbTab & "Upstream Pipe Reduced" & vbTab)
                        Case 5
                            ClipSB.Append(vbTab & "Downstream Pipe Reduced" & vbTab)
                    End Select

                Case jctscreenlistItems.jctscreenlistOptFlag
                    ' Sizing levels other than 2, 3 and 5 show as "None".
                    If .mvarOptimizeFlag = 5 Then
                        ClipSB.Append(vbTab & "Sized")
                    ElseIf .mvarOptimizeFlag = 3 Then
                        ClipSB.Append(vbTab & "Cost in Sizing")
                    ElseIf .mvarOptimizeFlag = 2 Then
                        ClipSB.Append(vbTab & "Cost Report Only")
                    Else
                        ClipSB.Append(vbTab & "None")
                    End If

                Case jctscreenlistItems.jctscreenlistOptConstraint
                    If .mvarNumConstraints = 0 Then
                        ClipSB.Append(vbTab & "None")
                    Else
                        Dim ConstraintString As String = ""
                        ' The design requirements are joined into one cell with ", ".
                        For PointNum = 1 To .mvarNumConstraints
                            If PointNum > 1 Then
                                ConstraintString = ConstraintString & ", "
                            End If
                            ConstraintString = ConstraintString & .mvarConstraintName(PointNum)
                        Next PointNum
                        ClipSB.Append(vbTab & ConstraintString)
                    End If

                Case jctscreenlistItems.jctscreenlistCostDBDesc
                    ClipSB.Append(vbTab & .JctCostDBDesc)
            End Select
        End With

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : GetMDParameterValue   purpose : Provides raw value for grid display of a
    '             selected model data parameter.
    ' Inputs    : ParentJct - parent junction object, ModelDataID - parameter ID
    '---------------------------------------------------------------------------------------
    Public Function GetMDParameterValue(ByVal ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As Object
        ' Returns the display value of one model data parameter, usually a string. For loss
        ' constants with a raw data set, it returns a tuple of the text and that RawDataSet.
        ' Parameter ids it does not handle return Nothing.
        Select Case ModelDataID
            Case jctscreenlistItems.jctscreenlistScreenType
                If ScreenType = 0 Then
                    Return "Sharp-Edged"
                ElseIf ScreenType = 1 Then
                    Return "Round-Edged"
                ElseIf ScreenType = 2 Then
                    Return "Wire Mesh"
                ElseIf ScreenType = 3 Then
                    Return "Silk Thread"
                ElseIf ScreenType = 4 Then
                    Return "Custom"
                End If

            Case jctscreenlistItems.jctscreenlistFlowArea
                If UnitsExist(FlowAreaUnits) Then
                    Return ToSTR(mvarFlowArea) & " " & GetCustomDisplayUnit(1, mvarFlowAreaUnits).Trim
                Else
                    ' Missing flow area units read "Undefined" for calculated screens and "N/A"
                    ' for user-specified ones.
                    If ScreenType <> 4 Then
                        Return "Undefined"
                    Else
                        Return "N/A"
                    End If
                End If

            Case jctscreenlistItems.jctscreenlistR_D
                If R_D > 0 Then
                    Return ToSTR(R_D)
                Else
                    ' Only round-edged plates (type 1) show a missing r/D as "Undefined";
                    ' JctPropertiesOK requires r/D only for them.
                    If ScreenType = 1 Then
                        Return "Undefined"
                    Else
                        Return "N/A"
                    End If
                End If

            Case jctscreenlistItems.jctscreenlistCdA
                If UnitsExist(RestrictedAreaUnits) Then
                    Return ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
                Else
                    Return "N/A"
                End If

            Case jctscreenlistItems.jctscreenlistLossType
                If LossType = 0 Then
                    If LossType > 0 Then
                        Return "Cd Constant"
                    Else
                        Return "N/A"
                    End If
                ElseIf LossType = 1 Then
                    Return "K Factor"
                ElseIf LossType = 2 Then
                    Return "K Variable"
                ElseIf LossType = 3 Then
                    Return "Resistance Curve"
                End If

            Case jctscreenlistItems.jctscreenlistLossValue
                If LossType = 0 Then
                    If mvarUserLossValue > 0 Then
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
                End If

            ' The flow and loss descriptions are joined with a line break into one value.
            Case jctscreenlistItems.jctscreenlistCurveParams
                If LossType <= 1 Then
                    Return "N/A"
                ElseIf LossType >= 2 Then
                    Dim StringVar As String
                    StringVar = "Flow: "
                    If FlowType = 0 Then
                        StringVar = StringVar & "Vol. Flow Rate, " & GetCustomDisplayUnit(4, FlowUnits).Trim
                    ElseIf FlowType = 1 Then
                        StringVar = StringVar & "Mass Flow Rate, " & GetCustomDisplayUnit(5, FlowUnits).Trim
                    ElseIf FlowType = 2 Then
                        StringVar = StringVar & "Velocity, " & GetCustomDisplayUnit(3, FlowUnits).Trim
                    ElseIf FlowType = 3 Then
                        StringVar = StringVar & "Reynolds No."
                    End If
                    StringVar = StringVar & vbCrLf & "Loss: "
                    If LossType = 2 Then
                        StringVar = StringVar & "K"
                    ElseIf LossType = 3 Then
                        If PressureType = 0 Then
                            StringVar = StringVar & "Head Loss, " & GetCustomDisplayUnit(0, PressureUnits).Trim
                        Else
                            StringVar = StringVar & "Pressure Loss, " & GetCustomDisplayUnit(6, PressureUnits).Trim
                        End If
                    End If
                    Return StringVar
                End If

            Case jctscreenlistItems.jctscreenlistLossConstants
                If LossType <= 1 Then
                    Return "N/A"
                ElseIf CurveFitType = 1 Or CurveFitType = -2 Then
                    Dim CoefficientString As String = ""
                    Dim PointNum As Integer
                    Dim RawDataHdr As RawDataSet

                    ' The coefficients are padded to five comma-separated values, with 0 for slots
                    ' past NumCurveFitConsts.
                    For PointNum = 0 To 4
                        If PointNum < NumCurveFitConsts Then
                            If PointNum <> 0 Then
                                CoefficientString = CoefficientString & ", "
                            End If
                            CoefficientString = CoefficientString & ToSTR(mvarCurveFitConstant(PointNum))
                        Else
                            If PointNum <> 0 Then
                                CoefficientString = CoefficientString & ", "
                            End If
                            CoefficientString = CoefficientString & "0"
                        End If
                    Next PointNum
                    ' return reference to the raw data set for use in the RawDataSetBox object
                    RawDataHdr = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                    ' Without a raw data set for the parent's file name, only the coefficient text
                    ' is returned.
                    If RawDataHdr Is Nothing Then
                        'send string if there is no raw data associated with the junction
                        Return CoefficientString
                    End If
                    'populate the proper headers based on what type of data we have
                    RawDataHdr.HeaderColumnNames.Clear()
                    ' Header names and curve type are written onto the shared RawDataSet on every
                    ' call, labeling its columns as flow against head or pressure.
                    RawDataHdr.HeaderColumnNames.Add("")
                    RawDataHdr.HeaderColumnNames.Add("Flow")
                    RawDataHdr.HeaderColumnNames.Add("Head/Pressure")
                    RawDataHdr.CurveType = CurveFitType
                    Return Tuple.Create(CoefficientString, RawDataHdr) ' pass back tuple of tabular data and RDS

                ElseIf CurveFitType = 2 Then
                    Dim RawDataHdr As RawDataSet
                    ' X-Y curves need the raw data set; without it the value reads "Undefined".
                    RawDataHdr = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                    If RawDataHdr Is Nothing Then
                        Return "Undefined"
                    End If
                    'populate the proper headers based on what type of data we have
                    RawDataHdr.HeaderColumnNames.Clear()
                    RawDataHdr.HeaderColumnNames.Add("")
                    RawDataHdr.HeaderColumnNames.Add("Flow")
                    RawDataHdr.HeaderColumnNames.Add("Head/Pressure")
                    RawDataHdr.CurveType = CurveFitType
                    Return Tuple.Create("XY-Data", RawDataHdr)
                End If

            Case jctscreenlistItems.jctscreenlistRefDensity
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        Return "No Correction"
                    Case refdensityEnum.WaterAtSTP
                        Return "Water @STP"
                    Case refdensityEnum.UserSpecified
                        Return RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(8, RefDensityUserUnits)
                End Select

            Case jctscreenlistItems.jctscreenlistBaseArea
                Select Case BaseAreaType
                    Case 2
                        Return ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, BaseAreaUnits).Trim
                    Case 3
                        Return ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, BaseAreaUnits).Trim
                    Case 0
                        Return "Upstream Pipe"
                    Case 1
                        Return "Downstream Pipe"
                End Select

            Case jctscreenlistItems.jctscreenlistOptFlag
                If mvarOptimizeFlag = 5 Then
                    Return "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    Return "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    Return "Cost Report Only"
                Else
                    Return "None"
                End If

            Case jctscreenlistItems.jctscreenlistOptConstraint
                If mvarNumConstraints = 0 Then
                    Return "None"
                Else
                    Dim ConstraintString As String = ""
                    Dim CountVar As Integer
                    For CountVar = 1 To mvarNumConstraints
                        If CountVar > 1 Then
                            ConstraintString = ConstraintString & ", "
                        End If
                        ConstraintString = ConstraintString & mvarConstraintName(CountVar)
                    Next CountVar
                    Return ConstraintString
                End If
        End Select
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : LoadJctTypeMDHeader   purpose : Load header grid with junction type
    '             specific settings
    ' Inputs    : LocalGrid - Calling proc grid;  GridCol - col # after save
    '             ParamNum: Model Data param to be headed
    '---------------------------------------------------------------------------------------
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
        ' Adds the header cells for one parameter, advancing GridCol once per cell, so GridCol
        ' ends on the last column written. The cell counts match what FillJctTypeMDGrid appends
        ' for each parameter.
        If EXE_Mode Then On Error Resume Next

        With LocalGrid
            Select Case ParamNum
                Case jctscreenlistItems.jctscreenlistScreenType
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Screen" & vbNewLine & "Type"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistFlowArea
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Flow" & vbNewLine & "Area"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Flow Area" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistR_D
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "R/D"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistCdA
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistLossType
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Model"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistLossValue
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Value"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistRefDensity
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbNewLine & "Density"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbNewLine & "Density Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistCurveParams
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Independent" & vbNewLine & "Variable"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Ind. Variable" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dependent" & vbNewLine & "Variable"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dep. Variable" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Five constant columns, a to e, match the five padded values written for loss
                ' constants.
                Case jctscreenlistItems.jctscreenlistLossConstants
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant a"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant b"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant c"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant d"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant e"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistBaseArea
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistOptFlag
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbNewLine & "Level"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistOptConstraint
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Design" & vbNewLine & "Requirements"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctscreenlistItems.jctscreenlistCostDBDesc
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbNewLine & "Library"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

            End Select 'ParamNum
        End With
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : SetJctTypeMDParam
    ' Purpose   : Set and resort the selected parameters
    '---------------------------------------------------------------------------------------
    '
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        ' Selecting adds the id at the end if it is not already listed. Deselecting removes it and
        ' shifts later ids down one; for example, A, B, C with B removed becomes A, C. Selecting
        ' an id already present, or deselecting one that is absent, changes nothing.
        If EXE_Mode Then On Error Resume Next

        Dim Index As Integer
        Dim Counter As Integer

        Index = MDParamIndex(Param)

        If Selected And Index = 0 Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Selected = False And Index > 0 Then 'Remove
            For Counter = Index + 1 To mvarNumMDParameters
                mvarMDParameters(Counter - 1) = mvarMDParameters(Counter)
            Next Counter
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : MDParamIndex
    ' Purpose   : Return the selected parameter index
    '---------------------------------------------------------------------------------------
    '
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        ' Returns the 1-based position of the id, or 0 when it is not selected.
        If EXE_Mode Then On Error Resume Next

        Dim Index As Integer

        MDParamIndex = 0
        For Index = 1 To mvarNumMDParameters
            If mvarMDParameters(Index) = Param Then
                MDParamIndex = Index
                Exit For
            End If
        Next Index
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetJctTypeMDParamDictionary
    ' Purpose   : Returns a dictionary of the parameter IDs and the descriptor
    '---------------------------------------------------------------------------------------
    '
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
        ' Fills the dictionary with the screen's selectable parameter ids and their display names.
        ' The sizing ids are added only when automated sizing is in use. Dictionary.Add fails on a
        ' key that is already present, so the dictionary must not hold these ids yet.
        If EXE_Mode Then On Error Resume Next

        With LocalDictionary
            .Add(jctscreenlistItems.jctscreenlistScreenType, "Screen Type")
            .Add(jctscreenlistItems.jctscreenlistFlowArea, "Flow Area")
            .Add(jctscreenlistItems.jctscreenlistR_D, "R/D")
            .Add(jctscreenlistItems.jctscreenlistCdA, "CdA")
            .Add(jctscreenlistItems.jctscreenlistLossType, "Loss Model")
            .Add(jctscreenlistItems.jctscreenlistLossValue, "Loss Value")
            .Add(jctscreenlistItems.jctscreenlistRefDensity, "Reference Density")
            .Add(jctscreenlistItems.jctscreenlistBaseArea, "Base Area")
            .Add(jctscreenlistItems.jctscreenlistCurveParams, "Curve Fit Parameters")
            .Add(jctscreenlistItems.jctscreenlistLossConstants, "Polynomial Constants")
            If IsAutomatedSizingUsedAny() Then
                .Add(jctscreenlistItems.jctscreenlistOptFlag, "Sizing Level")
                .Add(jctscreenlistItems.jctscreenlistOptConstraint, "Design Requirement List")
                .Add(jctscreenlistItems.jctscreenlistCostDBDesc, "Cost Library")
            End If
        End With
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : JctTypeMDParamIsSelected
    ' Purpose   : Returns if the item is selected
    '---------------------------------------------------------------------------------------
    '
    Friend Function JctTypeMDParamIsSelected(iMDParam As Integer) As Boolean

        JctTypeMDParamIsSelected = MDParamIndex(iMDParam) > 0

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : SelectJctTypeMDParamsInListBox
    ' Purpose   : Selects junction type specific parameters in the Listbox
    ' Inputs    : LocalList - listbox object in the calling module that needs to be set.
    '---------------------------------------------------------------------------------------
    '
    Friend Sub SelectJctTypeMDParamsInListBox(LocalList As RENVEVIACheckedListBox)

        ' Checks each list item whose Value is a selected parameter id and unchecks the rest.
        With LocalList
            For ItemIndex As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(ItemIndex, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(ItemIndex).Value))
            Next
        End With 'LocalList
    End Sub

    '----------------------------------------------------------------------------
    'Purpose: Return the calling string (custom header) for this junction
    'type.
    '----------------------------------------------------------------------------
    '
    Public Function GetCustomHeader() As String

        GetCustomHeader = "[Screen List]"

    End Function

    '----------------------------------------------------------------------------
    'Purpose: Parse the junction properties for this junction type
    'in a custom data line.
    'Input: string
    'Output: Loaded properties
    '----------------------------------------------------------------------------
    '
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        ' Reads the screen fields from a data line in the order BuildJctTypeData writes them,
        ' advancing IPos past each field. The Get*Data helpers report problems through ErrFlag.
        ' After reading, it applies the ConvertFromArrowInput reset and the variable-K conversion,
        ' then computes the base area once.
        If EXE_Mode Then On Error Resume Next

        Dim ConstraintNum As Integer
        Dim ConstraintCount As Integer
        Dim TempString As String
        Dim TempInt As Integer
        Dim TempSingle As Single
        Dim ConvertFromArrowInput As Boolean
        Dim OrigLoadFlag As Boolean

        'do not react to internal change
        OrigLoadFlag = LoadFlag
        ' LoadFlag stops CalcBaseArea from running on each base area field. The FlowArea and
        ' RestrictedArea setters still reconvert to ft² as they are assigned.
        LoadFlag = True
        ConvertFromArrowInput = False
        Call GetIntegerData(DataString, IPos, SepType, ScreenType, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
        ' Goes through the setter, so a curve loss type switches the ScreenType just read to 4.
        LossType = TempInt
        Call GetIntegerData(DataString, IPos, SepType, PressureType, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag, True)
        ' A pressure type of 0 flags the line for the reset of curve units and constants at the
        ' end.
        If PressureType = 0 Then ConvertFromArrowInput = True
        Call GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag, True)
        Call GetSingleData(DataString, IPos, SepType, MaxGraphX, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, CurveFitType, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, NumCurveFitConsts, ErrFlag)
        ' Constants are read straight into the array; the count from the line must not exceed its
        ' size, which is five after InitializeJctType.
        For ConstraintNum = 0 To NumCurveFitConsts - 1
            Call GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(ConstraintNum), ErrFlag)
        Next ConstraintNum
        ' The area is assigned before its units, so the units setter is the one that computes the
        ' final ft² value from both.
        Call GetSingleData(DataString, IPos, SepType, RestrictedArea, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, RestrictedAreaUnits, ErrFlag, True)
        Call GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        ' Flow area follows the same order, value then units, and each setter reconverts
        ' ScreenFlowAreaSqFt.
        FlowArea = TempSingle
        Call GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
        FlowAreaUnits = TempString

        'R/D, user loss value
        Call GetSingleData(DataString, IPos, SepType, R_D, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        LossValueUser = TempSingle
        'Transfer the old K-Fixed value into the K-Factor
        If (OrigFileAppNum = appNumbers.appNumberArrow AndAlso ConvertFromVer = 2) And LossType < 2 Then
            ' For lines from appNumberArrow at conversion version 2 with a non-curve loss type,
            ' the first constant is moved into the user K field directly and then cleared. This
            ' leaves the solver K at the value just read.
            mvarUserLossValue = mvarCurveFitConstant(0)
            mvarCurveFitConstant(0) = 0
        End If
        Call GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
        BaseAreaType = TempInt
        Call GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        BaseAreaValue = TempSingle
        'BaseAreaUnits
        Call GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
        BaseAreaUnits = TempString
        ' The multiplier table is emptied before ParseDataSetData reads its own block; the
        ' diameter unit factor is then taken from the new X units.
        Call ClearAllLossMultipliers(False)
        Call mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)
        Call SetLossMultDiamUnitFactor()

        ' Sizing level, design requirements and cost library are read only for full lines,
        ' matching BuildJctTypeData with CustomJctDataOnly False.
        If CustomJctDataOnly = False Then
            Call GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, ConstraintCount, ErrFlag)
            For ConstraintNum = 1 To ConstraintCount
                Call GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
                ' Names pass through AddFluidComma here, just as BuildJctTypeData passes them
                ' through RemoveFluidComma when writing.
                TempString = AddFluidComma(TempString, True)
                Call AddConstraint(TempString)
            Next ConstraintNum
            Call GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(TempString, True)
        End If

        'Older files will need to keep the default reference density.
        Call GetIntegerData(DataString, IPos, SepType, TempInt, ErrFlag)
        ' The reference density value and units are read only when the type read reports ErrFlag
        ' 0; otherwise the current settings stay.
        If ErrFlag = 0 Then
            RefDensityType = CType(TempInt, refdensityEnum)
            Call GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag, True)
        End If

        ' When flagged, both curve types become 1, their units "None" and the constants zero.
        ' JctPropertiesOK then reports a polynomial curve loss value as undefined until constants
        ' are entered.
        If ConvertFromArrowInput = True Then
            PressureType = 1
            PressureUnits = "None"
            FlowType = 1
            FlowUnits = "None"
            For ConstraintNum = 0 To NumCurveFitConsts - 1
                mvarCurveFitConstant(ConstraintNum) = 0
            Next ConstraintNum
        End If

        'Variable K is not supported for screens; convert to a constant K
        If LossType = 2 Then
            ' The LossType setter leaves ScreenType alone for 1, so it stays 4 from when the curve
            ' type was read.
            LossType = 1
            LossValueUser = 0
            If ParentJctIndex > 0 Then
                'we changed the loss type; set the parent junction to undefined
                JctObj(ParentJctIndex).Defined = False
            End If
        End If
        LoadFlag = False
        'compute the base screen area
        Call CalcBaseArea()
        'reset the load flag
        LoadFlag = OrigLoadFlag
    End Sub

    '----------------------------------------------------------------------------
    'Purpose: Initialize any properties specific to a junction
    'Input: Junction name (string), maximum number of pipes, special
    'condition
    '----------------------------------------------------------------------------
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
        ' Resets the screen fields to defaults and returns the type name, pipe limit and special
        ' condition (-1) through its ByRef arguments. The loss multiplier table is replaced with a
        ' new empty one.
        If EXE_Mode Then On Error Resume Next

        Dim CountVar As Integer

        LoadFlag = False
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = -1 'Default value on initialization

        ScreenType = 0
        ' LossType 1 through the setter leaves ScreenType 0, giving a sharp-edged plate with
        ' constant K.
        LossType = 1

        'Set the default junction data.
        PressureType = ParameterData.PressureType
        PressureUnits = "None"
        FlowType = ParameterData.FlowType
        FlowUnits = "None"
        MaxGraphX = -1

        CurveFitType = 1
        NumCurveFitConsts = 5
        ' Sizes the constants to five entries, matching the five columns FillJctTypeMDGrid writes.
        ReDim mvarCurveFitConstant(NumCurveFitConsts - 1)
        For CountVar = 0 To NumCurveFitConsts - 1
            mvarCurveFitConstant(CountVar) = 0
        Next CountVar
        RestrictedArea = 0
        RestrictedAreaUnits = "None"
        mvarFlowArea = 0
        mvarFlowAreaUnits = "None"
        ' An R_D of -1 marks r/D as not entered; JctPropertiesOK requires it to be positive for
        ' round-edged plates.
        R_D = -1
        mvarUserLossValue = 0
        mvarBaseAreaType = 0
        mvarBaseAreaValue = 0
        mvarBaseAreaUnits = "None"
        mvarBaseAreaSqFt = 0

        ' The new table starts with four Y groups: loss multiplier, actual loss, CdA multiplier
        ' and actual CdA.
        mvarLossMultipliers = New RawDataSet
        With mvarLossMultipliers
            .ResetNumYGroups(4)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
            .YUnits(3) = "None"
            .YUnits(4) = "None"
        End With
        mvarLossMultiplierValue = 1

        mvarOptimizeFlag = 0
        Call ClearConstraints()
        JctCostDBDesc = "NA"

        RefDensityType = refdensityEnum.NoCorrection
        RefDensityUserUnits = "None"
        JctHasPipeValues = False
        JctHasRestrictedArea = True
        JctHasCostData = True
        JctHasConstraints = True
        JctSupportsSpecialCondition = False
        JctSupportsTransientData = False
        JctHasEvents = False
        JctDirectionalType = True
        JctSupportsReferencePressure = False
        ' Goes through the property, so an attached parent junction gets -1 too.
        TransientSpecialCondition = -1
    End Sub

    Public Sub TransientUpdate()
    End Sub

    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
        ' Out-of-range indexes are ignored; unlike AddConstraint, the new name is not trimmed.
        If Index > 0 And Index <= mvarNumConstraints Then
            mvarConstraintName(Index) = NewName
        End If
    End Sub

    ''' <summary>
    ''' Builds the comma-separated data line that ParseJctTypeData reads back field for field in the
    ''' same order. The builder starts empty and every field is appended with a leading comma, so
    ''' the line begins with a comma. The sizing block is left out when CustomJctDataOnly is True,
    ''' and the reference density fields come last either way.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String

        Dim ReturnString As New System.Text.StringBuilder
        Dim Indexvar As Integer
        If EXE_Mode Then On Error Resume Next

        ReturnString.Append("")
        ReturnString.Append("," & CDecimalWrite(ToSTR(ScreenType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(LossType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(PressureType)))
        ReturnString.Append("," & PressureUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(FlowType)))
        ReturnString.Append("," & FlowUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(CurveFitType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))
        For Indexvar = 0 To NumCurveFitConsts - 1
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarCurveFitConstant(Indexvar))))
        Next Indexvar
        ReturnString.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        ReturnString.Append("," & RestrictedAreaUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(mvarFlowArea)))
        ReturnString.Append("," & mvarFlowAreaUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(R_D)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
        ReturnString.Append("," & mvarBaseAreaUnits.Trim)
        ' The multiplier table writes its own block, which ParseDataSetData reads back.
        ReturnString.Append("," & mvarLossMultipliers.BuildDataSetData(True))
        If CustomJctDataOnly = False Then
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
            For Indexvar = 1 To mvarNumConstraints
                ' Requirement names and the cost library pass through RemoveFluidComma;
                ' ParseJctTypeData applies AddFluidComma to them.
                ReturnString.Append("," & RemoveFluidComma(mvarConstraintName(Indexvar), "", True))
            Next Indexvar
            ReturnString.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
        End If
        ' The reference density type is written as its integer value and read back with CType.
        ReturnString.Append("," & CDecimalWrite(ToSTR(CInt(RefDensityType))))
        ReturnString.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
        ReturnString.Append("," & RefDensityUserUnits.Trim)
        Return ReturnString.ToString
    End Function

    ''' <summary>
    ''' Keeps the raw data reference in step with the loss model. Curve models (2 and 3) register a
    ''' reference for this junction in the current scenario, and other models remove it. RawDataKey
    ''' becomes "None" when no data set was registered or the reference was removed, and an empty
    ''' key does nothing.
    ''' </summary>
    Public Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)
        If EXE_Mode Then On Error Resume Next

        Dim iDataSet As Integer

        If EmptyString(RawDataKey) = False Then
            If LossType = 2 Or LossType = 3 Then
                iDataSet = RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber, 1)
                If iDataSet = 0 Then
                    RawDataKey = "None"
                End If
            Else
                RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber)
                RawDataKey = "None"
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------
    'Purpose: Fill in a junction pop-up display of junction properties.
    'Input: Flag type (Integer), 0 = model, 1 = optimize, 2 = all
    'Output: String array
    '----------------------------------------------------------------------------
    '
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object
        ' Builds the pop-up lines in a string array filled from index 1, with a matching id per
        ' line in PopupArrayId, and sets NumJctTypePopUpLines to the number of lines used.
        ' TypeFlag 2 adds lines for unset values that the other flags leave out.
        If EXE_Mode Then On Error Resume Next

        Dim NoneString As String
        Dim NumStrings As Integer
        Dim PointNumber As Integer
        Dim ItemNumber As Integer
        Dim sepTypeString As String
        Dim PopupString() As String
        Dim PopupArrayId() As Integer

        If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            sepTypeString = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            sepTypeString = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If
        NoneString = "Unspecified"

        ' Room for 27 lines after index 0.
        NumStrings = 27
        ReDim PopupString(NumStrings)
        ReDim PopupArrayId(NumStrings)

        ItemNumber = 0

        ItemNumber = ItemNumber + 1
        PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistScreenType
        Select Case ScreenType

            Case 0
                PopupString(ItemNumber) = "Screen Type: Perforated Plate (Sharp-Edged)"

            Case 1
                PopupString(ItemNumber) = "Screen Type: Perforated Plate (Round-Edged)"
                If R_D > 0 Then
                    ItemNumber = ItemNumber + 1
                    PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistR_D
                    PopupString(ItemNumber) = "r/D= " & ToSTR(R_D)
                End If

            Case 2
                PopupString(ItemNumber) = "Screen Type: Circular Wire Screen"

            Case 3
                PopupString(ItemNumber) = "Screen Type: Silk Thread Screen"

            Case 4
                PopupString(ItemNumber) = "Screen Type: User Specified"
        End Select

        Select Case LossType
            Case 1
                ' A negative K, such as the -1 set for an undefined constant K, is left off.
                If mvarUserLossValue >= 0 Then
                    ItemNumber = ItemNumber + 1
                    PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistLossType
                    PopupString(ItemNumber) = "K= " & ToSTR(mvarUserLossValue)
                End If
            Case 2, 3
                ItemNumber = ItemNumber + 1
                PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistLossType
                PopupString(ItemNumber) = PopupCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits))
                ItemNumber = ItemNumber + 1
                PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistLossConstants
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If NumCurveFitConsts = 0 Then
                        PopupString(ItemNumber) = "Constants= " & NoneString
                    Else
                        PopupString(ItemNumber) = "Constants= " & ToSTR(CurveFitConstant(0))
                        For PointNumber = 1 To NumCurveFitConsts - 1
                            PopupString(ItemNumber) = PopupString(ItemNumber) & sepTypeString & ToSTR(CurveFitConstant(PointNumber))
                        Next PointNumber
                    End If
                ElseIf CurveFitType = 2 Then
                    PopupString(ItemNumber) = "Loss Data: X-Y Interpolated"
                End If
                ' Reference density is listed only for mass flow or pressure curves, and the
                ' no-correction case is left off when TypeFlag is 0.
                If FlowType = 1 Or PressureType = 1 Then
                    'Display reference density only if we need to adjust density for loss.
                    Select Case RefDensityType
                        Case refdensityEnum.NoCorrection
                            If TypeFlag <> 0 Then
                                ItemNumber = ItemNumber + 1
                                PopupString(ItemNumber) = "Reference Density= No Correction"
                            End If
                        Case refdensityEnum.WaterAtSTP
                            ItemNumber = ItemNumber + 1
                            PopupString(ItemNumber) = "Reference Density= Water @STP"
                        Case refdensityEnum.UserSpecified
                            ItemNumber = ItemNumber + 1
                            PopupString(ItemNumber) = "Reference Density= " & RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(8, RefDensityUserUnits)
                    End Select
                End If
        End Select

        If TypeFlag = 2 Then
            If mvarLossMultipliers.NumDataPoints > 0 Then
                ItemNumber = ItemNumber + 1
                PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistLossMultipliers
                PopupString(ItemNumber) = "Losses Change with Diameter"
            End If
        End If

        If UnitsExist(FlowAreaUnits) Then
            ItemNumber = ItemNumber + 1
            PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistFlowArea
            PopupString(ItemNumber) = "Flow Area: " & ToSTR(mvarFlowArea) & " " & GetCustomDisplayUnit(1, mvarFlowAreaUnits)
        Else
            If TypeFlag = 2 Then
                ItemNumber = ItemNumber + 1
                PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistFlowArea
                PopupString(ItemNumber) = "Flow Area: " & NoneString
            End If
        End If
        If UnitsExist(RestrictedAreaUnits) Then
            ItemNumber = ItemNumber + 1
            PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistCdA
            PopupString(ItemNumber) = "CdA= " & ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
        Else
            If TypeFlag = 2 Then
                ItemNumber = ItemNumber + 1
                PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistCdA
                PopupString(ItemNumber) = "CdA= " & NoneString
            End If
        End If
        ' Base area is listed for an explicit area or diameter, and for every base area type when
        ' TypeFlag is 2.
        If mvarBaseAreaType >= 2 Or TypeFlag = 2 Then
            ItemNumber = ItemNumber + 1
            PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistBaseArea
            Select Case BaseAreaType
                Case 2
                    PopupString(ItemNumber) = "Base Area= " & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, BaseAreaUnits)
                Case 3
                    PopupString(ItemNumber) = "Base Diameter= " & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, BaseAreaUnits)
                Case 0
                    If TypeFlag = 2 Then
                        PopupString(ItemNumber) = "Base Area= Upstream Pipe Area"
                    End If
                Case 1
                    If TypeFlag = 2 Then
                        PopupString(ItemNumber) = "Base Area= Downstream Pipe Area"
                    End If
            End Select
        End If
        ' Loss type and loss value are built as a pair, with the loss type name appended to the
        ' line before the value line. For constant K on a user-specified screen, the value line is
        ' withdrawn by stepping ItemNumber back; the K line added earlier covers that case.
        ItemNumber = ItemNumber + 1
        PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistLossType
        PopupString(ItemNumber) = "Loss Type= "

        ItemNumber = ItemNumber + 1
        PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistLossValue
        Select Case LossType
            Case 1
                PopupString(ItemNumber - 1) = PopupString(ItemNumber - 1) & "K Factor"
                If ScreenType <> 4 Then
                    ' LossValue in input mode returns the user K, which for calculated screens is
                    ' the value UpdateLossFactor computed.
                    PopupString(ItemNumber) = "Loss Value= " & LossValue(diaChangeEnum.diaInput)
                Else
                    ItemNumber = ItemNumber - 1
                End If
            Case 2
                PopupString(ItemNumber - 1) = PopupString(ItemNumber - 1) & "K Variable"
                PopupString(ItemNumber) = "Loss Value= Variable"
            Case 3
                PopupString(ItemNumber - 1) = PopupString(ItemNumber - 1) & "Polynomial"
                PopupString(ItemNumber) = "Loss Value= Variable"
        End Select

        'Display Optimization Data only if we are using the sizing system.
        If IsAutomatedSizingUsedAny() Then
            ' With automated sizing, the sizing level and requirement count are always listed,
            ' naming the requirement when there is exactly one. Without it, only the cost report
            ' choice is listed, and only when full cost information is on.
            Select Case mvarOptimizeFlag
                Case 2, 3
                    ItemNumber = ItemNumber + 1
                    PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistOptFlag
                    If mvarOptimizeFlag = 3 Then
                        PopupString(ItemNumber) = "Sizing Level= Cost Used in Sizing"
                    Else
                        PopupString(ItemNumber) = "Sizing Level= Cost Report Only"
                    End If
                Case 5
                    ItemNumber = ItemNumber + 1
                    PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistOptFlag
                    PopupString(ItemNumber) = "Sizing Level= Sized"
                Case Else
                    ItemNumber = ItemNumber + 1
                    PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistOptFlag
                    PopupString(ItemNumber) = "Sizing Level= None"
            End Select

            'Display even if no constraints exist
            ItemNumber = ItemNumber + 1
            PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistOptConstraint
            PopupString(ItemNumber) = "# Design Requirements= " & ToSTR(mvarNumConstraints)
            If NumConstraints = 1 Then
                PopupString(ItemNumber) = PopupString(ItemNumber) & " (" & mvarConstraintName(1) & ")"
            End If
        Else
            If ShowFullCostInfo() = True Then
                Select Case mvarOptimizeFlag
                    Case 2
                        ItemNumber = ItemNumber + 1
                        PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistOptFlag
                        PopupString(ItemNumber) = "Cost Report= Included"
                    Case Else
                        ItemNumber = ItemNumber + 1
                        PopupArrayId(ItemNumber) = jctscreenlistItems.jctscreenlistOptFlag
                        PopupString(ItemNumber) = "Cost Report= Not Included"
                End Select
            End If
        End If
        'set the number of lines displayed on pop-up
        NumJctTypePopUpLines = ItemNumber
        FillJctTypePopUp = PopupString
    End Function

    '----------------------------------------------------------------------------
    'Purpose: Copy properties from another Jct.
    'Input: Junction object reference
    '----------------------------------------------------------------------------
    '
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Integer = 0)
        ' Copies screen data from another junction when that junction is a screen. CopyLevel 6
        ' copies only the curve settings and returns without any recompute. Other levels copy the
        ' full screen data, including multipliers and sizing data, then recompute the base area
        ' and loss factor.
        If EXE_Mode Then On Error Resume Next

        Dim ItemCount As Integer
        Dim Temp As Boolean

        Temp = LoadFlag
        LoadFlag = True 'do not react to internal changes
        If OtherJct.JctType = JunctionTypeEnum.SCREEN_LOSS Then
            With OtherJct.JScreen
                If CopyLevel = 6 Then
                    PressureType = .PressureType
                    PressureUnits = .PressureUnits
                    FlowType = .FlowType
                    FlowUnits = .FlowUnits
                    MaxGraphX = .MaxGraphX

                    CurveFitType = .CurveFitType
                    NumCurveFitConsts = .NumCurveFitConsts
                    For ItemCount = 0 To NumCurveFitConsts - 1
                        mvarCurveFitConstant(ItemCount) = .CurveFitConstant(ItemCount)
                    Next ItemCount
                    RefDensityType = .RefDensityType
                    RefDensityUserValue = .RefDensityUserValue
                    RefDensityUserUnits = .RefDensityUserUnits
                    LoadFlag = Temp
                    Exit Sub
                End If
                ' ScreenType is copied first; the LossType setter that follows switches it to 4
                ' when the source uses a curve model.
                ScreenType = .ScreenType
                LossType = .LossType
                PressureType = .PressureType
                PressureUnits = .PressureUnits
                FlowType = .FlowType
                FlowUnits = .FlowUnits
                MaxGraphX = .MaxGraphX
                CurveFitType = .CurveFitType
                NumCurveFitConsts = .NumCurveFitConsts
                For ItemCount = 0 To NumCurveFitConsts - 1
                    mvarCurveFitConstant(ItemCount) = .CurveFitConstant(ItemCount)
                Next ItemCount
                RefDensityType = .RefDensityType
                RefDensityUserValue = .RefDensityUserValue
                RefDensityUserUnits = .RefDensityUserUnits
                ' Each area is assigned before its units, so the units setter computes the ft²
                ' value from both.
                RestrictedArea = .RestrictedArea
                RestrictedAreaUnits = .RestrictedAreaUnits

                FlowArea = .FlowArea
                FlowAreaUnits = .FlowAreaUnits

                R_D = .R_D
                LossValueUser = .LossValueUser

                BaseAreaType = .BaseAreaType
                BaseAreaValue = .BaseAreaValue
                BaseAreaUnits = .BaseAreaUnits

                Call ClearAllLossMultipliers(False)
                ' The existing table object is emptied and filled from the source's table with
                ' CopyMeFrom, and its unit factor is then refreshed.
                mvarLossMultipliers.CopyMeFrom(.LossMultipliers)
                Call SetLossMultDiamUnitFactor()

                Call CopyOptimizationData(OtherJct.JScreen)
            End With
        End If
        ' As in CopyJctTypeDataFromGrid, a loss type of 0 becomes constant K with an undefined
        ' user K of -1.
        If LossType = 0 Then
            LossType = 1
            LossValueUser = -1
        End If
        LoadFlag = False
        Call CalcBaseArea()
        ' UpdateLossFactor runs only when the screen is attached to a positive parent index.
        If ParentJctIndex > 0 Then
            Call UpdateLossFactor()
        End If
        LoadFlag = Temp
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : CopyOptimizationData
    ' Purpose   : copy the sizing flag and constraint list from another screen
    '---------------------------------------------------------------------------------------
    '
    Public Sub CopyOptimizationData(ByRef OtherScreen As Screen_Cls)
        If EXE_Mode Then On Error Resume Next

        Dim iConstraint As Integer
        Dim ConstraintString As String
        Dim CountVar As Integer

        ' Replaces this screen's sizing level and requirement list with the other screen's. Names
        ' are re-added through AddConstraint, so they are trimmed and empty ones dropped.
        With OtherScreen
            ' copy the screen optimization information
            ClearConstraints()
            mvarOptimizeFlag = .OptimizeFlag
            iConstraint = .NumConstraints
            For CountVar = 1 To iConstraint
                ConstraintString = .ConstraintName(CountVar)
                AddConstraint(ConstraintString)
            Next CountVar
        End With

    End Sub

    '----------------------------------------------------------------------------
    'Purpose: Verify that the junction has the correct connections.
    'Output: Boolean
    '----------------------------------------------------------------------------
    '
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean

        ' A screen needs exactly two pipes with opposite-signed numbers and a nonzero first pipe.
        ' For example, 3 and -5 give signs summing to 0 and pass, while 3 and 5 sum to 2 and fail.
        JctConnectionsOK = True
        With Parent
            If .NumberOfPipes <> 2 Then JctConnectionsOK = False
            If Math.Sign(Parent.PipeNumber(1)) + Math.Sign(Parent.PipeNumber(2)) <> 0 Then JctConnectionsOK = False
            If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False
        End With
        ' Keeps the type's pipe count in step with the parent.
        If NumJctTypePipes <> Parent.NumberOfPipes Then
            NumJctTypePipes = Parent.NumberOfPipes
        End If

        ' The entry is written without resizing the arrays, so the list must have been reset by
        ' GetPropertyDefinedString with -2 beforehand.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK = True Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If
    End Function

    '----------------------------------------------------------------------------
    'Purpose: Verify that the junction properties are specified.
    'Output: Boolean
    '----------------------------------------------------------------------------
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean

        ' Checks the screen's required inputs and appends one property-definition entry per check.
        ' It returns False if any required input is missing.
        Dim ConstsDefined As Boolean
        Dim PointNum As Integer
        Dim DSHandle As Integer

        JctPropertiesOK = True

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Flow Area"
        ' Flow area is required only for constant K on a calculated screen type, where
        ' UpdateLossFactor needs it.
        If UnitsExist(FlowAreaUnits) = False And LossType = 1 And ScreenType < 4 Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        If ScreenType = 1 Then
            'R/D is required for the round-edged plate
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "r/D"
            If R_D <= 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Loss Value"
        Select Case LossType
            Case 0
                If mvarUserLossValue <= 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            Case 1
                ' A negative constant K is marked undefined. On a calculated screen it fails the
                ' check only when extended results are not allowed.
                If mvarUserLossValue < 0 Then
                    If ScreenType = 4 Or Not AllowExtendedResults Then
                        JctPropertiesOK = False
                    End If
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            Case 2, 3 'Any curve type
                ConstsDefined = False
                ' X-Y curves need more than one point in the parent's raw data set, and polynomial
                ' curves need at least one nonzero constant.
                If CurveFitType = 2 Then
                    'Verify that XY data exist
                    DSHandle = RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
                    If DSHandle > 0 Then
                        If RawDataManager(DSHandle).NumDataPoints > 1 Then
                            ConstsDefined = True
                        End If
                    End If
                Else
                    'Determine if any constants are non-zero
                    For PointNum = 0 To NumCurveFitConsts - 1
                        If mvarCurveFitConstant(PointNum) <> 0 Then
                            ConstsDefined = True
                            Exit For
                        End If
                    Next PointNum
                End If
                If ConstsDefined = False Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If

        End Select
        ' Reference density is checked only for the resistance curve model; a user value needs a
        ' positive density and valid units.
        If LossType = 3 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Reference Density"
            Select Case RefDensityType
                Case refdensityEnum.NoCorrection
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                Case refdensityEnum.WaterAtSTP
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                Case refdensityEnum.UserSpecified
                    If RefDensityUserValue <= 0 Or UnitsExist(RefDensityUserUnits) = False Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
            End Select
        End If

        ' Explicit base areas (types 2 and 3) need a positive value and valid units; pipe-based
        ' types are not checked here.
        If mvarBaseAreaType >= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Base Area"
            If mvarBaseAreaValue <= 0 Or UnitsExist(mvarBaseAreaUnits) = False Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

    End Function

    '----------------------------------------------------------------------------
    'Purpose: Build the snippet of data that sets the current Jct identity from
    'the current "parent" object.
    'Inputs: ActionType - the action type integer code
    'Output: String (appended to the "scenario string")
    '----------------------------------------------------------------------------
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        ' Merges the screen's fields from a scenario string and its parent's string, reading both
        ' in step and letting CompareDataString append each result to ReturnString. Slots 1 to 9
        ' come first, then a variable block counted from slot 9, then slots 11 to 19 and the raw
        ' data id at slot 20. Unless ActionType is 3, slots 21 and 22, a second variable block and
        ' slot 24 follow, and slots 25 to 27 close the list. With ActionType 4, slots taken from
        ' the scenario record its name through SetDataOrigin.
        If EXE_Mode Then On Error Resume Next

        Dim ReturnString As String
        Dim Str1 As String
        Dim Str2 As String
        Dim CountVar As Integer
        Dim FieldCounter As Integer
        Dim AppNum As Integer
        Dim Code As Integer
        Dim DataItemNum As Integer
        Dim ScenarioDataSource As datasourceEnum
        Dim SlotNumber As Integer
        Dim CounterEndCode As Integer
        Dim CountZero As Boolean

        ReturnString = ""
        ' Without a scenario app number, both data versions default to this type's version number.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If
        CountZero = False
        For CountVar = 1 To 9
            'get the next dataitem in each
            Call GetStringData(ScenarioString, IPos, SepType, Str1, Code, True)
            Call GetStringData(ParentString, ParentPos, SepType, Str2, DataItemNum, True)
            If CountVar = 9 Then
                Call SetCounterFieldInfo(ActionType, 1, FieldCounter, IPos, ScenarioString, AppNum, ParentPos, ParentString, SepType, Str1, Str2, Code, CounterEndCode, 0)
                If CountZero Then
                    Code = 0
                    Str1 = "0"
                End If
            ElseIf CountVar = 3 Then
                ' Slot 3 is tested for a zero count. A zero from a scenario with app number 6 and
                ' data version 0 is rewritten as 1. Any other zero in the scenario field, or in
                ' the parent field when the scenario field is empty, sets CountZero, which forces
                ' the slot 9 counter to 0.
                If Not String.IsNullOrEmpty(Str1) Then 'testing to see if it is a counter variable
                    If CInteger(Str1, False) = 0 Then
                        If ScenarioAppNum = 6 And ScenarioDataVer = 0 Then
                            Str1 = ToSTR(1)
                        Else
                            CountZero = True
                        End If
                    End If
                ElseIf Not String.IsNullOrEmpty(Str2) Then
                    If CInteger(Str2, False) = 0 Then
                        CountZero = True
                    End If
                End If
            Else
                ' CounterEndCode is reset for ordinary fields, so only the counter fields pass one
                ' on.
                CounterEndCode = 0
            End If
            Call CompareDataString(ActionType, ReturnString, Str1, Str2, ScenarioDataSource, JctTypeDataSource, Code, DataItemNum, CounterEndCode)
            If ActionType = 4 And ScenarioDataSource = datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(CountVar, ScenarioName)
            End If

        Next CountVar

        SlotNumber = 1410
        Call CompareVariableDataString(ActionType, 1, SlotNumber, 1, ReturnString, FieldCounter, IPos, ScenarioString, AppNum, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, CounterEndCode, CountZero, -999)

        For CountVar = 11 To 19
            Call GetStringData(ScenarioString, IPos, SepType, Str1, Code, True)
            Call GetStringData(ParentString, ParentPos, SepType, Str2, DataItemNum, True)
            Call CompareDataString(ActionType, ReturnString, Str1, Str2, ScenarioDataSource, JctTypeDataSource, Code, DataItemNum, 0)
            If ActionType = 4 And ScenarioDataSource = datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(CountVar, ScenarioName)
            End If
        Next CountVar

        'Read the RawData data ID.
        SlotNumber = 20
        ' ScenarioMgr merges the raw data id in its own format, and the result is appended as is.
        Str1 = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, ScenarioDataSource, JctTypeDataSource, ScenarioName)
        ReturnString = ReturnString & Str1

        If ActionType = 4 And ScenarioDataSource = datasourceEnum.datasourceScenario Then
            Call SetDataOrigin(SlotNumber, ScenarioName)
        End If

        If ActionType <> 3 Then
            For CountVar = 21 To 22
                Call GetStringData(ScenarioString, IPos, SepType, Str1, Code, True)
                Call GetStringData(ParentString, ParentPos, SepType, Str2, DataItemNum, True)
                If CountVar = 22 Then
                    Call SetCounterFieldInfo(ActionType, 1, FieldCounter, IPos, ScenarioString, AppNum, ParentPos, ParentString, SepType, Str1, Str2, Code, CounterEndCode, 0)
                Else
                    CounterEndCode = 0
                End If
                Call CompareDataString(ActionType, ReturnString, Str1, Str2, ScenarioDataSource, JctTypeDataSource, Code, DataItemNum, CounterEndCode)
                If ActionType = 4 And ScenarioDataSource = datasourceEnum.datasourceScenario Then
                    Call SetDataOrigin(CountVar, ScenarioName)
                End If
            Next CountVar
            SlotNumber = 1423
            Call CompareVariableDataString(ActionType, 1, SlotNumber, 1, ReturnString, FieldCounter, IPos, ScenarioString, AppNum, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, CounterEndCode, False, -999)
            For CountVar = 24 To 24
                Call GetStringData(ScenarioString, IPos, SepType, Str1, Code, True)
                Call GetStringData(ParentString, ParentPos, SepType, Str2, DataItemNum, True)
                Call CompareDataString(ActionType, ReturnString, Str1, Str2, ScenarioDataSource, JctTypeDataSource, Code, DataItemNum, 0)
                If ActionType = 4 And ScenarioDataSource = datasourceEnum.datasourceScenario Then
                    Call SetDataOrigin(CountVar, ScenarioName)
                End If
            Next CountVar
        End If
        For CountVar = 25 To 27
            Call GetStringData(ScenarioString, IPos, SepType, Str1, Code, True)
            Call GetStringData(ParentString, ParentPos, SepType, Str2, DataItemNum, True)
            Call CompareDataString(ActionType, ReturnString, Str1, Str2, ScenarioDataSource, JctTypeDataSource, Code, DataItemNum, 0)
            If ActionType = 4 And ScenarioDataSource = datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(CountVar, ScenarioName)
            End If
        Next CountVar

        BuildJctTypeScenarioData = ReturnString
    End Function

    ''' <summary>
    ''' Maps scenario slot numbers to data-origin entries. Several slots share one entry, and slots
    ''' not listed are ignored.
    ''' </summary>
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error Resume Next

        Select Case SlotNumber
            Case 1
                mvarDataOrigin(6) = ScenarioName
            Case 2, 16
                mvarDataOrigin(2) = ScenarioName
            Case 3, 4, 5, 6
                mvarDataOrigin(4) = ScenarioName
            Case 8, 9, 10
                mvarDataOrigin(5) = ScenarioName
            Case 11, 12
                mvarDataOrigin(9) = ScenarioName
            Case 13, 14
                mvarDataOrigin(8) = ScenarioName
            Case 15
                mvarDataOrigin(7) = ScenarioName
            Case 17, 18, 19
                mvarDataOrigin(10) = ScenarioName
            Case 20 'Raw Data ID
                mvarDataOrigin(13) = ScenarioName
            Case 21
                mvarDataOrigin(11) = ScenarioName
            Case 22, 23
                mvarDataOrigin(12) = ScenarioName
            Case 24
                mvarDataOrigin(14) = ScenarioName
        End Select
    End Sub

    ''' <summary>
    ''' Adds one diameter row across the four Y groups. The group 1 call returns the point number
    ''' that the other three calls attach their values to.
    ''' </summary>
    Public Sub AddLossMultiplier_Arrow(ByVal Diam As Single, ByVal Multiplier As Single, ByVal LossActual As Single, ByVal CdAMultiplier As Single, ByVal CdAActual As Single)
        If EXE_Mode Then On Error Resume Next

        Dim DataPointNum As Integer
        Dim ReturnPointNum As Integer

        With mvarLossMultipliers
            DataPointNum = .AddXYData(Diam, Multiplier, 1, -2, False)
            ReturnPointNum = .AddXYData(Diam, LossActual, 2, DataPointNum, False)
            ReturnPointNum = .AddXYData(Diam, CdAMultiplier, 3, DataPointNum, False)
            ReturnPointNum = .AddXYData(Diam, CdAActual, 4, DataPointNum, False)
        End With
    End Sub

    'CdA multiplier, same methodology as the loss multiplier
    Public ReadOnly Property CdAMultiplier() As Single
        Get
            If IsAutomatedSizingUsedAny() Then
                If mvarCdAMultiplierValue > 0 Then
                    CdAMultiplier = mvarCdAMultiplierValue
                Else
                    CdAMultiplier = 1
                End If
            Else
                CdAMultiplier = 1
            End If
        End Get
    End Property

    Private Sub Class_Initialize_Renamed()

        ' Takes the type name from JunctionTypeText and allows at most two pipes.
        JctTypeName = JunctionTypeText(14)
        mvarMaxNumPipes = 2

        mvarNumMDParameters = 0
        JctTypeVerNum = 8

    End Sub

    Public Sub New()
        MyBase.New()
        ' The origin arrays are sized before Class_Initialize_Renamed runs, covering the indexes 0
        ' to 14 that SetDataOrigin uses.
        ReDim mvarDataOrigin(14)
        ReDim mvarDataOriginDisplay(14)
        Class_Initialize_Renamed()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : SetMDDefaults
    ' Purpose   : Initiates the default array
    '---------------------------------------------------------------------------------------
    '
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        ' Builds the default selection: NumBefore common ids, then the eight screen ids, then
        ' NumAfter common ids, with CommonArray read 1-based across both common groups. For
        ' example, with NumBefore 2 and NumAfter 1 the list holds 11 ids, and CommonArray(3) lands
        ' in slot 11.
        If EXE_Mode Then On Error Resume Next

        Dim Counter As Integer
        Dim NumCommon As Integer

        NumCommon = 8
        mvarNumMDParameters = NumBefore + NumCommon + NumAfter
        ReDim mvarMDParameters(mvarNumMDParameters)
        For Counter = 1 To NumBefore
            mvarMDParameters(Counter) = CommonArray(Counter)
        Next Counter
        mvarMDParameters(NumBefore + 1) = jctscreenlistItems.jctscreenlistScreenType
        mvarMDParameters(NumBefore + 2) = jctscreenlistItems.jctscreenlistFlowArea
        mvarMDParameters(NumBefore + 3) = jctscreenlistItems.jctscreenlistR_D
        mvarMDParameters(NumBefore + 4) = jctscreenlistItems.jctscreenlistCdA
        mvarMDParameters(NumBefore + 5) = jctscreenlistItems.jctscreenlistLossType
        mvarMDParameters(NumBefore + 6) = jctscreenlistItems.jctscreenlistLossValue
        mvarMDParameters(NumBefore + 7) = jctscreenlistItems.jctscreenlistCurveParams
        mvarMDParameters(NumBefore + 8) = jctscreenlistItems.jctscreenlistLossConstants
        For Counter = 1 To NumAfter
            mvarMDParameters(NumBefore + NumCommon + Counter) = CommonArray(NumBefore + Counter)
        Next Counter
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : ClearAllJctTypeMDParams
    ' Purpose   : reset to the base array.
    '---------------------------------------------------------------------------------------
    '
    Public Sub ClearAllJctTypeMDParams()
        ' Leaves a count of 0 with slots 0 and 1, so SetJctTypeMDParam can grow the array.
        If EXE_Mode Then On Error Resume Next

        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)
    End Sub

    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
    End Sub

    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)
            ' The ft² value is recomputed only when the units are valid; otherwise it keeps its
            ' previous value.
            mvarRestrictedArea = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
        End Set
    End Property

    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarRestrictedAreaUnits = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
        End Set
    End Property

    '---------------------------------------------------------------------------------------
    ' Procedure : ConvertI4MDParam
    ' Purpose   : Convert previous MDParam Enumerations to the current scheme.
    '---------------------------------------------------------------------------------------
    '
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        ' Ids are returned unchanged.
        ConvertI4MDParam = OldI4Param
        Return OldI4Param
    End Function

    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
    Public ReadOnly Property SpecialConditionOptions() As Dictionary(Of SpecCondEnum, String)
        Get
            ' Created empty on first access; this class adds no entries to it.
            If mvarSpecialConditionOptions Is Nothing Then mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
            Return mvarSpecialConditionOptions
        End Get
    End Property

    ''' <summary>
    ''' For a calculated screen, checks that the flow area in ft² is smaller than the reduced solver
    ''' area of each connected pipe with a positive area. The first violation adds one bulleted
    ''' message to ErrorList and ends the scan. An exception is caught and leaves the result False.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        Dim returnValue As Boolean = True
        Dim tempArray As String()
        Dim count As Integer
        Try
            Dim BaseArea As Double
            Dim Index As Integer
            If ScreenType <> 4 Then
                ' the screen flow area must be less than the area of the connected pipes
                If FlowArea > 0 Then
                    If UnitsExist(FlowAreaUnits) Then
                        If Parent.NumberOfPipes > 0 Then
                            BaseArea = FlowArea * Convert_To_Feet_Squared(FlowAreaUnits)
                            For Index = 1 To Parent.NumberOfPipes
                                ' For example, a 0.6 ft² screen fails against a 0.5 ft² pipe;
                                ' pipes that report no area are skipped.
                                If PipeObj(Parent.PipeIndex(Index)).Area(diaChangeEnum.diaSolverReduced) > 0 Then
                                    If BaseArea >= PipeObj(Parent.PipeIndex(Index)).Area(diaChangeEnum.diaSolverReduced) Then
                                        returnValue = False
                                        ErrorList = ErrorList & Chr(149) & " Screen area must be less than flow area of connected pipes." & vbCrLf
                                        Exit For
                                    End If
                                End If
                            Next Index
                        End If
                    End If
                End If
            End If

            ' add the error messages to the property definition list
            If ErrorList.Length > 0 Then
                ' Every message, including any already in ErrorList on entry, becomes an undefined
                ' property entry. Each message ends in vbCrLf, so the last piece of the split
                ' holds no message and is skipped. Mid drops the first two characters of
                ' each piece.
                tempArray = ErrorList.Split(New String() {ControlChars.CrLf}, StringSplitOptions.None)
                For count = 0 To tempArray.Count - 2
                    mvarNumPropDefs += 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    mvarPropDefString(mvarNumPropDefs) = Mid(tempArray(count), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If

            CheckDataConsistency = returnValue
        Catch

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------
    ' Screen junction parameter list items
    '-----------------------------------------------------------------------------------------------
    '
    Private Enum jctscreenlistItems
        ''' <summary>
        ''' These ids tag screen rows in the edit grid, pop-up lines and model data selections.
        ''' CopyJctTypeDataFromGrid, FillJctTypeMDGrid and GetMDParameterValue switch on them, so no
        ''' two members may share a value.
        ''' </summary>
        jctscreenlistSpecialCondition = 101
        jctscreenlistLossType = 102
        jctscreenlistLossValue = 103
        jctscreenlistCurveParams = 104
        jctscreenlistLossConstants = 105
        jctscreenlistScreenType = 106
        jctscreenlistR_D = 107
        jctscreenlistFlowArea = 108
        jctscreenlistCdA = 109
        jctscreenlistBaseArea = 110
        jctscreenlistOptFlag = 111
        jctscreenlistOptConstraint = 112
        jctscreenlistLossMultipliers = 113
        jctscreenlistCostDBDesc = 114
        jctscreenlistRefDensity = 115
    End Enum

End Class
