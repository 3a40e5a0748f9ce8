' Keeps the bend model data for one junction and turns it into loss factors, a base area and a CdA
' for the solver, and into text for edit grids, popups, model-data columns and data files. The
' base-area setters call CalcBaseArea, which assigns BaseAreaSqFt; that setter calls
' UpdateLossFactor, which recomputes the user or solver loss values, the loss and CdA multipliers,
' and the parent junction's solver CdA. LoadFlag is the shared switch that makes CalcBaseArea
' return at once. Bulk copies and file parsing raise it, set fields, then lower it and run
' CalcBaseArea once before restoring the caller's value. BuildJctTypeData writes the fields in a
' fixed comma order, and ParseJctTypeData, BuildJctTypeScenarioData and RemoveNonCustomData all
' depend on that order.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Friend Class Bend

#Region " Common Support for All Component Types "

    ''' <summary>
    ''' Row codes stored in the RowData of the edit grid. FillJctTypeGrid writes the literal numbers
    ''' 102 to 114 beside its rows, and CopyJctTypeDataFromGrid reads them back through these names,
    ''' so a value changed here must also change there. A checked row whose code has no Case in
    ''' CopyJctTypeDataFromGrid is passed over without copying anything.
    ''' </summary>
    Private Enum jctelbowlistItems                  'Property that are implemented on Bend instance
        jctelbowlistSpecialCondition = 101          'Special Condition
        jctelbowlistElbowType = 102                 'Bend Type (Smooth, Mitre, Knee, Custom, 3-K or Equivalent Length)
        jctelbowlistRD = 103                        'Ratio of Radius to Diameter
        jctelbowlistAngle = 104                     'Angle
        jctelbowlistLossValue = 105                 'Loss Factor (Resistance, K)
        jctelbowlistCdA = 106                       'Restricted Orifice CdA
        jctelbowlistBaseArea = 107                  'Base Area used in loss factor calculation
        jctelbowlistOptFlag = 108                   'Optimization of element by sizing program
        jctelbowlistOptConstraint = 109             'Optimization Constraints for element
        jctelbowlistLossMultipliers = 110           'Link diameter dependent loss factors
        jctelbowlistCostDBDesc = 111                'Name of Cost Database entry
        jctelbowlistDarby3KLossType = 112           'Type of Darby 3-K Loss
        jctelbowlistLossValue2 = 113
        jctelbowlistLossValue3 = 114
        jctelbowlistEquivLengthLossType = 115
        jctelbowlistEquivLengthAdjusted = 116
        jctelbowlistEquivLengthUnits = 117
    End Enum

    ''' <summary>
    ''' Any nonzero value raises LoadFlag, for example 1 or -1; only 0 lowers it. While LoadFlag is
    ''' raised, CalcBaseArea returns immediately, so the BaseAreaType, BaseAreaValue and
    ''' BaseAreaUnits setters store their values without deriving a new area or recomputing losses.
    ''' </summary>
    Public Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)

        LoadFlag = (LoadFlagValue <> 0)

    End Sub

    ''' <summary>
    ''' The setter mirrors the value onto the parent junction in JctObj when ParentJctIndex is
    ''' positive. With a zero or negative index, only this object keeps the value, so the parent
    ''' must be linked before the condition is set if it is to see it.
    ''' </summary>
    Public Property TransientSpecialCondition As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property

    ''' <summary>
    ''' RestrictedArea and RestrictedAreaUnits both recompute RestrictedAreaSqFt from the current
    ''' pair. The final square-foot value is therefore right whichever of the two is assigned last.
    ''' When UnitsExist rejects the units, the earlier RestrictedAreaSqFt is kept unchanged.
    ''' </summary>
    Public Property RestrictedArea As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)

            mvarRestrictedArea = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                'NOTE: Restricted area is stored internally as FT^2
                'set class level variable
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If

        End Set
    End Property

    Public Property RestrictedAreaUnits As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)

            ' Example: if the area is assigned first while the old units are still set,
            ' RestrictedAreaSqFt briefly holds the area converted with the old units. Assigning
            ' the new units here then recomputes it with the new factor, which is why copy and
            ' parse routines set the area before its units.
            mvarRestrictedAreaUnits = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                'NOTE: Restricted area is stored internally as FT^2
                'set class level variable
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If

        End Set
    End Property

#End Region

    Public ElbowType As Integer                 'type of elbow
    Public Angle As Single                      'Angle between in - out piping
    Public R_D As Single                        'Ratio of radius and diameter
    Public Darby3KLossType As Integer           'Darby3K Loss type
    Public EquivLengthLossType As Integer       'Equivalent length loss type
    Private mvarUserLossValue As Single         'user loss value
    Private mvarUserLossValue2 As Single        'second user loss value (Ki for 3-K, adjusted length for equivalent length)
    Private mvarUserLossValue3 As Single        'third user loss value (Kd for 3-K)
    Public EquivLengthUnits As String           'units of equivalent length
    ''' <summary>
    ''' Written only by SetupInitialSolverData, as the second loss value (the adjusted length)
    ''' multiplied by Convert_To_Feet of EquivLengthUnits.
    ''' </summary>
    Public EquivLengthSolver As Single          'equivalent length in feet used by solver
    Dim mvarRestrictedArea As Single            'Value of Restricted Area (area of orifices, etc)
    Dim mvarRestrictedAreaUnits As String       'Units of Restricted Area
    Private mvarBaseAreaType As Integer         'determines which area to use as reference for loss coefficients
    Private mvarBaseAreaValue As Single         'Area (user defined) if base area type is BaseTypeUserArea, = 0 otherwise
    Private mvarBaseAreaUnits As String         'Units for base area
    ''' <summary>
    ''' Diameter-dependent table with four Y groups: loss multiplier, actual loss, CdA multiplier
    ''' and actual CdA. The diameter lookups read groups 1 and 3.
    ''' </summary>
    Private mvarLossMultipliers As RawDataSet   'Loss Multiplier for diameter change
    Private LoadFlag As Boolean                 'signifies that data is being loading (do not calculate data during load)
    Private mvarOptimizeFlag As Integer         'Flag to determine optimization type (whether or not to size element)
    Private mvarNumConstraints As Integer       'number of optimization constraints for this element
    ''' <summary>
    ''' Constraint names are 1-based. Entries 1..mvarNumConstraints are live, and the accessors
    ''' never read index 0.
    ''' </summary>
    Private mvarConstraintName() As String      'holds name of each constraint
    Public JctCostDBDesc As String              'cost database reference
    Private mvarNumMDParameters As Integer      'number of active parameters
    ''' <summary>
    ''' A 1-based list of model-data column codes in display order. Index 0 is not used, and
    ''' mvarNumMDParameters gives the live count.
    ''' </summary>
    Private mvarMDParameters() As Integer       'holds codes for active parameters
    ''' <summary>
    ''' Snapshot of mvarMDParameters made by MakeTempJctTypeMDSettings and replayed by
    ''' ResetJctTypeMDToTempSettings.
    ''' </summary>
    Private mvarMDStore As DynamicArray         'manages active parameters for popup menus
    ''' <summary>
    ''' Base area in square feet, derived by CalcBaseArea. It holds -1 when no area can be derived,
    ''' and UpdateLossFactor does nothing unless the value is positive.
    ''' </summary>
    Private mvarBaseAreaSqFt As Single

    'Component/Type Specifications
    Public JctHasPipeValues As Boolean          'true if type has pipe-like data
    Public JctHasRestrictedArea As Boolean      'true if type has optional restricted area
    Public JctHasConstraints As Boolean         'true if type has optional optimization constraints
    Public JctHasEvents As Boolean              'true if type has optional junction events
    Public JctHasCostData As Boolean            'true if type has options cost database
    Public JctSupportsSpecialCondition As Boolean 'true if type supports general special conditions
    Public JctSupportsTransientData As Boolean  'true if type has transient capabilities
    Public JctSupportsTransientDataInOutfile As Boolean  'true if type has auto-generated transient capabilities that are included in the outfile
    Public JctSupportsReferencePressure As Boolean  'true if type can provide an overall pressure drop for scripting
    Public JctDirectionalType As Boolean        'true if type has directional properties

    Public NumTransientDataTypes As Integer     'number of supported external transient data types
    Public NumTransientOutput As Integer        'number of supported outfile transient values

    'Component/Type Indentification
    Public JctTypeName As String                'name of this model
    ''' <summary>
    ''' Set to 9 in the constructor. ParseJctTypeData reads the EquivLengthUnits field only from
    ''' data of version 9 or later, and BuildJctTypeScenarioData uses this number as the data
    ''' version when no scenario application number is given.
    ''' </summary>
    Public JctTypeVerNum As Integer             'version number of datafile writing for this type
    ''' <summary>
    ''' Index into JctObj of the owning junction. CalcBaseArea and UpdateLossFactor use its absolute
    ''' value and stop on 0. The TransientSpecialCondition setter and CopyJctTypeFrom act on the
    ''' parent only when the index is positive.
    ''' </summary>
    Public ParentJctIndex As Integer            'store index to parent
    Public NumJctTypePipes As Integer           'number of pipes attached to this type
    ''' <summary>
    ''' Set to 2 in the constructor and reported to callers by InitializeJctType.
    ''' </summary>
    Private mvarMaxNumPipes As Integer          'maximum pipes attached to this type
    Private mvarTransientSpecialCondition As Integer
    Public NumJctTypePopUpLines As Integer      'number of popup lines of this type

    'Component/POPUP Information
    Private mvarNumPropDefs As Integer          'number of property check items
    Private mvarPropDefString() As String       'property check string
    Private mvarPropDefStatus() As Integer      'status of property check

    ''' <summary>
    ''' Solver-side copies of the three loss values. The LossValueUser setters overwrite them with
    ''' the user values, and UpdateLossFactor writes mvarSolverLossValue for solver change types.
    ''' LossValue, LossValue2 and LossValue3 return these copies when asked for diaSolver or
    ''' diaSolverReduced.
    ''' </summary>
    Private mvarSolverLossValue As Single
    Private mvarSolverLossValue2 As Single
    Private mvarSolverLossValue3 As Single
    ''' <summary>
    ''' Derived from RestrictedArea and its units by their setters. UpdateLossFactor multiplies it
    ''' by the CdA multiplier before handing it to the parent junction with CdASolverSet.
    ''' </summary>
    Public RestrictedAreaSqFt As Single         'restricted area in FT^2

    ''' <summary>
    ''' Replacing the data set also recomputes lossMultDiamUnitFactor, because the new set may carry
    ''' different X units. Without that step, diameter lookups would scale diameters with the factor
    ''' of the old set.
    ''' </summary>
    Public Property LossMultipliers As RawDataSet
        Get
            LossMultipliers = mvarLossMultipliers
        End Get
        Set(ByVal Value As RawDataSet)
            mvarLossMultipliers = Value
            SetLossMultDiamUnitFactor()
        End Set
    End Property

    Public ReadOnly Property LossMultiplierValue As Single
        Get

            ' The stored multiplier is returned only when automated sizing is in use and the value
            ' is positive. Every other case yields 1, so a zero or negative stored value never
            ' scales a loss.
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

    Public Property BaseAreaSqFt As Single
        Get
            BaseAreaSqFt = mvarBaseAreaSqFt
        End Get
        Set(ByVal Value As Single)
            ' Only a real change triggers UpdateLossFactor(diaInput). CalcBaseArea assigns through
            ' this property only when its new value differs, so an unchanged area does not
            ' recompute losses.
            If mvarBaseAreaSqFt <> Value Then
                mvarBaseAreaSqFt = Value
                UpdateLossFactor(diaChangeEnum.diaInput)
            End If
        End Set
    End Property

    Public Property BaseAreaType As Integer
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(ByVal Value As Integer)
            ' A new base area type re-derives the area through CalcBaseArea, which returns at once
            ' while LoadFlag is raised. Assigning the value already stored does nothing.
            If mvarBaseAreaType <> Value Then
                mvarBaseAreaType = Value
                CalcBaseArea()
            End If
        End Set
    End Property

    Public Property BaseAreaValue As Single
        Get
            BaseAreaValue = mvarBaseAreaValue
        End Get
        Set(ByVal Value As Single)
            ' As with BaseAreaType, only a changed value re-derives the area. The value is only
            ' used by CalcBaseArea for BaseTypeUserArea and BaseTypeDiameter, and the pipe-based
            ' types reset it to 0.
            If mvarBaseAreaValue <> Value Then
                mvarBaseAreaValue = Value
                CalcBaseArea()
            End If
        End Set
    End Property

    Public Property BaseAreaUnits As String
        Get
            BaseAreaUnits = mvarBaseAreaUnits
        End Get
        Set(ByVal Value As String)
            ' A changed units string re-derives the area. The pipe-based types in CalcBaseArea
            ' reset the units to None.
            If mvarBaseAreaUnits <> Value Then
                mvarBaseAreaUnits = Value
                CalcBaseArea()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ChangeJctSpecificParams accepts only OPTIMIZE_NO_FLAG, OPTIMIZE_JUST_COST or
    ''' OPTIMIZE_COST_USED, but this setter itself stores any integer. ParseJctTypeData and
    ''' CopyOptimizationData write mvarOptimizeFlag directly without going through it.
    ''' </summary>
    Public Property OptimizeFlag As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)

            'must be trapped because value is set when data is read from file
            If EXE_Mode Then On Error Resume Next
            mvarOptimizeFlag = Value

        End Set
    End Property

    ''' <summary>
    ''' Count of live constraint names. It changes only through AddConstraint, RemoveConstraint and
    ''' ClearConstraints.
    ''' </summary>
    Public ReadOnly Property NumConstraints As Integer
        Get
            NumConstraints = mvarNumConstraints
        End Get
    End Property

    Default Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get

            If EXE_Mode Then On Error Resume Next
            ' Constraint names are 1-based. An index of 0, a negative index or one above
            ' mvarNumConstraints returns an empty string instead of reading the array. As the
            ' Default property, indexing the object directly with (i) gives the same value.
            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If

        End Get
    End Property

    Public ReadOnly Property NumMDParams As Integer
        Get

            NumMDParams = mvarNumMDParameters

        End Get
    End Property

    'define property that gets the variables held in the variable array
    Public ReadOnly Property MDParam(Index As Integer) As Integer
        Get

            If EXE_Mode Then On Error Resume Next
            ' An out-of-range index skips the assignment, so the property returns 0, the Integer
            ' default.
            If (Index > 0 And Index <= mvarNumMDParameters) Then
                MDParam = mvarMDParameters(Index)
            End If

        End Get
    End Property

    'GetConstraintIndexForJunction returns the index of the named constraint
    Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get

            Dim i As Integer

            If EXE_Mode Then On Error Resume Next

            ' Returns the 1-based position of the first name equal to ConstraintName, or 0 when
            ' nothing matches or the list is empty.
            GetConstraintIndexForJunction = 0
            For i = 1 To mvarNumConstraints
                If mvarConstraintName(i) = ConstraintName Then
                    GetConstraintIndexForJunction = i
                    Exit For
                End If
            Next i

        End Get
    End Property


    Public ReadOnly Property LossValue(Optional diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get

            ' diaInput and diaInputReduced return the user value; diaSolver and diaSolverReduced
            ' return the solver copy. A change type matching neither Case returns 0, the Single
            ' default. LossValue2 and LossValue3 below follow the same rule.
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    LossValue = mvarUserLossValue
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue = mvarSolverLossValue
            End Select
        End Get
    End Property

    Public ReadOnly Property LossValue2(Optional diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get

            ' The second value is Ki for 3-K bends and the adjusted length for equivalent-length
            ' bends.
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    LossValue2 = mvarUserLossValue2
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue2 = mvarSolverLossValue2
            End Select
        End Get
    End Property

    Public ReadOnly Property LossValue3(Optional diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get

            ' The third value is Kd for 3-K bends.
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    LossValue3 = mvarUserLossValue3
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue3 = mvarSolverLossValue3
            End Select
        End Get
    End Property

    Public Property LossValueUser As Single
        Get
            LossValueUser = mvarUserLossValue
        End Get
        Set(ByVal Value As Single)
            ' Writing the user value also resets the solver copy, so the solver sees the user
            ' value until UpdateLossFactor writes a new one. Code that writes mvarUserLossValue
            ' directly, as CopyJctTypeDataFromGrid, CopyJctTypeFrom and ParseJctTypeData do,
            ' leaves the solver copy untouched.
            mvarUserLossValue = Value
            mvarSolverLossValue = mvarUserLossValue
        End Set
    End Property

    Public Property LossValueUser2 As Single
        Get
            LossValueUser2 = mvarUserLossValue2
        End Get
        Set(ByVal Value As Single)
            ' Same pairing as LossValueUser: the second solver copy follows the second user value.
            mvarUserLossValue2 = Value
            mvarSolverLossValue2 = mvarUserLossValue2
        End Set
    End Property

    Public Property LossValueUser3 As Single
        Get
            LossValueUser3 = mvarUserLossValue3
        End Get
        Set(ByVal Value As Single)
            ' Same pairing for the third value.
            mvarUserLossValue3 = Value
            mvarSolverLossValue3 = mvarUserLossValue3
        End Set
    End Property

    ''' <summary>
    ''' A 2x2 table filled by SetupMillerKData. The first index is 0 for the lower r/D row and 1 for
    ''' the upper; the second is 0 for the lower angle and 1 for the upper. When r/D or the angle
    ''' matches a table entry exactly, only the 0 slot along that axis is filled.
    ''' </summary>
    Private mvarLossValueBounds(1, 1) As MillerElbowKFactorStruct
    Public Property LossValueBounds(rD_Index As Integer, Angle_Index As Integer) As MillerElbowKFactorStruct
        Get
            Return mvarLossValueBounds(rD_Index, Angle_Index)
        End Get
        Set(ByVal Value As MillerElbowKFactorStruct)
            mvarLossValueBounds(rD_Index, Angle_Index) = Value
        End Set
    End Property

    'CopyJctTypeDataFromGrid copies data from grid to Junction object - used after popup menu is closed
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer                                    'loop counter

        ' The function is assigned False here and nowhere else.
        CopyJctTypeDataFromGrid = False           'assume no errors

        ' LoadFlag is raised so that the BaseAreaType, BaseAreaValue and BaseAreaUnits setters
        ' below skip CalcBaseArea. One recalculation runs after the loop, once LoadFlag has been
        ' lowered, and the caller's flag is restored at the end.
        Dim LocalLoadFlag As Boolean = LoadFlag             'store current load flag
        LoadFlag = True                                         'make sure all the conversions and calculations occur during the copy procedure

        Dim PipeIndex As Integer
        Dim K1, K2 As Single                                'equivalent length values

        'set the local pointer to the Solution object specific to this junction type
        Dim LocalElbow As Bend = SourceJct.JElbow

        'loop through grid and read all the data in
        For i = 0 To GEGrid.Rows - 1

            ' Column 1 holds the row's check box, and only checked rows are copied from the source
            ' bend. RowData holds the jctelbowlistItems code written by FillJctTypeGrid, which
            ' selects the Case below.
            If GEGrid.Cell(CellPropertySettings.flexcpChecked, i, 1) = CellCheckedSettings.flexChecked Then
                'handle each property that this grid should be able to modify in a separate Case.
                Select Case GEGrid.RowData(i)

                    ' Type and r/D share one handler, so checking either row copies the type. r/D
                    ' is copied only for types other than equivalent length and 3-K.
                    Case jctelbowlistItems.jctelbowlistElbowType, _
                         jctelbowlistItems.jctelbowlistRD           'type and r/D are related
                        If LocalElbow.ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                            Me.ElbowType = LocalElbow.ElbowType
                            Me.EquivLengthLossType = LocalElbow.EquivLengthLossType
                            Me.EquivLengthUnits = LocalElbow.EquivLengthUnits
                            ' For calculated equivalent-length types the lengths are worked out
                            ' again from this junction's upstream pipe, not copied from the
                            ' source. The pipe's solver reduced inner diameter in feet is
                            ' multiplied by DF_INCHES_PER_FOOT before it is passed to
                            ' EquivLengthLossTypeValues_Elbows.
                            PipeIndex = JctObj(ParentJctIndex).GetUpstreamPipeIndex(False)
                            If Me.EquivLengthLossType = equivLengthLossTypeElbowEnum.equivLengthLossTypeElbowUser Then
                                Me.mvarUserLossValue = LocalElbow.mvarUserLossValue
                                Me.mvarUserLossValue2 = LocalElbow.mvarUserLossValue
                            Else
                                If PipeIndex > 0 Then
                                    'We will also set the roughness type if needed
                                    If PipeObj(PipeIndex).RoughnessType = roughnessTypeScaleOnly Then
                                        ' Pipes with roughnessTypeScaleOnly pass their own
                                        ' Roughness. All other pipes pass the fixed value 120 in
                                        ' that argument.
                                        EquivLengthLossTypeValues_Elbows(Me.EquivLengthLossType,
                                                                         PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * DF_INCHES_PER_FOOT,
                                                                         K1, K2, PipeObj(PipeIndex).Roughness)
                                    Else
                                        EquivLengthLossTypeValues_Elbows(Me.EquivLengthLossType,
                                                                         PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * DF_INCHES_PER_FOOT,
                                                                         K1, K2, 120)
                                    End If
                                    ' K1 and K2 are treated as feet and each is multiplied by the
                                    ' feet-to-EquivLengthUnits factor. With a factor of 2, for
                                    ' example, 10 becomes 20 in the stored units.
                                    K1 = K1 * Convert_From_Feet(Me.EquivLengthUnits)
                                    K2 = K2 * Convert_From_Feet(Me.EquivLengthUnits)

                                    ' A negative K1 marks the lookup as failed, and both values
                                    ' become LOSS_VALUE_UNDEFINED. FillJctTypeGrid then shows the
                                    ' Bend Type row without a bracketed length.
                                    If K1 < 0 Then
                                        'error condition
                                        Me.mvarUserLossValue = LOSS_VALUE_UNDEFINED
                                        Me.mvarUserLossValue2 = LOSS_VALUE_UNDEFINED
                                    Else
                                        Me.mvarUserLossValue = K1
                                        Me.mvarUserLossValue2 = K2
                                    End If
                                Else
                                    ' With no upstream pipe (index 0), both lengths are left
                                    ' undefined.
                                    Me.mvarUserLossValue = LOSS_VALUE_UNDEFINED
                                    Me.mvarUserLossValue2 = LOSS_VALUE_UNDEFINED
                                End If
                            End If
                        ElseIf LocalElbow.ElbowType = elbowtypeGeneral3K Then
                            'For 3K methods nothing else is needed
                            Me.ElbowType = LocalElbow.ElbowType
                        Else
                            'other elbow types are more straightforward
                            'the same entry serves either type
                            Me.ElbowType = LocalElbow.ElbowType
                            Me.R_D = LocalElbow.R_D
                        End If

                    Case jctelbowlistItems.jctelbowlistAngle
                        ' The angle is copied alone. The loss values that depend on it are
                        ' refreshed by the UpdateLossFactor call after the loop.
                        Me.Angle = LocalElbow.Angle

                    Case jctelbowlistItems.jctelbowlistDarby3KLossType
                        Me.Darby3KLossType = LocalElbow.Darby3KLossType

                    Case jctelbowlistItems.jctelbowlistLossValue
                        ' Loss values are copied straight into the fields, bypassing
                        ' LossValueUser, so the solver copies are not refreshed here.
                        Me.mvarUserLossValue = LocalElbow.LossValue(diaChangeEnum.diaInput)

                    Case jctelbowlistItems.jctelbowlistLossValue2
                        Me.mvarUserLossValue2 = LocalElbow.LossValue2(diaChangeEnum.diaInput)

                    Case jctelbowlistItems.jctelbowlistLossValue3
                        Me.mvarUserLossValue3 = LocalElbow.LossValue3(diaChangeEnum.diaInput)

                    Case jctelbowlistItems.jctelbowlistCdA
                        ' Area and units are copied in this order. The units setter then
                        ' recomputes RestrictedAreaSqFt with the new area, so the pair ends
                        ' consistent.
                        Me.RestrictedArea = LocalElbow.RestrictedArea
                        Me.RestrictedAreaUnits = LocalElbow.RestrictedAreaUnits

                    Case jctelbowlistItems.jctelbowlistBaseArea
                        ' Each setter calls CalcBaseArea only on a change, and CalcBaseArea
                        ' returns at once here because LoadFlag is raised. The real recalculation
                        ' happens after the loop.
                        Me.BaseAreaType = LocalElbow.BaseAreaType
                        Me.BaseAreaValue = LocalElbow.BaseAreaValue
                        Me.BaseAreaUnits = LocalElbow.BaseAreaUnits

                    Case jctelbowlistItems.jctelbowlistLossMultipliers
                        ' The multiplier set is reset to four empty groups with units None, filled
                        ' from the source, and its diameter unit factor is refreshed to match the
                        ' copied X units.
                        Call ClearAllLossMultipliers(False)
                        mvarLossMultipliers.CopyMeFrom(LocalElbow.LossMultipliers)
                        SetLossMultDiamUnitFactor()

                    Case jctelbowlistItems.jctelbowlistOptFlag
                        Me.OptimizeFlag = LocalElbow.OptimizeFlag

                End Select
            End If 'grid is checked for this row
        Next

        'field done being used
        LocalElbow = Nothing

        'set class level variable
        LoadFlag = False

        ' CalcBaseArea assigns BaseAreaSqFt, which calls UpdateLossFactor only when the area
        ' changed. The explicit call that follows makes the loss values match the copied type,
        ' angle and r/D even when the area stayed the same.
        CalcBaseArea()

        'Need to update diameter dependent items if necessary
        UpdateLossFactor(diaChangeEnum.diaInput)

        'this returns to original status and resets to watching mode
        LoadFlag = LocalLoadFlag

    End Function

    'FindConstraint finds the constraint name and optionally returns constraint index
    Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean

        If EXE_Mode Then On Error Resume Next

        ' Returns True and the 1-based position of the first exact name match. When nothing
        ' matches it returns False and leaves ConstraintIndex as it was passed.
        FindConstraint = False
        Dim i As Integer
        For i = 1 To mvarNumConstraints
            If mvarConstraintName(i) = ConstraintName Then
                FindConstraint = True
                ConstraintIndex = i
                Exit For
            End If
        Next i

    End Function


    'RemoveConstraint removes a constraint
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        'first lower all constraints above ConstraintIndex one level
        If ConstraintIndex < mvarNumConstraints Then
            ' Entries above ConstraintIndex move down one place. For example, names A, B, C with
            ' index 2 become A, C; the count then drops to 2 and the array is shrunk to indices
            ' 0..2 with those values kept.
            For i = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(i) = mvarConstraintName(i + 1)
            Next i
        End If

        'now clear the top constraint and adjust mvarNumConstraints, and resize array keeping existing values
        mvarConstraintName(i) = ""
        mvarNumConstraints = mvarNumConstraints - 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)

    End Function

    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon)    'fill ObjList GEGrid Contents

        Dim ConstraintList As String
        Dim i As Integer

        ConstraintList = "Unspecified"
        Dim OK, HeaderOK As Boolean

        With GEGrid
            ' Rows are walked from the bottom up so that RemoveItem does not shift rows still to
            ' be visited. In column 3, the common section's Inlet Elevation row is relabelled
            ' Elevation and any Outlet Elevation row is removed, leaving a single elevation row.
            For i = .Rows - 1 To 0 Step -1
                If .Cell(CellPropertySettings.flexcpText, i, 3) = "Inlet Elevation" Then
                    .TextMatrix(i, 3) = "Elevation"
                ElseIf .Cell(CellPropertySettings.flexcpText, i, 3) = "Outlet Elevation" Then
                    .RemoveItem(i)
                End If
            Next
        End With

        'add complex junction type info
        HeaderOK = AddCheckBoxGridHeaderSection(GEGrid, "Bend Model", 0, 0, False, False)
        Select Case ElbowType
            Case elbowTypeEnum.elbowTypeSmooth
                OK = AddCheckBoxGridRow(GEGrid, "Bend Type", "Smooth Bend", 0, 102, "", False, "")
                ' The r/D row appears only once r/D is positive; InitializeJctType sets -1 to mark
                ' it unknown.
                If R_D > 0 Then OK = AddCheckBoxGridRow(GEGrid, "r/D", ToSTR(R_D), 0, 103, "", False, "")
            Case elbowtypeKnee
                OK = AddCheckBoxGridRow(GEGrid, "Bend Type", "Knee, Threaded", 0, 102, "", False, "")
            Case elbowTypeEnum.elbowTypeMitre
                OK = AddCheckBoxGridRow(GEGrid, "Bend Type", "Mitre", 0, 102, "", False, "")
            Case elbowtypeCustom
                OK = AddCheckBoxGridRow(GEGrid, "Bend Type", "User Specified", 0, 102, "", False, "")
            Case elbowtypeGeneral3K
                OK = AddCheckBoxGridRow(GEGrid, "Bend Type", "3-K (Darby)", 0, 102, "", False, "")
            Case elbowTypeEnum.elbowTypeEquivLength
                ' For equivalent length, the length and its units are shown in brackets only when
                ' the first loss value is defined.
                If mvarUserLossValue = LOSS_VALUE_UNDEFINED Then
                    OK = AddCheckBoxGridRow(GEGrid, "Bend Type", "Equivalent Length, " & EquivLengthLossTypeText_Elbows(Me.EquivLengthLossType), 0, 102, "", False, "")
                Else
                    OK = AddCheckBoxGridRow(GEGrid, "Bend Type", "Equivalent Length, " & EquivLengthLossTypeText_Elbows(Me.EquivLengthLossType) & " (" & ToSTR(Me.mvarUserLossValue) & " " & Me.EquivLengthUnits & ")", 0, 102, "", False, "")
                End If
        End Select

        ' The angle does not apply to 3-K or equivalent-length bends, so no row is added for them.
        If ElbowType <> elbowtypeGeneral3K And ElbowType <> elbowTypeEnum.elbowTypeEquivLength Then
            OK = AddCheckBoxGridRow(GEGrid, "Angle", ToSTR(Angle), 0, 104, "", False, "")               'angle
        End If
        If ElbowType = elbowtypeCustom Then
            ' ConstraintList holds Unspecified and serves as the display text for every undefined
            ' value in this grid.
            If mvarUserLossValue = LOSS_VALUE_UNDEFINED Then
                OK = AddCheckBoxGridRow(GEGrid, "Loss Factor", ConstraintList, 0, 105, "", False, "")
            Else
                OK = AddCheckBoxGridRow(GEGrid, "Loss Factor", ToSTR(mvarUserLossValue), 0, 105, "", False, "")
            End If
        ElseIf ElbowType = elbowtypeGeneral3K Then
            ' Only the Darby specify loss type gets separate K1, Ki and Kd rows (codes 105, 113
            ' and 114). Other Darby loss types list only the loss-type row, with code 112.
            If Darby3KLossType = elbowlosstype3KDarbySpecify Then
                OK = AddCheckBoxGridRow(GEGrid, "3-K (Darby)", Darby3KLossTypeText_Elbows(Darby3KLossType, False), 0, 112, "", False, "")
                If mvarUserLossValue = LOSS_VALUE_UNDEFINED Then
                    OK = AddCheckBoxGridRow(GEGrid, "K1", ConstraintList, 0, 105, "", False, "")
                Else
                    OK = AddCheckBoxGridRow(GEGrid, "K1", ToSTR(mvarUserLossValue), 0, 105, "", False, "")
                End If
                If mvarUserLossValue2 = LOSS_VALUE_UNDEFINED Then
                    OK = AddCheckBoxGridRow(GEGrid, "Ki", ConstraintList, 0, 113, "", False, "")
                Else
                    OK = AddCheckBoxGridRow(GEGrid, "Ki", ToSTR(mvarUserLossValue2), 0, 113, "", False, "")
                End If
                If mvarUserLossValue3 = LOSS_VALUE_UNDEFINED Then
                    OK = AddCheckBoxGridRow(GEGrid, "Kd", ConstraintList, 0, 114, "", False, "")
                Else
                    OK = AddCheckBoxGridRow(GEGrid, "Kd", ToSTR(mvarUserLossValue3), 0, 114, "", False, "")
                End If
            Else
                OK = AddCheckBoxGridRow(GEGrid, "3-K (Darby)", Darby3KLossTypeText_Elbows(Darby3KLossType, False), 0, 112, "", False, "")
            End If
        End If
        ' The multiplier row appears only when the data set has points. Its code 110 lets the
        ' whole set be copied in one step.
        If mvarLossMultipliers.NumDataPoints > 0 Then
            OK = AddCheckBoxGridRow(GEGrid, "Loss Multipliers", "Losses Change with Diameter", 0, 110, "", False, "")
        End If

        ' The base area row uses code 107 in every case. BaseTypeDiameter labels the row Base
        ' Diameter and passes 10 instead of UNITS_AREA to GetCustomDisplayUnit.
        Select Case mvarBaseAreaType
            Case BaseTypeUserArea
                OK = AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(UNITS_AREA, mvarBaseAreaUnits), 0, 107, "", False, "")
            Case BaseTypeDiameter
                OK = AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, mvarBaseAreaUnits), 0, 107, "", False, "")
            Case BaseTypeSmaller
                OK = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, 107, "", False, "")
            Case BaseTypeLarger
                OK = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, 107, "", False, "")
            Case BaseTypeSmallerRed
                OK = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, 107, "", False, "")
            Case BaseTypeLargerRed
                OK = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, 107, "", False, "")
        End Select
        ' CdA shows Unspecified until the restricted-area units are accepted by UnitsExist.
        If UnitsExist(RestrictedAreaUnits) Then
            OK = AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(UNITS_AREA, RestrictedAreaUnits), 0, 106, "", False, "")
        Else
            'defined as undefined until conversion is set
            OK = AddCheckBoxGridRow(GEGrid, "CdA", ConstraintList, 0, 106, "", False, "")
        End If

        '
        'OPTIONAL
        '
        HeaderOK = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
        ' The rows of the Optional section come from the parent junction's shared grid filler.
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        '
        'COST
        '
        If ShowFullCostInfo() Then
            HeaderOK = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            ' Cost row: only OPTIMIZE_JUST_COST reads Included, and every other flag value reads
            ' Not Included.
            Select Case mvarOptimizeFlag
                Case OPTIMIZE_JUST_COST
                    OK = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 108, "", False, "")
                Case Else
                    OK = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 108, "", False, "")
            End Select
        End If

    End Function


    Public Function ChangeJctSpecificParams(ByRef PrameterID As ComponentData.ChangeParamsEnum, ByRef ChangeCode As ComponentData.ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional SetInfo As APISetInfo = Nothing, Optional NewUnitsParam As String = Nothing) As ComponentData.ChangeObjErrorEnum

        Dim NewSingle As Single                     'store local copy of single values
        Dim NewInt As Integer                       'Holds code number

        If EXE_Mode Then On Error Resume Next

        ' The result starts as chngerrNone. ChangeIntegerValue and ChangeSingleValue combine
        ' ChangeCode, the new parameter and the current value into the local copy, and may put an
        ' error code into the result. That result is checked before any value is stored.
        ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone

        'handle each property that this grid should be able to modify in a separate Case.
        Select Case PrameterID
            Case ComponentData.ChangeParamsEnum.prmPipeOptLevel        'special for elbow only
                ' For the sizing level, an OptimizeFlag of -1 refuses every change. Otherwise the
                ' combined value must be OPTIMIZE_NO_FLAG, OPTIMIZE_JUST_COST or
                ' OPTIMIZE_COST_USED; any other value is reported as invalid and not stored.
                If Me.OptimizeFlag <> -1 Then
                    NewInt = Me.OptimizeFlag
                    Call ChangeIntegerValue(ChangeCode, NewIntParam, NewInt, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                        Select Case NewInt
                            Case OPTIMIZE_NO_FLAG, OPTIMIZE_JUST_COST, OPTIMIZE_COST_USED
                                Me.OptimizeFlag = NewInt
                            Case Else
                                ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                End If
            Case ComponentData.ChangeParamsEnum.prmJctElbowLossValue
                ' The loss factor can be set only on a custom bend; other types report
                ' chngerrParamConflict. Zero is accepted and negatives are rejected. Storing
                ' through LossValueUser also resets the solver copy.
                If Me.ElbowType = elbowtypeCustom Then
                    NewSingle = LossValueUser
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, NewSingle, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                        If NewSingle >= 0 Then
                            LossValueUser = NewSingle
                        Else
                            ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamConflict
                End If
            Case ComponentData.ChangeParamsEnum.prmJctElbowCdA
                ' The units are settled first. With no units or None, existing units accepted by
                ' UnitsExist are kept, or else the solver's area units are used; any other string
                ' replaces them. This happens before the value test, so a rejected value still
                ' leaves the new units in place.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(RestrictedAreaUnits) Then
                        RestrictedAreaUnits = SolverUnits(UNITS_AREA)
                    End If
                Else
                    RestrictedAreaUnits = NewUnitsParam
                End If
                NewSingle = RestrictedArea
                Call ChangeSingleValue(ChangeCode, NewSingleParam, NewSingle, ChangeJctSpecificParams)
                If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                    ' CdA must be strictly positive, so 0 is rejected here, unlike the loss factor
                    ' above. Assigning through RestrictedArea recomputes RestrictedAreaSqFt with
                    ' the units set just before.
                    If NewSingle > 0 Then
                        RestrictedArea = NewSingle
                    Else
                        ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If

            Case Else
                ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrInvalidParamID

        End Select

    End Function


    'AddLossMultiplier_Arrow adds a new entry in the array of loss multipliers
    Public Sub AddLossMultiplier_Arrow(ByVal Diam As Single, ByVal Multiplier As Single, ByVal LossActual As Single, ByVal CdAMultiplier As Single, ByVal CdAActual As Single)

        Dim Ret, PrevRet As Integer

        If EXE_Mode Then On Error Resume Next
        With mvarLossMultipliers
            ' One diameter gets four Y values in groups 1 to 4: loss multiplier, actual loss, CdA
            ' multiplier and actual CdA. The first call passes -2, and the Ret it returns is
            ' passed to the three calls that follow.
            Ret = .AddXYData(Diam, Multiplier, 1, -2, False)
            PrevRet = .AddXYData(Diam, LossActual, 2, Ret, False)
            PrevRet = .AddXYData(Diam, CdAMultiplier, 3, Ret, False)
            PrevRet = .AddXYData(Diam, CdAActual, 4, Ret, False)
        End With

    End Sub

    '---------------------------------------------------------------------------------------
    '   CODE FOR CdA loss multiplier
    '---------------------------------------------------------------------------------------
    Private mvarLossMultiplierValue As Single   'loss factor multiplier (resulting from diameter change)
    ''' <summary>
    ''' Set by UpdateLossFactor, where a result of 0 or below is replaced by 1.
    ''' </summary>
    Private mvarCdAMultiplierValue As Single    'CdA multiplier (resulting from diameter change)

    'CdAMultiplier gets the current CdA Multiplier - these applied with pipe ID and special condition changes
    Public ReadOnly Property CdAMultiplier As Single
        Get

            ' Same rule as LossMultiplierValue: the stored value is used only with automated
            ' sizing and only when positive, and is 1 otherwise.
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

    'ClearAllLossMultipliers clears all loss multiplier array
    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)

        ' TerminateObject drops the data set altogether; InitializeJctType is where a new set is
        ' created. Otherwise the set is emptied and reset to four Y groups with all units None,
        ' the layout InitializeJctType builds. In both cases the stored loss multiplier goes back
        ' to 1.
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

        'reset multiplier
        mvarLossMultiplierValue = 1

    End Sub

    ''' <summary>
    ''' Feet-to-X-units factor for the loss multiplier set, kept by SetLossMultDiamUnitFactor. It is
    ''' 1 when the set has no recognised X units.
    ''' </summary>
    Private lossMultDiamUnitFactor As Single

    'GetLossMultiplierFromDiameter returns the pressure drop loss multiplier based on the current Diameter - note, x data is stored in internal english (ft) units
    Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single

        If EXE_Mode Then On Error Resume Next

        Dim TransValue As Single

        ' The diameter arrives in feet and is scaled into the data set's X units. With a factor of
        ' 12, for example, a 0.5 ft diameter is looked up at X = 6.
        TransValue = lossMultDiamUnitFactor * LocalDiamFt
        'TransValue is now an x value in the units of the data set

        With mvarLossMultipliers
            ' Interpolates group 1, the loss multiplier, at that diameter. A result below
            ' GetSpecialOutputFlags(0, True) is replaced by GetSpecialOutputFlags(3, False), and
            ' any other negative result by 0. UpdateLossFactor then turns 0 or below into 1.
            GetLossMultiplierFromDiameter = .GetInterpolatedValue(TransValue, 1, True, False, 0)
            If GetLossMultiplierFromDiameter < GetSpecialOutputFlags(0, True) Then
                GetLossMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
            ElseIf GetLossMultiplierFromDiameter < 0 Then
                GetLossMultiplierFromDiameter = 0
            End If

        End With

    End Function

    'GetCdAMultiplierFromDiameter returns the CdA loss multiplier based on the current Diameter - note, x data is stored in internal english (ft) units
    Public Function GetCdAMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single

        If EXE_Mode Then On Error Resume Next

        Dim TransValue As Single

        TransValue = lossMultDiamUnitFactor * LocalDiamFt
        'TransValue is now an x value in the units of the data set

        With mvarLossMultipliers
            ' The same lookup on group 3, the CdA multiplier, with the same replacement rules.
            GetCdAMultiplierFromDiameter = .GetInterpolatedValue(TransValue, 3, True, False, 0)
            If GetCdAMultiplierFromDiameter < GetSpecialOutputFlags(0, True) Then
                GetCdAMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
            ElseIf GetCdAMultiplierFromDiameter < 0 Then
                GetCdAMultiplierFromDiameter = 0
            End If

        End With

    End Function

    'SetLossMultDiamUnitFactor sets the factor for converting diameters to units used for RawDataSet diameters used for diameter-dependent loss factors
    Public Sub SetLossMultDiamUnitFactor()

        ' Must run after any change to the set's X units: the LossMultipliers setter, the grid
        ' copy, CopyJctTypeFrom and ParseJctTypeData all call it. Otherwise diameter lookups use a
        ' stale factor.
        With mvarLossMultipliers
            If UnitsExist(.XUnits) Then
                lossMultDiamUnitFactor = Convert_From_Feet(.XUnits)
            Else
                lossMultDiamUnitFactor = 1
            End If
        End With

    End Sub

    'UpdateLossFactor sets all values that are dependent on diameter
    Public Sub UpdateLossFactor(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        Dim UnusedConversion As Single
        Dim UnusedLocalConversion As Single
        Dim LocalBaseArea As Single
        Dim areaRatio As Single
        Dim DiameterChangeType As diaChangeEnum

        'get JctObj index
        Dim JctIndex As Integer = Math.Abs(ParentJctIndex)

        'make sure this element's index has been properly set
        If JctIndex = 0 Then Exit Sub

        ' Nothing is recalculated until CalcBaseArea has produced a positive base area. The -1 it
        ' stores when no area can be found leaves every loss value as it was.
        If Me.mvarBaseAreaSqFt > 0 Then
            ' Reduced base-area types map diaInput to diaInputReduced and diaSolver to
            ' diaSolverReduced. Below, the full and reduced variants share the same Case groups,
            ' so the mapped type only decides whether the user field or the solver field is
            ' written.
            Select Case Me.BaseAreaType
                Case BaseTypeSmallerRed, BaseTypeLargerRed     'Base area is the reduced area
                    Select Case diaChangeType
                        Case diaChangeEnum.diaInput
                            DiameterChangeType = diaChangeEnum.diaInputReduced
                        Case diaChangeEnum.diaSolver
                            DiameterChangeType = diaChangeEnum.diaSolverReduced
                        Case Else
                            DiameterChangeType = diaChangeType
                    End Select
                Case Else       'full area used for base
                    DiameterChangeType = diaChangeType
            End Select

            With JctObj(JctIndex)
                areaRatio = .BaseAreaRatio
                ' Turns the base area, divided by the parent's BaseAreaRatio, into the diameter of
                ' a circle of that area: d = sqrt(4A / (ratio × pi)). For example, A = 0.19635 ft²
                ' with ratio 1 gives d = 0.5 ft. LocalBaseArea holds this diameter in feet, which
                ' is what CalcBend_K and both multiplier lookups receive.
                LocalBaseArea = Math.Sqrt(4 * Me.mvarBaseAreaSqFt / areaRatio / 3.1415927)
            End With

            ' Smooth bends with 0.5 <= r/D < 1 are handled through the Miller table that
            ' SetupMillerKData bounds, so only the LOSS_VALUE_MIL marker is stored here.
            ' JctPropertiesOK counts that marker as defined, and SetupInitialSolverData tests the
            ' same r/D range.
            If Me.ElbowType = elbowTypeEnum.elbowTypeSmooth And Me.R_D < 1 And Me.R_D >= 0.5 Then
                'Miller bend uses the special k factor graph
                Select Case DiameterChangeType
                    Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                        Me.mvarUserLossValue = LOSS_VALUE_MIL
                    Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                        mvarSolverLossValue = LOSS_VALUE_MIL
                End Select
            ElseIf Me.ElbowType = elbowTypeEnum.elbowTypeSmooth Or Me.ElbowType = elbowtypeKnee Or Me.ElbowType = elbowTypeEnum.elbowTypeMitre Then
                ' Other smooth, knee and mitre bends get K from CalcBend_K using the type, the
                ' derived diameter, the angle, r/D and the area ratio. The change type decides
                ' whether the user or the solver field is written.
                If LocalBaseArea > 0 Then
                    Select Case DiameterChangeType
                        Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                            Me.mvarUserLossValue = CalcBend_K(Me.ElbowType, LocalBaseArea, Me.Angle, Me.R_D, areaRatio)
                        Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                            Me.mvarSolverLossValue = CalcBend_K(Me.ElbowType, LocalBaseArea, Me.Angle, Me.R_D, areaRatio)
                    End Select
                ElseIf Me.ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                    If Me.EquivLengthLossType = equivLengthLossTypeElbowEnum.equivLengthLossTypeElbowUser Then
                        'nothing to change here
                    Else
                        Dim PipeIndex As Integer
                        Select Case Me.BaseAreaType
                            Case BaseTypeLargerRed, BaseTypeLarger
                                PipeIndex = JctObj(JctIndex).PipeIndex(2)
                            Case BaseTypeSmallerRed, BaseTypeSmaller
                                PipeIndex = JctObj(JctIndex).PipeIndex(1)
                            Case BaseTypeDiameter, BaseTypeUserArea
                                PipeIndex = JctObj(JctIndex).PipeIndex(1)
                            Case Else
                                PipeIndex = JctObj(JctIndex).PipeIndex(1)
                        End Select
                        If PipeIndex = 0 Then
                            Select Case Me.BaseAreaType
                                Case BaseTypeLargerRed, BaseTypeLarger
                                    PipeIndex = PipeIndexFromTag(JctObj(JctIndex).PipeNumber(2))
                                Case BaseTypeSmallerRed, BaseTypeSmaller
                                    PipeIndex = PipeIndexFromTag(JctObj(JctIndex).PipeNumber(1))
                                Case BaseTypeDiameter, BaseTypeUserArea
                                    PipeIndex = PipeIndexFromTag(JctObj(JctIndex).PipeNumber(1))
                                Case Else
                                    PipeIndex = PipeIndexFromTag(JctObj(JctIndex).PipeNumber(1))
                            End Select
                        End If
                        If PipeIndex > 0 Then
                            'We will also set the roughness type if needed
                            If PipeObj(PipeIndex).RoughnessType = roughnessTypeScaleOnly Then
                                EquivLengthLossTypeValues_Elbows(Me.EquivLengthLossType,
                                                                 PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * DF_INCHES_PER_FOOT,
                                                                 UnusedConversion,
                                                                 UnusedLocalConversion,
                                                                 PipeObj(PipeIndex).Roughness)
                            Else
                                EquivLengthLossTypeValues_Elbows(Me.EquivLengthLossType,
                                                                 PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * DF_INCHES_PER_FOOT,
                                                                 UnusedConversion, UnusedLocalConversion, 120)
                            End If
                            Select Case DiameterChangeType
                                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                                    Me.LossValueUser = UnusedConversion
                                    Me.LossValueUser2 = UnusedLocalConversion
                                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                                    Me.LossValueUser = UnusedConversion
                                    Me.LossValueUser2 = UnusedLocalConversion
                            End Select
                        End If
                    End If
                Else
                    ' Reached for smooth, knee or mitre bends when the derived diameter is not
                    ' positive. The input loss becomes 0 and the parent junction is marked not
                    ' Defined; for solver change types only the solver loss is set to 0.
                    Select Case DiameterChangeType
                        Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                            Me.mvarUserLossValue = 0
                            JctObj(JctIndex).Defined = False
                        Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                            mvarSolverLossValue = 0
                    End Select
                End If
            Else

                'calculate loss multiplier
                mvarLossMultiplierValue = GetLossMultiplierFromDiameter(LocalBaseArea)
                If mvarLossMultiplierValue <= 0 Then
                    mvarLossMultiplierValue = 1
                End If

            End If

            'calculate CdA multiplier
            mvarCdAMultiplierValue = GetCdAMultiplierFromDiameter(LocalBaseArea)
            If mvarCdAMultiplierValue <= 0 Then
                mvarCdAMultiplierValue = 1
            End If
            JctObj(JctIndex).CdASolverSet(Me.RestrictedAreaSqFt * mvarCdAMultiplierValue)
        End If

    End Sub

    Private Sub CalcBaseArea()

        Dim PipeNumber, PipeIndex As Integer
        Dim SqFt As Single                      'size in square feet of base area
        Dim diaFT As Single                     'current base area in square feet
        Dim JctIndex As Integer
        'exit if loading data
        If LoadFlag Then Exit Sub

        'calc the base area
        SqFt = -1
        ' SqFt starts at -1 and stays there when the units are not accepted or no pipe is found.
        ' That -1 is then stored, and UpdateLossFactor treats it as having no base area.
        diaFT = BaseAreaSqFt

        'only route through JunctionCommon
        JctIndex = Math.Abs(ParentJctIndex)
        If JctIndex = 0 Then Exit Sub

        Select Case mvarBaseAreaType
            Case BaseTypeUserArea               'Base on a user-defined area
                If UnitsExist(mvarBaseAreaUnits) Then
                    ' A user area is converted straight to square feet with the factor for its
                    ' units.
                    SqFt = mvarBaseAreaValue * Convert_To_Feet_Squared(mvarBaseAreaUnits)
                End If
            Case BaseTypeDiameter
                If UnitsExist(mvarBaseAreaUnits) Then
                    ' pi/4 times the squared diameter in feet. A diameter that converts to 0.5 ft
                    ' gives 0.785398175 × 0.25 ≈ 0.19635 ft².
                    SqFt = 0.785398175 * (mvarBaseAreaValue * Convert_To_Feet(mvarBaseAreaUnits)) ^ 2
                End If

            ' Pipe numbers are signed (JctConnectionsOK expects opposite signs on the two), so the
            ' magnitude is taken before PipeIndexFromTag. The full and reduced variants both read
            ' the pipe's solver reduced area here.
            Case BaseTypeSmaller, BaseTypeSmallerRed        'Base on smaller (upstream)
                'get the number of the upstream pipe
                PipeNumber = Math.Abs(JctObj(JctIndex).PipeNumber(1))

                'use the upstream pipe as the reference pipe
                PipeIndex = PipeIndexFromTag(PipeNumber)

                'get area
                If PipeIndex <> 0 Then
                    SqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)      'get value stored in solver so roundoff issues dont occur
                End If
                ' For pipe-based types the user value and units are reset to 0 and None, and
                ' BuildJctTypeData then writes those values for these types.
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"

            Case BaseTypeLarger, BaseTypeLargerRed           'use larger (downstream)
                'get the number of the downstream pipe
                If JctObj(JctIndex).NumberOfPipes > 1 Then
                    ' With more than one pipe, pipe 2 is the reference. With a single pipe, pipe 1
                    ' stands in for it.
                    PipeNumber = Math.Abs(JctObj(JctIndex).PipeNumber(2))
                Else
                    PipeNumber = Math.Abs(JctObj(JctIndex).PipeNumber(1))    'take value due to one way flow
                End If

                'use the downstream pipe as the reference pipe
                PipeIndex = PipeIndexFromTag(PipeNumber)

                'get area
                If PipeIndex <> 0 Then
                    SqFt = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)      'get value stored in solver so roundoff issues dont occur
                End If
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"

        End Select

        'if change found, update variable
        If SqFt <> diaFT Then
            ' Assigning through the property rather than the field is what triggers
            ' UpdateLossFactor, and the property does so only when the value differs from the one
            ' stored.
            Me.BaseAreaSqFt = SqFt
        End If

    End Sub

    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)

        Dim i, StartLine, FoundLines As Integer

        'this routine is used to add a variable number of additional lines to the PoPUp menu. It is called iteratively until PrevLineNumber is
        'returned as zero
        If EXE_Mode Then On Error Resume Next

        'if number is -2, then initialize for first time
        If PrevLineNumber = -2 Then
            ' -2 starts a new check pass. The count is reset and both arrays are sized 0..10
            ' before JctConnectionsOK and JctPropertiesOK append entries from index 1. Between
            ' them those two add at most six entries.
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
        Else
            ' Any other negative PrevLineNumber asks for a count: the search starts at 1, counts
            ' entries whose status equals ReturnStatus (2 matches every status), and returns the
            ' count in PrevLineNumber. Zero or a positive value resumes after that entry and
            ' returns the next match.
            If PrevLineNumber < 0 Then
                StartLine = 1
            Else
                StartLine = PrevLineNumber + 1
            End If

            'check for end of lines
            If StartLine > mvarNumPropDefs Then
                PrevLineNumber = 0
                DefinedString = ""
            Else
                FoundLines = 0                              'use to determine if any lines representing this status can be found
                For i = StartLine To mvarNumPropDefs
                    ' Example with statuses defined, undefined, defined and ReturnStatus set to
                    ' undefined. A call with -1 returns 1. A call with 0 returns 2 and the second
                    ' entry's text with = Undefined. A call with 2 finds nothing after it and
                    ' returns 0 with an empty string.
                    If mvarPropDefStatus(i) = ReturnStatus Or ReturnStatus = 2 Then
                        If PrevLineNumber < 0 Then              'if this is the first call after the array was built
                            FoundLines = FoundLines + 1         'count defined or undefined properties
                        Else                                    'this is the second call, but we have found the first defined/undefined
                            ' DefinitionOnly returns the bare property name. Otherwise = Undefined
                            ' or = Defined is appended according to the status.
                            If DefinitionOnly Then
                                DefinedString = mvarPropDefString(i)
                            Else
                                If mvarPropDefStatus(i) = PROPERTY_UNDEF Then
                                    DefinedString = mvarPropDefString(i) & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(i) & " = Defined"
                                End If
                            End If
                            PrevLineNumber = i
                            Exit For
                        End If
                    Else
                        If i = mvarNumPropDefs And PrevLineNumber >= 0 Then
                            PrevLineNumber = 0
                            DefinedString = ""
                        End If
                    End If
                Next i
                If PrevLineNumber < 0 Then                  'if this is the first call after the array was built
                    PrevLineNumber = FoundLines             'count defined or undefined properties
                    DefinedString = ""
                End If
            End If
        End If

    End Sub

    'put the scenario name in correct location
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)

        If EXE_Mode Then On Error Resume Next

        ' Maps scenario data slots to mvarDataOrigin entries. Several slots share one entry (5 and
        ' 6, 7 to 9, 12 and 13), and slot numbers outside 1 to 17 change nothing.
        Select Case SlotNumber
            Case 1 : mvarDataOrigin(2) = ScenarioName
            Case 2 : mvarDataOrigin(4) = ScenarioName
            Case 3 : mvarDataOrigin(3) = ScenarioName
            Case 4 : mvarDataOrigin(5) = ScenarioName
            Case 5, 6 : mvarDataOrigin(6) = ScenarioName
            Case 7, 8, 9 : mvarDataOrigin(7) = ScenarioName
            Case 10 : mvarDataOrigin(10) = ScenarioName
            Case 11 : mvarDataOrigin(8) = ScenarioName
            Case 12, 13 : mvarDataOrigin(9) = ScenarioName
            Case 14 : mvarDataOrigin(11) = ScenarioName
            Case 15 : mvarDataOrigin(12) = ScenarioName
            Case 16 : mvarDataOrigin(13) = ScenarioName
            Case 17 : mvarDataOrigin(14) = ScenarioName
        End Select

    End Sub

    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
        'Used to get updated Solver values and present them in the user's units
        ReturnUnits = ""
        ' Returns 0 and leaves ReturnUnits empty whatever is asked.
        GetSolverValueInUserUnits = 0
    End Function

    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)

        ' The same r/D range that UpdateLossFactor marks with LOSS_VALUE_MIL. Here the Miller
        ' table bounds are loaded into LossValueBounds.
        If ElbowType = elbowTypeEnum.elbowTypeSmooth And R_D < 1 And R_D >= 0.5 Then
            SetupMillerKData()
        End If

        If ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
            ' EquivLengthSolver is the second loss value (the adjusted length) converted to feet.
            ' The block that follows assigns the same expression again in both of its branches.
            Me.EquivLengthSolver = Me.mvarUserLossValue2 * Convert_To_Feet(Me.EquivLengthUnits)
        End If

        Dim UnusedConversion As Single = 0
        Dim UnusedLocalConversion As Single = 0

        If ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
            ' The pipe index comes from the parent junction's upstream pipe in JctObj.
            Dim PipeIndex As Integer = JctObj(ParentJctIndex).GetUpstreamPipeIndex(False)
            If Me.EquivLengthLossType = equivLengthLossTypeElbowEnum.equivLengthLossTypeElbowUser Then
                Me.EquivLengthSolver = Me.mvarUserLossValue2 * Convert_To_Feet(Me.EquivLengthUnits)
            Else
                If PipeObj(PipeIndex).RoughnessType = roughnessTypeScaleOnly Then
                    EquivLengthLossTypeValues_Elbows(Me.EquivLengthLossType,
                                                   PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * DF_INCHES_PER_FOOT,
                                                   UnusedConversion,
                                                   UnusedLocalConversion,
                                                   PipeObj(PipeIndex).Roughness)
                Else
                    EquivLengthLossTypeValues_Elbows(Me.EquivLengthLossType,
                                                   PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * DF_INCHES_PER_FOOT,
                                                   UnusedConversion,
                                                   UnusedLocalConversion,
                                                   120)
                End If
                Me.EquivLengthSolver = Me.mvarUserLossValue2 * Convert_To_Feet(Me.EquivLengthUnits)
            End If
        End If
    End Sub

    Public Sub SetupMillerKData()

        Dim I_index, J_index As Integer
        Dim I_1P, I_1M, I_2P As Integer
        Dim J_1P, J_1M, J_2P As Integer
        Dim JLo_1P, JLo_1M, JLo_2P As Integer
        Dim JHi_1P, JHi_1M, JHi_2P As Integer
        Dim LocalBounds(1, 1) As MillerElbowKFactorStruct
        Dim LocalRDs(MillerElbowKFactorStructs.Length - 1) As Single
        Dim LocalAngles() As Single

        ' Each table row stands for one r/D, read from the rD_Ratio of its first entry, so every
        ' row needs at least one entry.
        For I_index = 0 To MillerElbowKFactorStructs.Length - 1
            LocalRDs(I_index) = MillerElbowKFactorStructs(I_index)(0).rD_Ratio
        Next

        ' The first index returned is the exact-match row, or -1. In that case the rows below and
        ' above come back in the second and third indices, and those rows' angle lists are
        ' searched the same way.
        FindBoundingIndicies(Me.R_D, LocalRDs, False, False, I_1P, I_1M, I_2P)

        If I_1P <> -1 Then
            'r/D matches a table entry
            ReDim LocalAngles(MillerElbowKFactorStructs(I_1P).Length - 1)
            For J_index = 0 To MillerElbowKFactorStructs(I_1P).Length - 1
                LocalAngles(J_index) = MillerElbowKFactorStructs(I_1P)(J_index).Angle
            Next

            ' r/D matches a row exactly, so only that row's angles need bounding.
            FindBoundingIndicies(Me.Angle, LocalAngles, False, False, J_1P, J_1M, J_2P)
        Else
            'r/D lies between two table entries, find the angles for both
            ReDim LocalAngles(MillerElbowKFactorStructs(I_1M).Length - 1)
            For J_index = 0 To MillerElbowKFactorStructs(I_1M).Length - 1
                LocalAngles(J_index) = MillerElbowKFactorStructs(I_1M)(J_index).Angle
            Next

            ' r/D lies between rows, so the lower row (I_1M) and the upper row (I_2P) each get
            ' their own angle search. The angle array is rebuilt for each row from that row's own
            ' entries and length.
            FindBoundingIndicies(Me.Angle, LocalAngles, False, False, JLo_1P, JLo_1M, JLo_2P)

            ReDim LocalAngles(MillerElbowKFactorStructs(I_2P).Length - 1)
            For J_index = 0 To MillerElbowKFactorStructs(I_2P).Length - 1
                LocalAngles(J_index) = MillerElbowKFactorStructs(I_2P)(J_index).Angle
            Next

            FindBoundingIndicies(Me.Angle, LocalAngles, False, False, JHi_1P, JHi_1M, JHi_2P)
        End If

        'can add values now that boundary pointers are defined
        If I_1P <> -1 Then
            If J_1P <> -1 Then
                LocalBounds(0, 0) = MillerElbowKFactorStructs(I_1P)(J_1P)
            Else
                LocalBounds(0, 0) = MillerElbowKFactorStructs(I_1P)(J_1M)
                LocalBounds(0, 1) = MillerElbowKFactorStructs(I_1P)(J_2P)
            End If
        Else
            If JLo_1P <> -1 And JHi_1P <> -1 Then
                LocalBounds(0, 0) = MillerElbowKFactorStructs(I_1M)(JLo_1P)
                LocalBounds(1, 0) = MillerElbowKFactorStructs(I_2P)(JHi_1P)
            ElseIf JLo_1P = -1 And JHi_1P <> -1 Then
                LocalBounds(0, 0) = MillerElbowKFactorStructs(I_1M)(JLo_1M)
                LocalBounds(0, 1) = MillerElbowKFactorStructs(I_1M)(JLo_2P)
                LocalBounds(1, 0) = MillerElbowKFactorStructs(I_2P)(JHi_1P)
            ElseIf JLo_1P <> -1 And JHi_1P = -1 Then
                LocalBounds(0, 0) = MillerElbowKFactorStructs(I_1M)(JLo_1P)
                LocalBounds(1, 0) = MillerElbowKFactorStructs(I_2P)(JHi_1M)
                LocalBounds(1, 1) = MillerElbowKFactorStructs(I_2P)(JHi_2P)
            ElseIf JLo_1P = -1 And JHi_1P = -1 Then
                LocalBounds(0, 0) = MillerElbowKFactorStructs(I_1M)(JLo_1M)
                LocalBounds(0, 1) = MillerElbowKFactorStructs(I_1M)(JLo_2P)
                LocalBounds(1, 0) = MillerElbowKFactorStructs(I_2P)(JHi_1M)
                LocalBounds(1, 1) = MillerElbowKFactorStructs(I_2P)(JHi_2P)
            End If
        End If

        For I_index = 0 To 1
            For J_index = 0 To 1
                ' All four slots are copied. Slots left unfilled above therefore replace any
                ' earlier bounds with default structures.
                Me.LossValueBounds(I_index, J_index) = LocalBounds(I_index, J_index)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Scenario name per data group, indexed 0..14 through the mapping in SetDataOrigin.
    ''' </summary>
    Private mvarDataOrigin(14) As String
    Private mvarDataOriginDisplay(14) As String

    'Component Design Data
    Public SteadyCV As Single                               'flow coefficient for this fitting


    ''' <summary>
    ''' The transient routines below do no work. This matches InitializeJctType, which marks the
    ''' type as having no transient data and no transient output.
    ''' </summary>
    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

    End Sub

    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

    End Sub

    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)

    End Sub

    Public Sub TransientUpdate()

    End Sub

    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)

        Dim i As Integer

        If EXE_Mode Then On Error Resume Next
        ' ClearTempOnly discards the snapshot. Otherwise the live list is cleared and rebuilt from
        ' the snapshot in its stored order, so a MakeTempJctTypeMDSettings call must come first.
        If ClearTempOnly Then
            'just clear the temp data
            mvarMDStore = Nothing
        Else
            'clear current parameters, then restore the temporary settings
            Call ClearAllJctTypeMDParams()
            With mvarMDStore
                For i = 1 To .NumElements
                    Call SetJctTypeMDParam(.Element(i), True)
                Next
            End With
        End If

    End Sub

    Public Sub MakeTempJctTypeMDSettings()

        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        ' Replaces any earlier snapshot with a new DynamicArray holding the current column codes
        ' 1..mvarNumMDParameters.
        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray

        For i = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(i), -1)
        Next

    End Sub

    'NOTE: Do not use TransferMDSettings where JunctionCommon.TypeMDTransferInProgress is True.
    Public Sub TransferMDSettings()

        Dim j As Integer
        Dim MyJunction As Bend

        If EXE_Mode Then On Error Resume Next
        ' Copies the column selection of the Bend held by AllJctTypeObj.JElbow, resizing this list
        ' to that bend's count.
        MyJunction = AllJctTypeObj.JElbow

        mvarNumMDParameters = MyJunction.NumMDParams
        ReDim mvarMDParameters(mvarNumMDParameters)
        For j = 1 To mvarNumMDParameters
            mvarMDParameters(j) = MyJunction.MDParam(j)
        Next j

        MyJunction = Nothing
    End Sub

    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)

        Dim ConstraintList As String
        Dim i As Integer
        Dim K1Est, K2Est, K3Est As Single

        If EXE_Mode Then On Error Resume Next
        ' Each Case appends a tab and then its cell text to ClipSB, giving one tab-separated cell
        ' per column that LoadJctTypeMDHeader creates. Base area and CdA append two cells, value
        ' and units, to match their two header columns.
        Select Case ParamNum
            Case JctTypeElbowTypeSlot
                If ElbowType = elbowTypeEnum.elbowTypeSmooth Then
                    ClipSB.Append(vbTab & "Smooth Bend")
                Else
                    If ElbowType = elbowTypeEnum.elbowTypeMitre Then
                        ClipSB.Append(vbTab & "Mitre Bend")
                    Else
                        If ElbowType = elbowtypeCustom Then
                            ClipSB.Append(vbTab & "Custom")
                        Else
                            If ElbowType = elbowtypeKnee Then
                                ClipSB.Append(vbTab & "Standard Elbow")
                            Else
                                If ElbowType = elbowtypeGeneral3K Then
                                    ClipSB.Append(vbTab & "3-K (Darby)")
                                Else
                                    If ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                                        ClipSB.Append(vbTab & "Equivalent Length")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


            Case JctTypeAngleSlot
                If Angle > 0 Then
                    ' The angle is written with up to three decimals, so 90 gives 90 and 22.5
                    ' gives 22.5. A value of 0 or below leaves the cell empty.
                    ClipSB.Append(vbTab & Format(Angle, "##0.###"))
                Else
                    ClipSB.Append(vbTab)
                End If


            Case JctTypeR_DSlot
                If ElbowType = elbowTypeEnum.elbowTypeSmooth And R_D > 0 Then
                    ClipSB.Append(vbTab & ToSTR(R_D))
                Else
                    ClipSB.Append(vbTab)
                End If


            Case JctTypeDarby3KLossTypeSlot
                If ElbowType = elbowtypeGeneral3K Then
                    ClipSB.Append(vbTab & Darby3KLossTypeText_Elbows(Darby3KLossType, False))
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA())
                End If


            Case GeneralEquivLengthLossTypeSlot
                If ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                    ClipSB.Append(vbTab & EquivLengthLossTypeText_Elbows(Me.EquivLengthLossType))
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA())
                End If


            Case JctTypeK1Slot
                ' A negative (undefined) 3-K K value shows the default for the Darby loss type
                ' instead. Miller-range smooth bends show func(Re) rather than the stored marker.
                If ElbowType = elbowtypeGeneral3K Then
                    If mvarUserLossValue >= 0 Then
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                    Else
                        'no user entered value, so use the default value of the loss type
                        Darby3KLossTypeValues_Elbows(Darby3KLossType, K1Est, K2Est, K3Est)
                        ClipSB.Append(vbTab & ToSTR(K1Est))
                    End If
                Else
                    If ElbowType = elbowTypeEnum.elbowTypeSmooth And R_D < 1 And R_D >= 0.5 Then
                        ClipSB.Append(vbTab & "func(Re)")
                    Else
                        If mvarUserLossValue >= 0 Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    End If
                End If


            Case JctTypeKiSlot
                If ElbowType = elbowtypeGeneral3K Then
                    If mvarUserLossValue2 >= 0 Then
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue2))
                    Else
                        Darby3KLossTypeValues_Elbows(Darby3KLossType, K1Est, K2Est, K3Est)
                        ClipSB.Append(vbTab & ToSTR(K2Est))
                    End If
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA())
                End If


            Case JctTypeKdSlot
                If ElbowType = elbowtypeGeneral3K Then
                    If mvarUserLossValue3 >= 0 Then
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue3))
                    Else
                        Darby3KLossTypeValues_Elbows(Darby3KLossType, K1Est, K2Est, K3Est)
                        ClipSB.Append(vbTab & ToSTR(K3Est))
                    End If
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA())
                End If


            Case LossMethodEquivalentLengthModifiedSlot
                ' The adjusted length applies only to calculated equivalent-length types.
                ' User-entered ones, and a negative adjusted value, show the N/A text.
                If Me.ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                    If Me.EquivLengthLossType = equivLengthLossTypeElbowEnum.equivLengthLossTypeElbowUser Then
                        ClipSB.Append(vbTab & GetSpecialOutputTextNA())
                    Else
                        If mvarUserLossValue2 >= 0 Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue2))
                        Else
                            ClipSB.Append(vbTab & GetSpecialOutputTextNA())
                        End If
                    End If
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA())
                End If


            Case LossMethodEquivalentLengthUnitsSlot
                If Me.ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                    ' Equivalent-length units of None show Undefined; any other units string is
                    ' written as stored.
                    If Me.EquivLengthUnits = "None" Then
                        ClipSB.Append(vbTab & "Undefined")
                    Else
                        ClipSB.Append(vbTab & Me.EquivLengthUnits)
                    End If
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA())
                End If


            Case JctTypeBaseAreaSlot
                ' Pipe-based types put their description in the value cell and leave the units
                ' cell empty, so the column count stays the same for every type.
                Select Case mvarBaseAreaType
                    Case BaseTypeUserArea
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & GetCustomDisplayUnit(UNITS_AREA, mvarBaseAreaUnits).Trim)
                    Case BaseTypeDiameter
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & GetCustomDisplayUnit(10, mvarBaseAreaUnits).Trim)
                    Case BaseTypeSmaller
                        ClipSB.Append(vbTab & "Upstream Pipe" & vbTab)
                    Case BaseTypeLarger
                        ClipSB.Append(vbTab & "Downstream Pipe" & vbTab)
                    Case BaseTypeSmallerRed
                        ClipSB.Append(vbTab & "Upstream Pipe Reduced" & vbTab)
                    Case BaseTypeLargerRed
                        ClipSB.Append(vbTab & "Downstream Pipe Reduced" & vbTab)
                End Select


            Case JctTypeCdaSlot
                ' Without accepted units, both the value cell and the units cell are left empty.
                If UnitsExist(RestrictedAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(UNITS_AREA, RestrictedAreaUnits).Trim)
                Else
                    'defined as undefined until units firmed up
                    ClipSB.Append(vbTab & vbTab)
                End If


            Case JctTypeOptimizationFlagSlot
                ' The sizing flag is written as Sized, Cost in Sizing, Cost Report Only, or None
                ' for any other value.
                If mvarOptimizeFlag = OPTIMIZE_TOTAL_FLAG Then
                    ClipSB.Append(vbTab & "Sized")
                Else
                    If mvarOptimizeFlag = OPTIMIZE_COST_USED Then
                        ClipSB.Append(vbTab & "Cost in Sizing")
                    Else
                        If mvarOptimizeFlag = OPTIMIZE_JUST_COST Then
                            ClipSB.Append(vbTab & "Cost Report Only")
                        Else
                            ClipSB.Append(vbTab & "None")
                        End If
                    End If
                End If

            Case JctTypeNumConstraintsSlot
                ' Constraint names are joined with a comma and a space, so A and B give A, B.
                If mvarNumConstraints = 0 Then
                    ClipSB.Append(vbTab & "None")
                Else
                    ConstraintList = ""
                    For i = 1 To mvarNumConstraints
                        If i > 1 Then ConstraintList = ConstraintList & ", "
                        ConstraintList = ConstraintList & mvarConstraintName(i)
                    Next i
                    ClipSB.Append(vbTab & ConstraintList)
                End If
        End Select

    End Sub

    'GetMDParameterValue returns the converted model data value for the specified parameter
    'Function specific version, but called from parent
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As String

        ' Returns the same information as FillJctTypeMDGrid as one string per parameter. Value and
        ' units are joined by a space instead of a tab, empty cells become Undefined or N/A, and
        ' there is no func(Re) case. A ModelDataID with no Case returns Nothing.
        Dim K1Est, K2Est, K3Est As Single

        Select Case ModelDataID
            Case JctTypeElbowTypeSlot
                If Me.ElbowType = elbowTypeEnum.elbowTypeSmooth Then
                    GetMDParameterValue = "Smooth Bend"
                Else
                    If Me.ElbowType = elbowTypeEnum.elbowTypeMitre Then
                        GetMDParameterValue = "Mitre Bend"
                    Else
                        If Me.ElbowType = elbowtypeCustom Then
                            GetMDParameterValue = "Custom"
                        Else
                            If Me.ElbowType = elbowtypeKnee Then
                                GetMDParameterValue = "Standard Elbow"
                            Else
                                If Me.ElbowType = elbowtypeGeneral3K Then
                                    GetMDParameterValue = "3-K (Darby)"
                                Else
                                    If Me.ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                                        GetMDParameterValue = "Equivalent Length"
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Case JctTypeAngleSlot
                If Me.Angle > 0 Then
                    GetMDParameterValue = Format(Me.Angle, "##0.###")
                Else
                    GetMDParameterValue = "Undefined"
                End If

            Case JctTypeR_DSlot
                If Me.ElbowType = elbowTypeEnum.elbowTypeSmooth And Me.R_D > 0 Then
                    GetMDParameterValue = ToSTR(Me.R_D)
                Else
                    GetMDParameterValue = "N/A"
                End If

            Case JctTypeDarby3KLossTypeSlot
                If Me.ElbowType = elbowtypeGeneral3K Then
                    GetMDParameterValue = Darby3KLossTypeText_Elbows(Me.Darby3KLossType, False)
                Else
                    GetMDParameterValue = GetSpecialOutputTextNA()
                End If

            Case GeneralEquivLengthLossTypeSlot
                If Me.ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                    GetMDParameterValue = EquivLengthLossTypeText_Elbows(Me.EquivLengthLossType)
                Else
                    GetMDParameterValue = GetSpecialOutputTextNA()
                End If

            Case JctTypeK1Slot
                If Me.ElbowType = elbowtypeGeneral3K Then
                    If Me.mvarUserLossValue >= 0 Then
                        GetMDParameterValue = ToSTR(Me.mvarUserLossValue)
                    Else
                        'no user entered value, so use the default value of the loss type
                        Darby3KLossTypeValues_Elbows(Me.Darby3KLossType, K1Est, K2Est, K3Est)
                        GetMDParameterValue = ToSTR(K1Est)
                    End If
                Else
                    ' For non-3-K types a negative loss value reads Undefined. This includes a
                    ' stored marker such as LOSS_VALUE_MIL if it is negative.
                    If Me.mvarUserLossValue >= 0 Then
                        GetMDParameterValue = ToSTR(Me.mvarUserLossValue)
                    Else
                        GetMDParameterValue = "Undefined"
                    End If

                End If

            Case JctTypeKiSlot
                If Me.ElbowType = elbowtypeGeneral3K Then
                    If Me.mvarUserLossValue2 >= 0 Then
                        GetMDParameterValue = ToSTR(Me.mvarUserLossValue2)
                    Else
                        'no user entered value, so use the default value of the loss type
                        Darby3KLossTypeValues_Elbows(Me.Darby3KLossType, K1Est, K2Est, K3Est)
                        GetMDParameterValue = ToSTR(K2Est)
                    End If
                Else
                    GetMDParameterValue = GetSpecialOutputTextNA()
                End If

            Case JctTypeKdSlot
                If Me.ElbowType = elbowtypeGeneral3K Then
                    If Me.mvarUserLossValue3 >= 0 Then
                        GetMDParameterValue = ToSTR(Me.mvarUserLossValue3)
                    Else
                        'no user entered value, so use the default value of the loss type
                        Darby3KLossTypeValues_Elbows(Me.Darby3KLossType, K1Est, K2Est, K3Est)
                        GetMDParameterValue = ToSTR(K3Est)
                    End If
                Else
                    GetMDParameterValue = GetSpecialOutputTextNA()
                End If

            Case LossMethodEquivalentLengthModifiedSlot
                If Me.ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                    If Me.EquivLengthLossType = equivLengthLossTypeElbowEnum.equivLengthLossTypeElbowUser Then
                        GetMDParameterValue = GetSpecialOutputTextNA()
                    Else
                        If Me.mvarUserLossValue2 >= 0 Then
                            GetMDParameterValue = ToSTR(Me.mvarUserLossValue2)
                        Else
                            GetMDParameterValue = GetSpecialOutputTextNA()
                        End If
                    End If
                Else
                    GetMDParameterValue = GetSpecialOutputTextNA()
                End If

            Case LossMethodEquivalentLengthUnitsSlot
                If Me.ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                    If Me.EquivLengthUnits = "None" Then
                        GetMDParameterValue = "Undefined"
                    Else
                        GetMDParameterValue = Me.EquivLengthUnits
                    End If
                Else
                    GetMDParameterValue = GetSpecialOutputTextNA()
                End If

            Case JctTypeBaseAreaSlot
                Select Case Me.mvarBaseAreaType
                    Case BaseTypeUserArea
                        ' The display unit is trimmed before being joined with a space, so the
                        ' value and unit are separated by exactly one space.
                        GetMDParameterValue = ToSTR(Me.mvarBaseAreaValue) & " " & GetCustomDisplayUnit(UNITS_AREA, Me.mvarBaseAreaUnits).Trim
                    Case BaseTypeDiameter
                        GetMDParameterValue = ToSTR(Me.mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, Me.mvarBaseAreaUnits).Trim
                    Case BaseTypeSmaller
                        GetMDParameterValue = "Upstream Pipe"
                    Case BaseTypeLarger
                        GetMDParameterValue = "Downstream Pipe"
                    Case BaseTypeSmallerRed
                        GetMDParameterValue = "Upstream Pipe Reduced"
                    Case BaseTypeLargerRed
                        GetMDParameterValue = "Downstream Pipe Reduced"
                    Case Else

                End Select

            Case JctTypeCdaSlot
                If UnitsExist(Me.RestrictedAreaUnits) Then
                    GetMDParameterValue = ToSTR(Me.RestrictedArea) & " " & GetCustomDisplayUnit(UNITS_AREA, Me.RestrictedAreaUnits).Trim
                Else
                    ' Without accepted units, CdA reads N/A.
                    GetMDParameterValue = "N/A"        'not an optional value
                End If

            Case JctTypeOptimizationFlagSlot
                If Me.mvarOptimizeFlag = OPTIMIZE_TOTAL_FLAG Then
                    GetMDParameterValue = "Sized"
                Else
                    If Me.mvarOptimizeFlag = OPTIMIZE_COST_USED Then
                        GetMDParameterValue = "Cost in Sizing"
                    Else
                        If Me.mvarOptimizeFlag = OPTIMIZE_JUST_COST Then
                            GetMDParameterValue = "Cost Report Only"
                        Else
                            GetMDParameterValue = "None"
                        End If
                    End If
                End If

            Case JctTypeNumConstraintsSlot

                If Me.mvarNumConstraints = 0 Then
                    GetMDParameterValue = "None"
                Else
                    Dim ConstraintList As String = ""
                    For i As Integer = 1 To Me.mvarNumConstraints
                        If i > 1 Then ConstraintList = ConstraintList & ", "
                        ConstraintList = ConstraintList & Me.mvarConstraintName(i)
                    Next i
                    GetMDParameterValue = ConstraintList
                End If
        End Select

    End Function

    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)   'Fills all modeldata column headers for grid that pertain to this junction type

        If EXE_Mode Then On Error Resume Next
        With LocalGrid
            'now can add column as usual
            Select Case ParamNum

                ' GridCol is advanced before each header, so it ends on the last column written.
                ' Base area and CdA advance it twice, once for the value column and once for the
                ' units column.
                Case JctTypeElbowTypeSlot
                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Type"
                    ' Text columns such as the type are left-aligned, and numeric columns are
                    ' right-aligned.
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)


                Case JctTypeAngleSlot
                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Angle" & vbCrLf & "(Degrees)"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)


                Case JctTypeR_DSlot
                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "R/D"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)


                Case JctTypeDarby3KLossTypeSlot
                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "3-K Loss" & vbCrLf & "Type"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)


                Case GeneralEquivLengthLossTypeSlot
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Equivalent" & vbCrLf & "Length Type"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case JctTypeK1Slot
                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Factor"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case JctTypeKiSlot
                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "2nd Loss" & vbCrLf & "Factor"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case JctTypeKdSlot
                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "3rd Loss" & vbCrLf & "Factor"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case LossMethodEquivalentLengthModifiedSlot
                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Adjusted" & vbCrLf & "Equiv. Length"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case LossMethodEquivalentLengthUnitsSlot
                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Equiv. Length" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case JctTypeBaseAreaSlot
                    'increment local column location for base area
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    'add the column for base area units
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case JctTypeCdaSlot
                    'increment local column location for CdA
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    'add the column for CdA units
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case JctTypeOptimizationFlagSlot

                    'increment local column location
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)


                Case JctTypeNumConstraintsSlot

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Design" & vbCrLf & "Requirements"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)


                Case JctTypeJctCostDBDescSlot
                    'increment local column location for Cost DB Desc
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

            End Select
        End With

    End Sub

    Public Function MDParamIndex(ByRef Param As Integer) As Integer

        'Given Parameter number, returns the mdparam index
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next
        MDParamIndex = 0
        ' Returns the 1-based position of Param in the column list, or 0 when it is not present.
        For i = 1 To mvarNumMDParameters
            If mvarMDParameters(i) = Param Then
                'found parameter
                MDParamIndex = i
                Exit For
            End If
        Next i

    End Function

    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)

        Dim ParamIndex As Integer
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next
        ParamIndex = MDParamIndex(Param)
        ' Selecting a missing code appends it at the end. Deselecting a present code shifts the
        ' later codes down one and shrinks the list: 5, 8, 9 with 8 deselected becomes 5, 9.
        ' Selecting a present code or deselecting a missing one changes nothing, so codes never
        ' repeat.
        If Selected And ParamIndex = 0 Then   'param is selected but not found
            'create new element after this one
            mvarNumMDParameters = mvarNumMDParameters + 1

            ReDim Preserve mvarMDParameters(mvarNumMDParameters)

            'set the value of the new parameter
            mvarMDParameters(mvarNumMDParameters) = Param

        ElseIf Not Selected And ParamIndex > 0 Then    'param not selected, but found
            For i = ParamIndex + 1 To mvarNumMDParameters
                mvarMDParameters(i - 1) = mvarMDParameters(i)
            Next

            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)

        End If

    End Sub

    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))

        If EXE_Mode Then On Error Resume Next
        ' Dictionary.Add raises an error on a key already present, so the dictionary passed in
        ' must not already hold these IDs. The three sizing-related entries are added only when
        ' automated sizing is in use.
        With LocalDictionary
            'format is id (used internally and for part file) and string for display to user
            .Add(JctTypeElbowTypeSlot, "Type")
            .Add(JctTypeAngleSlot, "Angle (degrees)")
            .Add(JctTypeR_DSlot, "R/D")
            .Add(JctTypeK1Slot, "Loss Factor")
            .Add(JctTypeDarby3KLossTypeSlot, "3-K Loss Type")
            .Add(JctTypeKiSlot, "2nd Loss Factor")
            .Add(JctTypeKdSlot, "3rd Loss Factor")
            .Add(GeneralEquivLengthLossTypeSlot, "Equivalent Length Loss Type")
            .Add(LossMethodEquivalentLengthModifiedSlot, "Equivalent Length Adjusted")
            .Add(LossMethodEquivalentLengthUnitsSlot, "Equivalent Length Units")
            .Add(JctTypeBaseAreaSlot, "Base Area")
            .Add(JctTypeCdaSlot, "CdA")

            'User Constraints
            If IsAutomatedSizingUsedAny() Then
                .Add(JctTypeOptimizationFlagSlot, "Sizing Level")
                .Add(JctTypeNumConstraintsSlot, "Design Requirement List")
                .Add(JctTypeJctCostDBDescSlot, "Cost Library")
            End If
        End With

    End Sub

    Friend Function JctTypeMDParamIsSelected(iMDParam As Integer) As Boolean

        ' True when the code is anywhere in the current column list.
        JctTypeMDParamIsSelected = (MDParamIndex(iMDParam) > 0)

    End Function

    Friend Sub SelectJctTypeMDParamsInListBox(LocalList As RENVEVIACheckedListBox)

        With LocalList
            For iListItem As Integer = 0 To .RENVEVIAList.Count - 1
                ' Checks each list item whose Value is a selected column code and unchecks all the
                ' others.
                .SetItemChecked(iListItem, JctTypeMDParamIsSelected(.RENVEVIAList(iListItem).Value))
            Next
        End With

    End Sub

    Public Function GetCustomHeader() As String

        GetCustomHeader = "[Elbow List]"

    End Function

    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)

        Dim SinglePar As Single                          'get single value from decimal user input
        Dim IntVal, I, NumConstraints As Integer
        Dim StringPar As String

        If EXE_Mode Then On Error Resume Next

        ' LoadFlag is raised so that the BaseArea setters below only store values. CalcBaseArea
        ' runs once at the end with LoadFlag lowered.
        Dim LocalLoadFlag As Boolean = LoadFlag             'store current load flag
        LoadFlag = True                                         'make sure all the conversions and calculations
        'occur during the copy procedure

        'read the data from the file
        GetIntegerData(DataString, IPos, CType(SepType, sepTypeEnum), Me.ElbowType, ErrFlag)
        ' After the type, the fields come in BuildJctTypeData order, each call advancing IPos:
        ' angle, r/D, first loss value, restricted area and units, base area type, value and
        ' units, then the loss multiplier data set.
        GetSingleData(DataString, IPos, CType(SepType, sepTypeEnum), Me.Angle, ErrFlag)
        GetSingleData(DataString, IPos, CType(SepType, sepTypeEnum), Me.R_D, ErrFlag)
        GetSingleData(DataString, IPos, CType(SepType, sepTypeEnum), Me.mvarUserLossValue, ErrFlag)
        GetSingleData(DataString, IPos, CType(SepType, sepTypeEnum), SinglePar, ErrFlag)
        ' Restricted area and units go through their setters so that RestrictedAreaSqFt is
        ' recomputed; with the units read second, the final value uses both parsed fields.
        Me.RestrictedArea = SinglePar
        GetStringData(DataString, IPos, CType(SepType, sepTypeEnum), StringPar, ErrFlag, True)
        Me.RestrictedAreaUnits = StringPar
        GetIntegerData(DataString, IPos, CType(SepType, sepTypeEnum), IntVal, ErrFlag)
        Me.BaseAreaType = IntVal
        GetSingleData(DataString, IPos, CType(SepType, sepTypeEnum), SinglePar, ErrFlag)
        Me.BaseAreaValue = SinglePar
        GetStringData(DataString, IPos, CType(SepType, sepTypeEnum), StringPar, ErrFlag, True)    'base area units
        Me.BaseAreaUnits = StringPar

        ' The multiplier set is cleared to its four-group layout before the parse fills it, and
        ' the diameter unit factor is then refreshed for the parsed X units.
        Call ClearAllLossMultipliers(False)
        mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)

        'set units factor for new loss multiplier data set
        SetLossMultDiamUnitFactor()

        ' The optimization flag, constraint count, constraint names and cost description are
        ' present only when CustomJctDataOnly is False, matching BuildJctTypeData. The flag must
        ' be the same as when the string was built, or every later field is read from the wrong
        ' place.
        If CustomJctDataOnly = False Then
            'Optimize flag
            GetIntegerData(DataString, IPos, CType(SepType, sepTypeEnum), Me.mvarOptimizeFlag, ErrFlag) 'get optimize flag

            'Constraints
            GetIntegerData(DataString, IPos, CType(SepType, sepTypeEnum), NumConstraints, ErrFlag)
            ' Each name is paired with the RemoveFluidComma applied by BuildJctTypeData through
            ' AddFluidComma here. AddConstraint appends, so constraints already in the list are
            ' kept.
            For I = 1 To NumConstraints
                GetStringData(DataString, IPos, CType(SepType, sepTypeEnum), StringPar, ErrFlag, True)
                StringPar = AddFluidComma(StringPar, True)
                Call Me.AddConstraint(StringPar)
            Next

            GetStringData(DataString, IPos, CType(SepType, sepTypeEnum), StringPar, ErrFlag, True)
            Me.JctCostDBDesc = AddFluidComma(StringPar, True)
        End If
        'Darby Loss Type
        GetIntegerData(DataString, IPos, CType(SepType, sepTypeEnum), Me.Darby3KLossType, ErrFlag)

        'General loss type K2 value
        GetSingleData(DataString, IPos, CType(SepType, sepTypeEnum), SinglePar, ErrFlag)
        Me.mvarUserLossValue2 = SinglePar

        'General loss type K3 value
        GetSingleData(DataString, IPos, CType(SepType, sepTypeEnum), SinglePar, ErrFlag)
        Me.mvarUserLossValue3 = SinglePar

        'Equiv Length Method type
        GetIntegerData(DataString, IPos, CType(SepType, sepTypeEnum), Me.EquivLengthLossType, ErrFlag)

        'Equiv Length Units
        If DataStringVersion >= 9 Then
            GetStringData(DataString, IPos, CType(SepType, sepTypeEnum), Me.EquivLengthUnits, ErrFlag, True)
        End If
        ' Data older than version 9 has no units field, so EquivLengthUnits is taken from the
        ' system's AltLossFactorMethod_DEAD setting: feet, meters, or None.
        If DataStringVersion < 9 Then
            Select Case ComponentData.SystemData.AltLossFactorMethod_DEAD
                Case alternateLossMethodEnum.alternateLossMethodEquivLength_English
                    Me.EquivLengthUnits = "feet"
                Case alternateLossMethodEnum.alternateLossMethodEquivLength_Metric
                    Me.EquivLengthUnits = "meters"
                Case Else
                    Me.EquivLengthUnits = "None"
            End Select
        End If

        ' When GetAppNumber returns anything other than 1, 3-K and equivalent-length bends become
        ' custom bends with all three loss values undefined.
        If Not GetAppNumber("") = 1 Then
            If ElbowType = elbowtypeGeneral3K Or ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
                ElbowType = elbowtypeCustom
                mvarUserLossValue = LOSS_VALUE_UNDEFINED
                mvarUserLossValue2 = LOSS_VALUE_UNDEFINED
                mvarUserLossValue3 = LOSS_VALUE_UNDEFINED
            End If
        End If
        ' Lowering LoadFlag before CalcBaseArea lets it derive the area from the parsed fields;
        ' the caller's flag is then restored.
        LoadFlag = False
        CalcBaseArea()
        LoadFlag = LocalLoadFlag

    End Sub

    Public Sub AddConstraint(ByRef Name As String)

        If EXE_Mode Then On Error Resume Next

        ' Null or empty names are ignored. Other names are trimmed and appended as entry
        ' mvarNumConstraints + 1, growing the array with ReDim Preserve.
        If String.IsNullOrEmpty(Name) Then Exit Sub

        mvarNumConstraints = mvarNumConstraints + 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        mvarConstraintName(mvarNumConstraints) = Name.Trim()

    End Sub

    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)

        If EXE_Mode Then On Error Resume Next

        ' Sets the defaults for a new bend and reports the type name, the pipe limit of 2 and
        ' SPCL_COND_NONE back through the ByRef arguments.
        LoadFlag = False
        JctName = JctTypeName

        MaxNumPipes = mvarMaxNumPipes
        SpcCond = SPCL_COND_NONE

        ElbowType = elbowTypeEnum.elbowTypeSmooth             'default to smooth bend when element is created
        R_D = -1                                'value is unknown
        Angle = 90                              'default to 90 deg. elbow
        mvarUserLossValue = LOSS_VALUE_UNDEFINED            'Loss value set by user
        mvarUserLossValue2 = LOSS_VALUE_UNDEFINED
        mvarUserLossValue3 = LOSS_VALUE_UNDEFINED

        RestrictedArea = 0
        RestrictedAreaUnits = "None"
        ' The default base is the upstream pipe, whose area CalcBaseArea reads once the bend is
        ' linked to a junction.
        mvarBaseAreaType = BaseTypeSmaller
        mvarBaseAreaValue = 0
        mvarBaseAreaUnits = "None"
        mvarBaseAreaSqFt = 0
        ' A fresh multiplier set with four Y groups, the layout that AddLossMultiplier_Arrow and
        ' the diameter lookups use.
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

        'optimization with no constraints
        mvarOptimizeFlag = OPTIMIZE_NO_FLAG             'element is not optimized

        Call ClearConstraints()     'dimension  constraint list

        'cost db
        JctCostDBDesc = "NA"      'no cost associated with this element

        'set default characteristics
        JctHasPipeValues = False                    'no inherent loss profile to permit changing length to friction losses
        JctHasRestrictedArea = True                 'restricted area allowed
        JctHasConstraints = True                    'optimization constraints allowed
        JctHasEvents = False                        'no events under any condition
        JctHasCostData = True                       'cost database stored
        JctSupportsSpecialCondition = False         'does not support general special conditions
        JctSupportsTransientData = False            'does not have additional parameters for transient initial conditions
        JctSupportsTransientDataInOutfile = False   'no additional general parameters for transient analysis parameter input/output
        JctSupportsReferencePressure = False        'cannot provide an overall pressure drop for scripting
        JctDirectionalType = True                   'junction type has configurable directional data

        NumTransientOutput = 0

        NumTransientDataTypes = 0                   'no variables supported in analysis

        EquivLengthUnits = "None"

        ' This goes through the property, so with a positive ParentJctIndex the parent junction
        ' also receives SPCL_COND_NONE.
        TransientSpecialCondition = SPCL_COND_NONE

    End Sub

    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)

        ' Out-of-range indices are ignored. The new name is stored as given, without the trimming
        ' or empty check that AddConstraint applies.
        If Index > 0 And Index <= mvarNumConstraints Then
            mvarConstraintName(Index) = NewName
        End If

    End Sub

    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String

        Dim ScenarioString As New System.Text.StringBuilder
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        ' Every field is written with a leading comma, so the result starts with a comma. The
        ' order must match ParseJctTypeData, the slot numbering in BuildJctTypeScenarioData and
        ' the field position used by RemoveNonCustomData.
        ScenarioString.Append("")
        ScenarioString.Append("," & CDecimalWrite(ToSTR(ElbowType)))
        ScenarioString.Append("," & CDecimalWrite(ToSTR(Angle)))
        ScenarioString.Append("," & CDecimalWrite(ToSTR(R_D)))
        ScenarioString.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue)))
        ScenarioString.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        ' Units strings are written as text, not through CDecimalWrite, and are trimmed so that
        ' stray spaces are not stored.
        ScenarioString.Append("," & RestrictedAreaUnits.Trim)
        ScenarioString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
        ScenarioString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
        ScenarioString.Append("," & mvarBaseAreaUnits.Trim)
        ScenarioString.Append("," & mvarLossMultipliers.BuildDataSetData(True))

        ' The optimization and constraint fields are left out when CustomJctDataOnly is True, and
        ' ParseJctTypeData must be called with the same flag.
        If CustomJctDataOnly = False Then
            ScenarioString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            ScenarioString.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
            ' The count comes first, then each name after its own comma: two constraints A and B
            ' add the count 2 followed by A and B.
            For i = 1 To mvarNumConstraints
                ScenarioString.Append("," & RemoveFluidComma(mvarConstraintName(i), "", True))
            Next
            ScenarioString.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))    'get cost db desc
        End If

        ' These five trailing fields are always written and correspond to scenario slots 15 to 19.
        ScenarioString.Append("," & CDecimalWrite(ToSTR(Darby3KLossType)))               'type of loss
        ScenarioString.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue2)))            'K2 value
        ScenarioString.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue3)))            'K3 value
        ScenarioString.Append("," & CDecimalWrite(ToSTR(EquivLengthLossType)))           'Equivalent Length Loss Method
        ScenarioString.Append("," & EquivLengthUnits)

        BuildJctTypeData = ScenarioString.ToString

    End Function

    Public Sub ClearConstraints()

        mvarNumConstraints = 0
        ' Leaves indices 0 and 1 allocated with a count of 0; AddConstraint grows the array from
        ' there.
        ReDim mvarConstraintName(1)

    End Sub


    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon)

        Dim Kfact0, Kfact1, KFact2 As Single

        If EXE_Mode Then On Error Resume Next

        'This sub provides a list of the popup lines characteristic of this junction type to the
        'parent object.

        '********************************************************************************
        '    TypeFlag =
        '           0       list lines that are defined and not NA
        '           1       list lines that are assigned a property check
        '           2       list all lines
        '********************************************************************************

        'declare local variables
        Dim ConstraintList As String = "Unspecified"
        ' Lines use indices 1..11, and index 0 stays empty. The fullest case, a 3-K bend with all
        ' three K lines, the multiplier, base area and CdA lines and both sizing lines, uses
        ' exactly 11.
        Dim MaxDim As Integer = 11
        Dim ReturnedLineNumber As Integer
        Dim KSi0, KSi1, KSi2 As String

        'declare the popup array and sort flag array objects
        Dim PopUpStr(MaxDim) As String
        ' PopUpSortFlag holds the model-data slot code for each line, in step with PopUpStr.
        Dim PopUpSortFlag(MaxDim) As Integer
        'reset the counter
        ReturnedLineNumber = 0

        ReturnedLineNumber = ReturnedLineNumber + 1
        PopUpSortFlag(ReturnedLineNumber) = JctTypeElbowTypeSlot
        PopUpStr(ReturnedLineNumber) = "Bend Type: "

        'create text line and put in return string
        Select Case ElbowType
            Case elbowTypeEnum.elbowTypeSmooth
                PopUpStr(ReturnedLineNumber) = PopUpStr(ReturnedLineNumber) & "Smooth Bend"
                ' The r/D line is added only once r/D is positive.
                If R_D > 0 Then
                    'add r/D entry
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeR_DSlot
                    PopUpStr(ReturnedLineNumber) = "r/D= " & ToSTR(R_D)
                End If
            Case elbowtypeKnee
                PopUpStr(ReturnedLineNumber) = PopUpStr(ReturnedLineNumber) & "Knee, Threaded"
            Case elbowTypeEnum.elbowTypeMitre
                PopUpStr(ReturnedLineNumber) = PopUpStr(ReturnedLineNumber) & "Mitre"
            Case elbowtypeCustom
                PopUpStr(ReturnedLineNumber) = PopUpStr(ReturnedLineNumber) & "User Specified"
            Case elbowtypeGeneral3K
                PopUpStr(ReturnedLineNumber) = PopUpStr(ReturnedLineNumber) & "3-K (Darby)"
            Case elbowTypeEnum.elbowTypeEquivLength
                PopUpStr(ReturnedLineNumber) = PopUpStr(ReturnedLineNumber) & "Equivalent Length"
            Case Else
                ' Any type not matched above is shown as User Specified.
                PopUpStr(ReturnedLineNumber) = PopUpStr(ReturnedLineNumber) & "User Specified"
        End Select

        'angle always returned
        ReturnedLineNumber = ReturnedLineNumber + 1
        PopUpSortFlag(ReturnedLineNumber) = JctTypeAngleSlot
        PopUpStr(ReturnedLineNumber) = "Angle= " & ToSTR(Angle)

        If ElbowType = elbowtypeGeneral3K Then
            PopUpSortFlag(ReturnedLineNumber) = JctTypeDarby3KLossTypeSlot
            ReturnedLineNumber = ReturnedLineNumber + 1
            PopUpSortFlag(ReturnedLineNumber) = JctTypeDarby3KLossTypeSlot                             'identify line as a property
            PopUpStr(ReturnedLineNumber) = "3-K Loss Type: " & Darby3KLossTypeText_Elbows(Darby3KLossType, False) 'add loss type
            ' Darby specify shows each K only when it is 0 or more. Other loss types show the
            ' three defaults returned by Darby3KLossTypeValues_Elbows.
            If Darby3KLossType = elbowlosstype3KDarbySpecify Then 'Loss Type is Darby Specify
                If mvarUserLossValue >= 0 Then
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeK1Slot
                    PopUpStr(ReturnedLineNumber) = "K1= " & mvarUserLossValue
                End If
                If mvarUserLossValue2 >= 0 Then
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeKiSlot
                    PopUpStr(ReturnedLineNumber) = "Ki= " & mvarUserLossValue2
                End If
                If mvarUserLossValue3 >= 0 Then
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeKdSlot
                    PopUpStr(ReturnedLineNumber) = "Kd= " & mvarUserLossValue3
                End If
            Else 'Default losses of the loss type are used
                Darby3KLossTypeValues_Elbows(Darby3KLossType, Kfact0, Kfact1, KFact2)
                KSi0 = CStr(Kfact0) : KSi1 = CStr(Kfact1) : KSi2 = CStr(KFact2)
                ReturnedLineNumber = ReturnedLineNumber + 1
                PopUpSortFlag(ReturnedLineNumber) = JctTypeK1Slot
                PopUpStr(ReturnedLineNumber) = "K1= " & KSi0
                ReturnedLineNumber = ReturnedLineNumber + 1
                PopUpSortFlag(ReturnedLineNumber) = JctTypeKiSlot
                PopUpStr(ReturnedLineNumber) = "Ki= " & KSi1
                ReturnedLineNumber = ReturnedLineNumber + 1
                PopUpSortFlag(ReturnedLineNumber) = JctTypeKdSlot
                PopUpStr(ReturnedLineNumber) = "Kd= " & KSi2
            End If
        ElseIf ElbowType = elbowTypeEnum.elbowTypeEquivLength Then
            ' Equivalent length shows the loss type, the entered length and the adjusted length,
            ' both lengths in EquivLengthUnits.
            ReturnedLineNumber = ReturnedLineNumber + 1
            PopUpSortFlag(ReturnedLineNumber) = GeneralEquivLengthLossTypeSlot                              'identify line as a property
            PopUpStr(ReturnedLineNumber) = "Equiv. Length Loss Type= " & EquivLengthLossTypeText_Elbows(Me.EquivLengthLossType) 'add loss type
            ReturnedLineNumber = ReturnedLineNumber + 1
            PopUpSortFlag(ReturnedLineNumber) = JctTypeK1Slot
            PopUpStr(ReturnedLineNumber) = "Equiv Length= " & Me.mvarUserLossValue.ToString & " " &
                GetCustomDisplayUnit(UNITS_LENGTH, Me.EquivLengthUnits)
            ReturnedLineNumber = ReturnedLineNumber + 1
            PopUpSortFlag(ReturnedLineNumber) = LossMethodEquivalentLengthModifiedSlot
            PopUpStr(ReturnedLineNumber) = "Equiv Length (Adjusted)= " & Me.mvarUserLossValue2.ToString & " " &
                GetCustomDisplayUnit(UNITS_LENGTH, Me.EquivLengthUnits)
        Else
            ' For the remaining types a positive loss factor is listed whatever the TypeFlag.
            ' Otherwise, with TypeFlag 2, Loss Factor= 0 is listed.
            If mvarUserLossValue > 0 Then
                'always return loss factor if it is > 0
                ReturnedLineNumber = ReturnedLineNumber + 1
                PopUpSortFlag(ReturnedLineNumber) = JctTypeK1Slot    'identify line as a property
                PopUpStr(ReturnedLineNumber) = "Loss Factor= " & ToSTR(mvarUserLossValue)
            Else
                If TypeFlag = 2 Then
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeK1Slot    'identify line as a property
                    PopUpStr(ReturnedLineNumber) = "Loss Factor= 0"
                End If
            End If
        End If

        ' The multiplier line appears only with TypeFlag 2 and when the set has points.
        If TypeFlag = 2 Then
            If mvarLossMultipliers.NumDataPoints > 0 Then

                ReturnedLineNumber = ReturnedLineNumber + 1
                PopUpSortFlag(ReturnedLineNumber) = LossMultipliersSlot    'identify line as a property
                PopUpStr(ReturnedLineNumber) = "Losses Change with Diameter"
            End If
        End If

        'base area is returned if it is not the upstream or downstream default case
        If mvarBaseAreaType >= BaseTypeUserArea Or TypeFlag = 2 Then
            ReturnedLineNumber = ReturnedLineNumber + 1
            PopUpSortFlag(ReturnedLineNumber) = JctTypeBaseAreaSlot    'identify line as a property
            Select Case mvarBaseAreaType
                Case BaseTypeUserArea
                    PopUpStr(ReturnedLineNumber) = "Base Area= " & ToSTR(mvarBaseAreaValue) & " " &
                        GetCustomDisplayUnit(UNITS_AREA, mvarBaseAreaUnits)
                Case BaseTypeDiameter
                    PopUpStr(ReturnedLineNumber) = "Base Diameter= " & ToSTR(mvarBaseAreaValue) & " " &
                        GetCustomDisplayUnit(10, mvarBaseAreaUnits)
                Case BaseTypeSmaller
                    If TypeFlag = 2 Then PopUpStr(ReturnedLineNumber) = "Base Area= Upstream Pipe Area"             'Base on upstream pipe area
                Case BaseTypeLarger
                    If TypeFlag = 2 Then PopUpStr(ReturnedLineNumber) = "Base Area= Downstream Pipe Area"
            End Select
        End If

        'show CdA numeric values
        If UnitsExist(Me.RestrictedAreaUnits) Then
            ReturnedLineNumber = ReturnedLineNumber + 1
            PopUpSortFlag(ReturnedLineNumber) = JctTypeCdaSlot    'identify line as a property
            PopUpStr(ReturnedLineNumber) = "CdA= " & ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(UNITS_AREA, RestrictedAreaUnits)
        Else
            If TypeFlag = 2 Then
                'defined as undefined until units firmed up
                ReturnedLineNumber = ReturnedLineNumber + 1
                PopUpSortFlag(ReturnedLineNumber) = JctTypeCdaSlot    'identify line as a property
                PopUpStr(ReturnedLineNumber) = "CdA= " & ConstraintList
            End If
        End If

        'return optimization flag if necessary
        If IsAutomatedSizingUsedAny() Then

            Select Case mvarOptimizeFlag
                Case OPTIMIZE_JUST_COST, OPTIMIZE_COST_USED
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeOptimizationFlagSlot 'identify line as a property
                    If Me.mvarOptimizeFlag = OPTIMIZE_COST_USED Then
                        PopUpStr(ReturnedLineNumber) = "Sizing Level= Cost  Used in Sizing"
                    Else
                        PopUpStr(ReturnedLineNumber) = "Sizing Level= Cost Report Only"
                    End If
                Case OPTIMIZE_TOTAL_FLAG
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeOptimizationFlagSlot 'identify line as a property
                    PopUpStr(ReturnedLineNumber) = "Sizing Level= Sized"
                Case Else
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeOptimizationFlagSlot 'identify line as a property
                    PopUpStr(ReturnedLineNumber) = "Sizing Level= None"
            End Select
            ReturnedLineNumber = ReturnedLineNumber + 1
            PopUpSortFlag(ReturnedLineNumber) = JctTypeNumConstraintsSlot 'identify line as a property
            PopUpStr(ReturnedLineNumber) = "# Design Requirements= " & ToSTR(mvarNumConstraints)
            If NumConstraints = 1 Then
                PopUpStr(ReturnedLineNumber) = PopUpStr(ReturnedLineNumber) & " (" & mvarConstraintName(1) & ")"
            End If
        ElseIf ShowFullCostInfo() Then
            Select Case mvarOptimizeFlag
                Case OPTIMIZE_JUST_COST
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeOptimizationFlagSlot   'identify line as a property
                    PopUpStr(ReturnedLineNumber) = "Cost Report= Included"
                Case Else
                    ReturnedLineNumber = ReturnedLineNumber + 1
                    PopUpSortFlag(ReturnedLineNumber) = JctTypeOptimizationFlagSlot   'identify line as a property
                    PopUpStr(ReturnedLineNumber) = "Cost Report= Not Included"
            End Select
        End If

        ' Line count for the caller; the returned array holds entries 1 up to this count.
        NumJctTypePopUpLines = ReturnedLineNumber

        'return the array of added data to the calling routine
        FillJctTypePopUp = PopUpStr

    End Function


    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)    'transfer properties from similar typed object to this one

        Dim OtherElbow As Bend

        If EXE_Mode Then On Error Resume Next

        Dim LocalLoadFlag As Boolean = LoadFlag             'store current load flag
        LoadFlag = True                                         'make sure all the conversions and calculations
        'occur during the copy procedure

        'set the local pointer to the Solution object specific to this junction type
        If OtherJct.JctType = junctionModelElbow Then
            OtherElbow = OtherJct.JElbow
            ElbowType = OtherElbow.ElbowType
            Angle = OtherElbow.Angle
            R_D = OtherElbow.R_D
            Darby3KLossType = OtherElbow.Darby3KLossType
            EquivLengthLossType = OtherElbow.EquivLengthLossType
            EquivLengthUnits = OtherElbow.EquivLengthUnits
            ' Loss values are copied into the fields directly, so the solver copies keep their
            ' earlier values.
            mvarUserLossValue = OtherElbow.LossValue(diaChangeEnum.diaInput)
            mvarUserLossValue2 = OtherElbow.LossValue2(diaChangeEnum.diaInput)
            mvarUserLossValue3 = OtherElbow.LossValue3(diaChangeEnum.diaInput)
            RestrictedArea = OtherElbow.RestrictedArea
            RestrictedAreaUnits = OtherElbow.RestrictedAreaUnits
            BaseAreaType = OtherElbow.BaseAreaType
            BaseAreaValue = OtherElbow.BaseAreaValue
            BaseAreaUnits = OtherElbow.BaseAreaUnits
            Call ClearAllLossMultipliers(False)      'clear any current multipler settings
            mvarLossMultipliers.CopyMeFrom(OtherElbow.LossMultipliers)   'copy new values
            SetLossMultDiamUnitFactor()         'set units factor for new loss multiplier data set
            ' The optimization flag and constraint names are replaced, not merged.
            Call CopyOptimizationData(OtherJct.JElbow)   'add the constraint data

            'field done being used
            OtherElbow = Nothing

        End If

        'reset load flag
        LoadFlag = False

        'update diameter-dependent variables from this other object
        CalcBaseArea()

        ' UpdateLossFactor is called directly so the losses reflect the copied type, angle and r/D
        ' even when CalcBaseArea found the same area and did not trigger it.
        If ParentJctIndex > 0 Then UpdateLossFactor(diaChangeEnum.diaInput)

        'this returns to original status and resets to watching mode
        LoadFlag = LocalLoadFlag

    End Sub
    'CopyOptimizationData copies optimization data to this junction from its source
    Public Sub CopyOptimizationData(ByRef OtherElbow As Bend)

        Dim i, NumConstraints As Integer
        Dim CName As String

        If EXE_Mode Then On Error Resume Next

        With OtherElbow
            ' Constraints go through AddConstraint, so names are trimmed and empty ones are not
            ' added.
            Call ClearConstraints()                 'clear prior setting
            mvarOptimizeFlag = .OptimizeFlag        'copy optimize flag for element
            NumConstraints = .NumConstraints        'get number of constraints
            For i = 1 To NumConstraints
                CName = .ConstraintName(i)
                Call AddConstraint(CName)
            Next
        End With

    End Sub

    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean

        JctConnectionsOK = True
        ' A bend needs exactly two pipes whose signed numbers have opposite signs, with pipe 1
        ' nonzero. For example 5 and -7 pass, since the signs sum to 0. Both 5 and 7 fail, and 0
        ' and 0 fail on the pipe 1 test.
        If Parent.NumberOfPipes <> 2 Then JctConnectionsOK = False      'must be 2 pipes for an elbow
        If (Math.Sign(Parent.PipeNumber(1)) + Math.Sign(Parent.PipeNumber(2))) <> 0 Then JctConnectionsOK = False
        If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False

        'set other common variables
        If Not NumJctTypePipes = Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

        ' Appends a Pipe Connections entry to the property-check list.
        ' GetPropertyDefinedString(-2) must have sized the arrays first.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK Then
            mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_DEFINED
        Else
            mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_UNDEF
        End If

    End Function

    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean

        'see if all properties needed for a solution are available
        JctPropertiesOK = True

        ' Darby specify needs K1, Ki and Kd at 0 or more. An undefined K fails the check unless
        ' AllowExtendedResults is set, but is listed as undefined either way.
        If ElbowType = elbowtypeGeneral3K And Darby3KLossType = elbowlosstype3KDarbySpecify Then
            'K1, Ki, and Kd are needed
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "K1"
            If mvarUserLossValue < 0 Then
                If Not AllowExtendedResults Then JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_UNDEF
            Else
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_DEFINED
            End If

            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Ki"
            If mvarUserLossValue2 < 0 Then
                If Not AllowExtendedResults Then JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_UNDEF
            Else
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_DEFINED
            End If

            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Kd"
            If mvarUserLossValue3 < 0 Then
                If Not AllowExtendedResults Then JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_UNDEF
            Else
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_DEFINED
            End If

        ElseIf ElbowType = elbowTypeEnum.elbowTypeEquivLength And EquivLengthLossType = equivLengthLossTypeElbowEnum.equivLengthLossTypeElbowUser Then
            ' A user-entered equivalent length needs a length of 0 or more and units other than
            ' None.
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Equivalent Length"
            If mvarUserLossValue < 0 Or EquivLengthUnits = "None" Then
                If Not AllowExtendedResults Then JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_UNDEF
            Else
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_DEFINED
            End If
        Else
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Loss Factor"
            ' For the remaining types the loss factor counts as defined when it is 0 or more, when
            ' it holds the LOSS_VALUE_MIL marker, or for 3-K types with a default loss type. An
            ' undefined custom factor always fails; for other types it fails only without
            ' AllowExtendedResults.
            If mvarUserLossValue < 0 And Not mvarUserLossValue = LOSS_VALUE_MIL And Not ElbowType = elbowtypeGeneral3K Then
                If ElbowType = elbowtypeCustom Or Not AllowExtendedResults Then JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_UNDEF
            Else
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_DEFINED
            End If
        End If

        ' Smooth bends need a positive r/D regardless of AllowExtendedResults.
        If ElbowType = elbowTypeEnum.elbowTypeSmooth Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "r/D"
            If R_D <= 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_UNDEF
            Else
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_DEFINED
            End If
        End If

        'user defined base area or diameter must be available
        If mvarBaseAreaType = BaseTypeUserArea Or mvarBaseAreaType = BaseTypeDiameter Then
            ' A user area or diameter needs a positive value and accepted units, again regardless
            ' of AllowExtendedResults.
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Base Area"
            If mvarBaseAreaValue <= 0 Or Not UnitsExist(mvarBaseAreaUnits) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_UNDEF
            Else
                mvarPropDefStatus(mvarNumPropDefs) = PROPERTY_DEFINED
            End If
        End If

    End Function

    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String,
                       ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String,
                       ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum,
                       Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1,
                       Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0,
                       Optional ByRef ParentDataVer As Integer = 0) As String

        If EXE_Mode Then On Error Resume Next

        Dim RetString As String = "" 'return empty string if no changes are made

        'set version numbers if reading from file and not running scenario study
        If ScenarioAppNum < 0 Then
            ' A negative ScenarioAppNum sets both data versions to this type's JctTypeVerNum.
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        Dim SString, PString As String
        Dim IPosCopy, IPosParentCopy, SErr, PErr As Integer
        Dim SSource As datasourceEnum
        Dim SlotCode, VerifySlot As Integer
        Dim DataSlot As Integer

        'check for slots that are common to all jct types
        For DataSlot = 1 To 9
            ' Slots 1 to 9 are the nine leading fields of BuildJctTypeData: type, angle, r/D,
            ' first loss value, restricted area, its units, base area type, value and units. Each
            ' slot reads one field from the scenario string and one from the parent string in step
            ' and compares them. With ActionType 4, a field taken from the scenario records
            ' ScenarioName through SetDataOrigin.
            GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), SString, SErr, True)
            GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), PString, PErr, True)
            CompareDataString(ActionType, RetString, SString, PString, SSource, JctTypeDataSource, SErr, PErr, 0)
            If ActionType = 4 And SSource = datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(DataSlot, ScenarioName)
            End If
        Next

        'loss multiplier data
        SlotCode = 10
        ' Slot 10 is the loss multiplier data set, which the scenario manager compares as a whole
        ' while advancing both positions.
        SString = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString,
                                                                     ParentPos, ParentString, SepType,
                                                                     SSource, JctTypeDataSource, ScenarioName)
        RetString = RetString & SString
        If ActionType = 4 And SSource = datasourceEnum.datasourceScenario Then
            Call SetDataOrigin(SlotCode, ScenarioName)
        End If

        ' Slots 11 to 14 (optimization flag, constraint count, constraint names, cost description)
        ' are skipped when ActionType is 3. These are the same fields BuildJctTypeData leaves out
        ' for custom-only data.
        If Not ActionType = 3 Then
            For DataSlot = 11 To 12
                GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), SString, SErr, True)
                GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), PString, PErr, True)
                If DataSlot = 12 Then
                    ' Slot 12 is the constraint count. SetCounterFieldInfo is given that field
                    ' along with IPosCopy, IPosParentCopy and VerifySlot, which are then passed on
                    ' to CompareVariableDataString.
                    SetCounterFieldInfo(ActionType, 1, IPosCopy, IPos, ScenarioString, IPosParentCopy, ParentPos, ParentString, SepType, SString, PString, SErr, VerifySlot, 0)
                Else
                    VerifySlot = 0
                End If
                CompareDataString(ActionType, RetString, SString, PString, SSource, JctTypeDataSource, SErr, PErr, VerifySlot)
                If ActionType = 4 And SSource = datasourceEnum.datasourceScenario Then
                    Call SetDataOrigin(DataSlot, ScenarioName)
                End If
            Next

            SlotCode = 613
            ' The constraint names, whose number comes from slot 12, are compared as one
            ' variable-length group under the code 613.
            CompareVariableDataString(ActionType, 1, SlotCode, 1,
                                      RetString, IPosCopy, IPos, ScenarioString, IPosParentCopy,
                                      ParentPos, ParentString, SepType, JctTypeDataSource,
                                      ScenarioName, VerifySlot, False, -999)

            For DataSlot = 14 To 14
                ' Slot 14 is the cost description.
                GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), SString, SErr, True)
                GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), PString, PErr, True)
                CompareDataString(ActionType, RetString, SString, PString, SSource, JctTypeDataSource, SErr, PErr, 0)
                If ActionType = 4 And SSource = datasourceEnum.datasourceScenario Then
                    Call SetDataOrigin(DataSlot, ScenarioName)
                End If
            Next

        End If

        'check any remaining slots specific to junction type
        For DataSlot = 15 To 19
            ' Slots 15 to 19 are the trailing fields: Darby loss type, second and third loss
            ' values, equivalent-length type and units.
            GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), SString, SErr, True)
            GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), PString, PErr, True)
            CompareDataString(ActionType, RetString, SString, PString, SSource, JctTypeDataSource, SErr, PErr, 0)
            If ActionType = 4 And SSource = datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(DataSlot, ScenarioName)
            End If
        Next

        'return a string of data as required by the action type
        BuildJctTypeScenarioData = RetString

    End Function

    'RemoveNonCustomData takes a string and removes the Generic part from the string if not in custom jct
    Public Function RemoveNonCustomData(ByRef InString As String) As String

        'Data dependency:  If the BuildJctTypeData format is changed, this function should be changed as well.

        If EXE_Mode Then On Error Resume Next

        ' For bend types numbered below elbowtypeCustom, the field at position 5, as
        ' NullFieldInString counts positions, is nulled. Other types return the string unchanged.
        ' The position depends on the field order of BuildJctTypeData.
        RemoveNonCustomData = InString

        If ElbowType < elbowtypeCustom Then
            RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, 5, sepTypeEnum.SepTypeComma)
        End If

    End Function

    Private Sub Class_Initialize_Renamed()

        ' Sets the type name from ComponentData.JunctionTypeText, a pipe limit of 2, an empty
        ' column list and data version 9.
        JctTypeName = ComponentData.JunctionTypeText(junctionModelElbow)
        mvarMaxNumPipes = 2                                 'maximum number of pipes for this type of junction
        mvarNumMDParameters = 0
        ' data store version number
        JctTypeVerNum = 9

    End Sub

    ''' <summary>
    ''' Runs the setup above; the remaining defaults are set by InitializeJctType.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    'SetMDDefaults takes array code numbers passed by the handling object and adds all parameters that must be selected by default
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)

        Dim Ntotal As Integer, I As Integer

        If EXE_Mode Then On Error Resume Next
        ' The list is the caller's leading codes, then six bend codes, then the caller's trailing
        ' codes. Example: NumBefore 3 and NumAfter 2 give 11 entries, with CommonArray(1..3) at
        ' 1..3, the bend codes at 4..9 and CommonArray(4..5) at 10..11.
        Ntotal = 6
        mvarNumMDParameters = NumBefore + Ntotal + NumAfter
        ReDim mvarMDParameters(mvarNumMDParameters)

        For I = 1 To NumBefore
            mvarMDParameters(I) = CommonArray(I)
        Next I

        mvarMDParameters(NumBefore + 1) = JctTypeElbowTypeSlot
        mvarMDParameters(NumBefore + 2) = JctTypeAngleSlot
        mvarMDParameters(NumBefore + 3) = JctTypeR_DSlot
        mvarMDParameters(NumBefore + 4) = JctTypeK1Slot
        mvarMDParameters(NumBefore + 5) = LossMethodEquivalentLengthModifiedSlot
        mvarMDParameters(NumBefore + 6) = LossMethodEquivalentLengthUnitsSlot

        For I = 1 To NumAfter
            mvarMDParameters(NumBefore + Ntotal + I) = CommonArray(NumBefore + I)
        Next

    End Sub

    Public Sub ClearAllJctTypeMDParams()

        If EXE_Mode Then On Error Resume Next
        ' Count 0 with indices 0 and 1 allocated; SetJctTypeMDParam grows the list from there.
        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)

    End Sub

    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer

        ' Column codes are returned unchanged for this type.
        ConvertI4MDParam = OldI4Param

    End Function

    Private Sub Class_Terminate_Renamed()

        'Release Objects
        mvarMDStore = Nothing

    End Sub

    ''' <summary>
    ''' Releases the model-data snapshot, then runs the base finalizer.
    ''' </summary>
    Protected Overrides Sub Finalize()

        Class_Terminate_Renamed()
        MyBase.Finalize()

    End Sub

    Public ReadOnly Property SpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
        Get
            ' The dictionary is created on first read, and this class adds no options to it.
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property
    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)

    'CheckDataConsistency is a general routine for validating data
    'that is used when needed to check consistency.
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean

        Dim ConsistencyBad As Boolean

        ' Returns True on every call and leaves ErrorList unchanged.
        ConsistencyBad = True

        CheckDataConsistency = ConsistencyBad

    End Function

End Class
