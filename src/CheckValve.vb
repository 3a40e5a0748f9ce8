' Holds a check valve junction's inputs and working state: user-entered values with their unit
' strings, feet-based copies used by the solver, inertia and spring model parameters, transient
' bookkeeping and deceleration curve-fit data. Property setters keep derived values in step. The
' restricted-area and area-unit setters recompute RestrictedAreaSqFt, the ID-unit setter
' recomputes IDSolver and calls UpdateLossFactor, the base-area setters call CalcBaseArea, and a
' changed BaseAreaSqFt calls UpdateLossFactor. FillJctTypeGrid writes a text summary of these
' settings into a property grid. LossValue returns either the user or the solver loss value, and
' setting LossValueUser makes the two equal again.
Partial Friend Class CheckValve

    Public CloseFlowrateSolver As Single
    Friend DecelData As Generic.List(Of Double)
    Public Deceleration As Single
    Public DecelStarted As Boolean
    Public DecelStartTime As Single
    Public DecelStopTime As Single
    Public FinalVelForDecel As Single
    Public LastCv As Single
    Public LastKv As Single
    Public MaxClosingVelocity As Single
    Public OldTheta As Single
    Public OldXPos As Single
    Public PrevTheta As Single
    Public PrevXPos As Single
    Public ResetCheckValve As Boolean
    Public TransientStartTime As Single
    Public TransientState As Integer

    Public LastK As Single

    Public ValveType As Integer
    ''' <summary>
    ''' Maps FlowType to the unit family code passed to GetCustomDisplayUnit: 0 gives 4, 1 gives 5
    ''' and 2 gives 3. Any other FlowType is never assigned, so the function returns the Integer
    ''' default of 0.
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
    ''' Returns 6 only when PressureType is 1. For every other PressureType the function returns the
    ''' Integer default of 0, and that 0 goes to GetCustomDisplayUnit as the pressure family.
    ''' </summary>
    Private Function GetPressureUnitFamily() As Integer

        If PressureType = 1 Then GetPressureUnitFamily = 6
    End Function
    ''' <summary>
    ''' Backing value for LossType. FillJctTypeGrid chooses which valve-model rows to write from
    ''' this value.
    ''' </summary>
    Private mvarLossType As Integer 'local copy
    Public PressureType As Integer 'local copy
    Public PressureUnits As String 'local copy
    Public FlowType As Integer 'local copy
    Public FlowUnits As String 'local copy
    Public MaxGraphX As Single 'local copy
    Public CurveFitType As Integer 'local copy
    Public NumCurveFitConsts As Integer 'local copy
    ''' <summary>
    ''' Read through CurveFitConstant, and FillJctTypeGrid indexes it from 0 to NumCurveFitConsts -
    ''' 1, so the constants are zero-based.
    ''' </summary>
    Private mvarCurveFitConstant() As Single 'local copy
    Public ValveState As Integer 'local copy
    Private mvarRestrictedArea As Single 'local copy
    Private mvarRestrictedAreaUnits As String 'local copy
    Public DeltaPressureType As Integer 'local copy
    Public DeltaPressure As Single 'local copy
    Public DeltaPressureUnits As String 'local copy
    Public CloseVelocity As Single 'local copy
    Public CloseVelocityUnits As String 'local copy
    Public AllowOpenInTransient As Integer 'local copy
    Private mvarUserLossValue As Single 'local copy
    Private mvarBaseAreaType As Integer 'local copy
    Private mvarBaseAreaValue As Single 'local copy
    Private mvarBaseAreaUnits As String 'local copy
    ''' <summary>
    ''' Assigned through LossMultipliers, which also refreshes lossMultDiamUnitFactor. The grid
    ''' shows a "Loss Multipliers" row only when this set has at least one data point.
    ''' </summary>
    Private mvarLossMultipliers As RawDataSet   'local copy
    Private mvarValveLossVsTheta As RawDataSet       'local copy
    Public ValveCvVsTheta As RawDataSet     'only needed in GUI. Not used in solver.
    Private mvarValveLossVsTranslation As RawDataSet   'local copy
    Public ValveCvVsTranslation As RawDataSet     'only needed in GUI. Not used in solver.
    Private mvarOptimizeFlag As Integer 'local copy
    Private mvarNumConstraints As Integer 'local copy
    Private mvarConstraintName() As String 'local copy
    Public JctCostDBDesc As String 'local copy
    Public RefDensityType As GlobalDeclarations.refdensityEnum
    Public RefDensityUserValue As Single
    Public RefDensityUserUnits As String
        Public FD As Single
    Public FL As Single 'local copy
    Private mvarID As Single 'local copy
    Private mvarIDUnits As String 'local copy
    Public PctDependentValues As Integer 'local copy
    Private mvarTransientSpecialCondition As Integer 'local copy
    Public AbsoluteTime As Integer 'local copy
    Private mvarNumMDParameters As Integer 'local copy
    Private mvarMDParameters() As Integer 'local copy
    Private mvarMDStore As DynamicArray
    Public PrCrack As Single 'local copy
    ''' <summary>
    ''' Written only through BaseAreaSqFt, whose setter ignores a value equal to the current one.
    ''' </summary>
    Private mvarBaseAreaSqFt As Single 'local copy
    ''' <summary>
    ''' Reset to the user value whenever LossValueUser is set. LossValue returns it for the solver
    ''' and solver-reduced modes.
    ''' </summary>
    Private mvarSolverLossValue As Single 'local copy

    ''' <summary>
    ''' Feet-squared copy of RestrictedArea, recomputed by both the area setter and the units
    ''' setter. While the units string does not pass UnitsExist, this field keeps its previous
    ''' value.
    ''' </summary>
    Public RestrictedAreaSqFt As Single

    Public XtSolver As Single
    Public XtpSolver As Single
        ''' <summary>
        ''' ID converted with Convert_To_Feet. Only the IDUnits setter recomputes it, so ID must be
        ''' assigned before IDUnits for the new diameter to reach the solver. When the units do not
        ''' pass UnitsExist, it is set to 0.
        ''' </summary>
        Public IDSolver As Single
        Private ZetaSum As Single   'Only used in line size solver
    Public FP As Single
    Public FR As Single
        Public ReV As Single
        Public JctHasPipeValues As Boolean
        Public JctHasRestrictedArea As Boolean
        Public JctHasConstraints As Boolean
        Public JctHasEvents As Boolean
        Public JctHasCostData As Boolean
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
        Public JctSupportsReferencePressure As Boolean

        'Connection type properties

        Public JctDirectionalType As Boolean
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
        Public ParentJctIndex As Integer
    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer      'Local copy

    Public NumJctTypePopUpLines As Integer
    Private mvarStoredLossValueUser As Single 'local copy
    Private mvarStoredRestrictedArea As Single 'local copy

    Private lossMultDiamUnitFactor As Single
    Private mvarLossMultiplierValue As Single
    Private mvarCdAMultiplierValue As Single
    Private mvarFLMultiplierValue As Single
    Private mvarIDMultiplierValue As Single
    Public LossAreaUnits As String

    Private LoadFlag As Boolean

    Public LossAreaMultiplier As Single             'Allows user to vary area used for base area K values.


    Public SteadyCV As Single
    Public SteadyK As Single
    Public SteadyKv As Single
    Public TransientExistsOpening As Boolean
    Public TransientExistsClosing As Boolean
    Public TransientExists As Boolean
    'General Junction Properties used in all solvers

    Public DeltaPressureSolver As Single
    Public StartIndex As Integer
    Public OutputVolFlowAcc As Single
    Public OutputMassFlowAcc As Single

    'Property Definition data
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String

    Private mvarPropDefStatus() As Integer

    'Data source

    'Check Valve specific
    Public ValveInertiaModel As checkvalveInertiaType

    Public DiskWeightLbf As Single
    Public DiskWeightUser As Single
    Public DiskWeightUserUnits As String

    Public DiskAreaFt2 As Single
    Public DiskAreaUser As Single
    Public DiskAreaUserUnits As String

    Public LengthToCGFt As Single
    Public LengthToCGUser As Single
    Public LengthToCGUserUnits As String

    Public SpringConstant As Single
    Public SpringConstantUser As Single '' lbf/in
    Public LeverCGLocationFt As Single
    Public LeverCGLocationUser As Single
    Public LeverCGLocationUserUnits As String
    Public LeverTotalWeightlbf As Single
    Public LeverTotalWeightUser As Single
    Public LeverTotalWeightUserUnits As String
    Public LeverTotalInertia As Single
    Public LeverTotalInertiaUser As Single
    Public LeverTotalInertiaUserUnits As String
    Public LeverAngle As Single

    Public SpringConstantUserUnitsInteger As checkvalveSpringConstantUnits
    Public SpringConstantUserUnits As String 'Used for output display only 

    Public ValveClosedTorque As Single
    Public ValveClosedTorqueUser As Single
    Public ValveClosedTorqueUserUnitsInteger As checkvalveTorqueUnits
    Public ValveClosedTorqueUserUnits As String 'Used for output display only -- only units of foot-lbf allowed

    Public ThetaS As Single
    Public ThetaMin As Single
    Public ThetaMax As Single
    Public ValveOrientationAngle As Single
    Public ValveOrientationType As checkvalveOrientation

    Public DiskInertia As Single
    Public DiskInertiaUser As Single
    Public DiskInertiaUserUnits As String

    Public SwingCheckValveClosedOnTorque As Boolean
    Public TransCheckValveClosedOnForce As Boolean
    Public SteadyTheta As Single
    Public DynamicPerformanceDataSource As Integer    'Computed (0) or User Defined (1)
    Public DiaForDecel As Single
    Public SteadyVelForDecel As Single
    Public DecelWindowSize As Single
    Public DecelWindowSizeTimeSteps As Integer

    Public DiskWeightUser_Trans As Single
    Public DiskWeightUserUnits_Trans As String
    Public DiskMass As Single
    Public DiskAreaUser_Trans As Single
    Public DiskAreaUserUnits_Trans As String
    Public ZeroForceLengthFt As Single
    Public FullCloseLengthFt As Single
    Public MaxTravelLengthFt As Single
    Public MaxTravelLengthUser As Single
    Public MaxTravelLengthUserUnits As String
    Public SpringConstantUser_Trans As Single '' lbf/in
    Public SpringConstantUserUnits_Trans As String
    Public ValveClosedSpringForce As Single
    Public ValveClosedForceUser As Single
    Public ValveClosedForceUserUnits As String

    Public IncludeFluidMass As Boolean
    Public XPosMax As Single
    Public XPosMin As Single
    Public SteadyXPos As Single

    Public FluidMass As Single
    Friend FluidMassType As GlobalDeclarations.checkvalveFluidMassType
    Public FluidMassUser As Single
    Public FluidMassUserUnits As String
    Public CalcFluidMass As Single

    Public PerformanceDataType As GlobalDeclarations.checkvalvePerformanceDataType
    Public MinFullOpenVelocity As Single
    Public MinFullOpenVelocityUser As Single
    Public MinFullOpenVelocityUserUnits As String

    Public IncludeSpring As Boolean

    '=====================================
    'Deceleration curve fit properties
    Public DecelMaxGraphX As Single
    Public DecelCurveFitType As Integer
        Public DecelNumCurveFitConsts As Integer
    Private mvarDecelCurveFitConstant() As Single
    Private mvarDecelUserRawData As RawDataSet
    Private mvarSpecialConditionOptions As Generic.Dictionary(Of GlobalDeclarations.SpecCondEnum, String)

    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon)

        ' In EXE_Mode, On Error Resume Next continues with the next statement after a runtime
        ' error, so one failing grid row does not stop the rows after it.
        If EXE_Mode Then On Error Resume Next

        Dim Index As Integer
        Dim bFlag As Boolean
        Dim bHeaderFlag As Boolean
        Dim sepCharacter As String
        Dim tempStringSingle As String
        Dim tempString As String

        '*********************************************************************************
        'Elevation
        If DecimalSymbol <> GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma) Then
            ' Curve-fit constants are joined with a comma unless the locale decimal symbol is
            ' itself a comma, in which case a colon is used. For example, constants 1,5 and 2
            ' display as "1,5:2" rather than the ambiguous "1,5,2".
            sepCharacter = GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)
        Else
            sepCharacter = GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.septypeColon)
        End If

        With GEGrid
            ' Walks the rows from the bottom up because RemoveItem shifts later rows up; going
            ' downward keeps the indices of rows not yet visited valid. Column 3 holds the label.
            ' "Inlet Elevation" is renamed to "Elevation" and "Outlet Elevation" is removed, so
            ' the junction shows a single elevation row.
            For Index = .Rows - 1 To 0 Step -1
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, Index, 3) = "Inlet Elevation" Then
                    .TextMatrix(Index, 3) = "Elevation"
                ElseIf .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, Index, 3) = "Outlet Elevation" Then
                    .RemoveItem(Index)
                End If
            Next Index
        End With

        '*********************************************************************************
        'Type
        tempStringSingle = "Unspecified"
        ' Opens the "Valve Model" section. tempStringSingle ("Unspecified") is the placeholder
        ' text for every row below that has no usable value.
        bHeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Valve Model", 0, 0)

        'Valve Model
        Select Case Me.LossType

            Case lossTypeEnum.udefConstantLossEnum
                ' Each constant-loss type writes one row prefixed Cv, Kv or K. A negative user
                ' loss value leaves the row out entirely instead of showing "Unspecified".
                If mvarUserLossValue >= 0 Then bFlag = AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "Cv = " & ToSTR(mvarUserLossValue), 0, GridRows.ggrowCheckValveLossValue, "")
            Case lossTypeEnum.udefKvEquationEnum
                If mvarUserLossValue >= 0 Then bFlag = AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "Kv = " & ToSTR(mvarUserLossValue), 0, GridRows.ggrowCheckValveLossValue, "")
            Case lossTypeEnum.udefConstantKEnum
                If mvarUserLossValue >= 0 Then bFlag = AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "K = " & ToSTR(mvarUserLossValue), 0, GridRows.ggrowCheckValveLossValue, "")
            Case lossTypeEnum.udefCurveFitFofThetaEnum, lossTypeEnum.udefCurveFitFofXposnEnum
                ' Both curve-fit loss types share one description string built from the loss,
                ' pressure and flow types. The display units come from the family codes returned
                ' by GetPressureUnitFamily and GetFlowUnitFamily.
                tempString = Junction_Mod.GEGridCommonString(Me.LossType, Me.PressureType, Me.FlowType, GetCustomDisplayUnit(Me.GetPressureUnitFamily, Me.PressureUnits), GetCustomDisplayUnit(Me.GetFlowUnitFamily, FlowUnits))
                bFlag = AddCheckBoxGridRow(GEGrid, "Variable Loss Type", tempString, 0, GridRows.ggrowCheckValveLossValue, "")
                If CurveFitType = Junction_Mod.CurveFitTypeEnum.udefCurveCharnEnum Or CurveFitType = Junction_Mod.CurveFitTypeEnum.cfDienerEnum Then
                    ' With no constants the row reads "Unspecified". Otherwise constant 0 is
                    ' written first and indices 1 to N-1 are appended with the separator. For
                    ' example, constants 0.5, 2 and 3 with a comma separator give "0.5,2,3".
                    If NumCurveFitConsts = 0 Then
                        bFlag = AddCheckBoxGridRow(GEGrid, "Constants", tempStringSingle, 0, GridRows.ggrowCurveFitConstants, "")
                    Else
                        tempString = ToSTR(Me.CurveFitConstant(0))
                        For Index = 1 To NumCurveFitConsts - 1
                            tempString = tempString & sepCharacter & ToSTR(Me.CurveFitConstant(Index))
                        Next Index
                        bFlag = AddCheckBoxGridRow(GEGrid, "Constants", tempString, 0, GridRows.ggrowCurveFitConstants, "")
                    End If
                ElseIf CurveFitType = Junction_Mod.CurveFitTypeEnum.udefCurveXYFofPositionEnum Then
                    ' The X-Y interpolated curve has no constants to list, so its row shows fixed
                    ' text instead.
                    bFlag = AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, GridRows.ggrowCurveFitConstants, "")
                End If

                ' The reference-density row is written only for the curve-fit loss types, because
                ' this Select sits inside that Case. A RefDensityType outside the three listed
                ' values adds no row.
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        bFlag = AddCheckBoxGridRow(GEGrid, "Reference Density", "No Correction", 0, GridRows.ggrowJctRefDensity, "")
                    Case refdensityEnum.WaterAtSTP
                        bFlag = AddCheckBoxGridRow(GEGrid, "Reference Density", "Water @STP", 0, GridRows.ggrowJctRefDensity, "")
                    Case refdensityEnum.UserSpecified
                        bFlag = AddCheckBoxGridRow(GEGrid, "Reference Density", "User Specified (" & RefDensityUserValue.ToString() & " " & RefDensityUserUnits & ")", 0, GridRows.ggrowJctRefDensity, "")
                End Select

        End Select

        'Closure Velocity
        If UnitsExist(CloseVelocityUnits) And CloseVelocity <> 0 Then
            ' The closure velocity is shown only when its units pass UnitsExist and its value is
            ' nonzero. A zero value shows "Unspecified" even when units are set.
            bFlag = AddCheckBoxGridRow(GEGrid, "Closure Velocity", ToSTR(CloseVelocity) & " " & GetCustomDisplayUnit(3, CloseVelocityUnits), 0, GridRows.ggrowCheckValveCloseVelocity, "")
        Else
            bFlag = AddCheckBoxGridRow(GEGrid, "Closure Velocity", tempStringSingle, 0, GridRows.ggrowCheckValveCloseVelocity, "")
        End If

        'Delta Pressure (pressure drop to re-open)
        If UnitsExist(DeltaPressureUnits) Then
            ' Unlike closure velocity, the re-open pressure drop is shown whenever its units
            ' exist, including a value of 0.
            bFlag = AddCheckBoxGridRow(GEGrid, "Delta Pressure to Re-open", ToSTR(DeltaPressure) & " " & GetCustomDisplayUnit(11, DeltaPressureUnits), 0, GridRows.ggrowCheckValveDeltaPressure, "")
        Else
            bFlag = AddCheckBoxGridRow(GEGrid, "Delta Pressure to Re-open", tempStringSingle, 0, GridRows.ggrowCheckValveDeltaPressure, "")
        End If

        'Loss Multipliers
        If mvarLossMultipliers.NumDataPoints > 0 Then
            bFlag = AddCheckBoxGridRow(GEGrid, "Loss Multipliers", "Losses Change with Diameter", 0, GridRows.ggrowCheckValveLossMultipliers, "")
        End If

        'Base Area
        Select Case mvarBaseAreaType
            ' User area and user diameter use different unit families (1 and 10) for display. The
            ' four pipe-based types show fixed text, and any other BaseAreaType writes no
            ' base-area row.
            Case baseareaEnum.udefBaseAreaEnum
                bFlag = AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, mvarBaseAreaUnits), 0, GridRows.ggrowCheckValveBaseArea, "")
            Case baseareaEnum.udefBaseDiameterEnum
                bFlag = AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, mvarBaseAreaUnits), 0, GridRows.ggrowCheckValveBaseArea, "")
            Case baseareaEnum.baseUpstreamPipeArea
                bFlag = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, GridRows.ggrowCheckValveBaseArea, "")
            Case baseareaEnum.baseDownstreamPipeArea
                bFlag = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, GridRows.ggrowCheckValveBaseArea, "")
            Case baseareaEnum.baseUpstreamPipeAreaRed
                bFlag = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, GridRows.ggrowCheckValveBaseArea, "")
            Case baseareaEnum.baseDownstreamPipeAreaRed
                bFlag = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, GridRows.ggrowCheckValveBaseArea, "")
        End Select

        'CdA
        If UnitsExist(RestrictedAreaUnits) Then
            ' Shows the raw RestrictedArea in the user's units, not RestrictedAreaSqFt.
            bFlag = AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits), 0, GridRows.ggrowCheckValveCda, "")
        Else
            bFlag = AddCheckBoxGridRow(GEGrid, "CdA", tempStringSingle, 0, GridRows.ggrowCheckValveCda, "")
        End If

        'Optional
        bHeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0)

        'Find out if we have any optional values
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        'Special Condition
        Select Case Parent.SpecialCondition
            ' A special condition outside these three values writes no row.
            Case checkSpecCondEnum.udefSpecCondNoneEnum
                bFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, GridRows.ggrowCheckValveSpecCond, "")
            Case checkSpecCondEnum.udefSpecCondFailedClosedEnum
                bFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "Failed Closed", 0, GridRows.ggrowCheckValveSpecCond, "")
            Case checkSpecCondEnum.udefSpecCondFailedOpenEnum
                bFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "Failed Open", 0, GridRows.ggrowCheckValveSpecCond, "")
        End Select

        'Cost
        If ShowFullCostInfo() Then
            ' The cost section appears only when ShowFullCostInfo is true. An optimize flag of 2
            ' reads "Included", and every other value reads "Not Included".
            bHeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            Select Case mvarOptimizeFlag
                Case 2
                    bFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, GridRows.ggrowOptimizeFlag, "")
                Case Else
                    bFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, GridRows.ggrowOptimizeFlag, "")
            End Select
        End If

    End Function


    ''' <summary>
    ''' The setter stores the raw value and, when units are known, multiplies it by the
    ''' Convert_To_Feet_Squared factor for mvarRestrictedAreaUnits to refresh RestrictedAreaSqFt.
    ''' </summary>
    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)
            mvarRestrictedArea = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Performs the same recompute as RestrictedArea, so area and units may be set in either order.
    ''' Whichever is set last, with valid units, determines RestrictedAreaSqFt.
    ''' </summary>
    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarRestrictedAreaUnits = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also copies the value onto the parent junction in JctObj when ParentJctIndex is above 0.
    ''' With an index of 0 or less, the value stays only on this object.
    ''' </summary>
    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            If Me.ParentJctIndex > 0 Then
                JctObj(Me.ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
            End If
        End Set
    End Property


    ''' <summary>
    ''' Converts the stored ID into IDSolver and calls UpdateLossFactor in input mode. Missing units
    ''' zero IDSolver and skip the loss update.
    ''' </summary>
    Public Property IDUnits() As String
        Get
            IDUnits = mvarIDUnits
        End Get
        Set(ByVal Value As String)
            mvarIDUnits = Value

            If UnitsExist(mvarIDUnits) Then
                Me.IDSolver = mvarID * Convert_To_Feet(IDUnits)
                UpdateLossFactor(GlobalDeclarations.diaChangeEnum.diaInput)
            Else
                Me.IDSolver = 0
            End If

        End Set
    End Property

    ''' <summary>
    ''' Stores the raw diameter only; IDSolver is not recomputed until IDUnits is set.
    ''' </summary>
    Public Property ID() As Single
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Single)
            mvarID = Value
        End Set
    End Property


    ''' <summary>
    ''' As the default property, obj(i) reads or writes mvarRepeatTransient(i). The index is passed
    ''' straight to the array without a range check.
    ''' </summary>
    Default Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            RepeatTransient = mvarRepeatTransient(Index)
        End Get
        Set(ByVal Value As Boolean)
            mvarRepeatTransient(Index) = Value
        End Set
    End Property


    ''' <summary>
    ''' Count of constraint names; ConstraintName treats them as 1-based.
    ''' </summary>
    Public ReadOnly Property NumConstraints() As Integer
        Get
            NumConstraints = mvarNumConstraints

        End Get
    End Property


    ''' <summary>
    ''' Valid indices run from 1 to mvarNumConstraints. For example, with 3 constraints, index 0 or
    ''' 4 returns "" and index 3 returns mvarConstraintName(3).
    ''' </summary>
    Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get

            ' Under EXE_Mode, an array error on a valid-looking index is skipped, and the property
            ' returns whatever was assigned before the error.
            If EXE_Mode Then On Error Resume Next

            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Returns early when the new value equals the stored one, so UpdateLossFactor runs only on a
    ''' real change. Setting 0.5 twice triggers one update, not two.
    ''' </summary>
    Public Property BaseAreaSqFt() As Single
        Get
            BaseAreaSqFt = mvarBaseAreaSqFt
        End Get
        Set(ByVal Value As Single)
            If mvarBaseAreaSqFt = Value Then Exit Property                   'Only set one way 

            mvarBaseAreaSqFt = Value

            UpdateLossFactor(GlobalDeclarations.diaChangeEnum.diaInput)

        End Set
    End Property

    ''' <summary>
    ''' The stored multiplier applies only when automated sizing is in use and the multiplier is
    ''' positive. A multiplier of 0 or -1, or no automated sizing, yields 1, which leaves losses
    ''' unscaled.
    ''' </summary>
    Public ReadOnly Property LossMultiplierValue() As Single
        Get

            If IsAutomatedSizingUsedAny() Then
                If mvarLossMultiplierValue > 0 Then LossMultiplierValue = mvarLossMultiplierValue Else LossMultiplierValue = 1
            Else
                LossMultiplierValue = 1
            End If

        End Get
    End Property


    ''' <summary>
    ''' The input modes return the user value and the solver modes return the solver value. A
    ''' diaChangeType outside these four cases returns the Single default of 0.
    ''' </summary>
    Public ReadOnly Property LossValue(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get

            Select Case diaChangeType

                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced : LossValue = mvarUserLossValue
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced : LossValue = mvarSolverLossValue

            End Select

        End Get

    End Property


    ''' <summary>
    ''' Setting the user loss value also overwrites mvarSolverLossValue. Any solver-side value
    ''' stored before is replaced by the user value.
    ''' </summary>
    Public Property LossValueUser() As Single
        Get
            LossValueUser = mvarUserLossValue
        End Get
        Set(ByVal Value As Single)
            mvarUserLossValue = Value
            mvarSolverLossValue = mvarUserLossValue
        End Set
    End Property

    ''' <summary>
    ''' Plain storage. Changing the loss type does not recompute the base area or the loss factor.
    ''' </summary>
    Public Property LossType() As Integer
        Get
            LossType = mvarLossType
        End Get
        Set(ByVal Value As Integer)
            mvarLossType = Value
        End Set
    End Property

    ''' <summary>
    ''' Every assignment calls SetLossMultDiamUnitFactor, so lossMultDiamUnitFactor follows the
    ''' newly assigned data set.
    ''' </summary>
    Public Property LossMultipliers() As RawDataSet

        Get
            LossMultipliers = mvarLossMultipliers
        End Get
        Set(ByVal Value As RawDataSet)
            mvarLossMultipliers = Value
            SetLossMultDiamUnitFactor()
        End Set
    End Property

    ''' <summary>
    ''' Type, value and units each call CalcBaseArea on assignment, so the derived base area follows
    ''' whichever of the three changed last.
    ''' </summary>
    Public Property BaseAreaType() As Integer
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(ByVal Value As Integer)
            mvarBaseAreaType = Value
            CalcBaseArea()
        End Set
    End Property

    ''' <summary>
    ''' Same recompute as BaseAreaType; setting the value before its units calls CalcBaseArea once
    ''' with the old units and again when the units arrive.
    ''' </summary>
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
    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    ''' <summary>
    ''' Valid indices run from 1 to mvarNumMDParameters. An index outside that range leaves the
    ''' return at the Integer default of 0.
    ''' </summary>
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get

            ' Under EXE_Mode, an array error inside the valid range is skipped and 0 is returned.
            If EXE_Mode Then On Error Resume Next

            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The index is passed straight to mvarTransientData, and the setter stores the given
    ''' RawDataSet reference as is.
    ''' </summary>
    Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            TransientData = mvarTransientData(Index)
        End Get
        Set(ByVal Value As RawDataSet)
            mvarTransientData(Index) = Value
        End Set
    End Property


End Class
