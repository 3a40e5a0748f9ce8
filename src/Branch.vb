' Holds the data for one branch junction: loss factors and elevation deltas for each pipe, an
' imposed boundary flow and temperature, two transient curves with their trigger events, sizing
' flags and a list of model-data parameters. InitializeJctType must run first, because it sizes
' the per-pipe arrays and creates both RawDataSet curves that the accessors, copy, parse and
' display methods index. BuildJctTypeData and ParseJctTypeData write and read one fixed
' comma-separated field order, and BuildJctTypeScenarioData walks that same order slot by slot to
' merge a scenario string with its parent string. The solver methods turn BoundaryFlow into
' BoundaryFlowSolver in lbm/s and convert it back. Feasibility checks append lines to a
' property-definition list, which GetPropertyDefinedString resets, counts and walks.
#Region " Imports "
Imports System.Text
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports CodeBase.ComponentData
Imports CodeBase.GlobalDeclarations
#End Region
''' <summary>
''' Each instance belongs to one junction. ParentJctIndex points back into JctObj, so setters, error
''' messages and solver set-up can reach the owning junction's special condition, number and pipe
''' list.
''' </summary>
Friend Class Branch

    '-------------------------------------------------------
    '  An object of this class is a container to store the properties of a
    '  Arrow branch junction. Arrow.clsJunction has a property referred to
    '  as a property get. Ex. Junction(1).Name.
    '-------------------------------------------------------

#Region " Branch Jct Shared Members "

    ''' <summary>
    ''' This is the solver-side imposed flow. SetupInitialSolverData seeds it from BoundaryFlow
    ''' through Convert_To_lbm_s. TransferXTSAndGSCValuesToSolver overwrites it with a value
    ''' supplied by the solver. GetSolverValueInUserUnits multiplies it by the Convert_from_lbm_s
    ''' factor to turn it back into user units.
    ''' </summary>
    Public BoundaryFlowSolver As Double         'solverScaleFactor
    ''' <summary>
    ''' Inlet loss factors, one per pipe. InitializeJctType sizes the array 0 to mvarMaxNumPipes and
    ''' every loop here starts at 1, so slot 0 is not read. The K_In property only reaches slots 1
    ''' to NumJctTypePipes, while internal loops use the field directly.
    ''' </summary>
    Private mvarK_In() As Single
    Private mvarK_Out() As Single
    ''' <summary>
    ''' Elevation deltas, one per pipe, in ElevationDeltaUnits, laid out like the K arrays.
    ''' BuildJctTypeData writes K_In, K_Out and this value together for each pipe, and the scenario
    ''' merge counts them as three fields per pipe.
    ''' </summary>
    Private mvarElevationDelta() As Single

    ''' <summary>
    ''' Row tags for the edit grid. FillJctTypeGrid stores each value as a row's RowData and
    ''' CopyJctTypeDataFromGrid switches on it. The same numbers 101 to 116 also serve as model-data
    ''' parameter IDs in LoadJctTypeMDHeader, FillJctTypeMDGrid, GetMDParameterValue and
    ''' GetJctTypeMDParamDictionary, so renumbering an entry changes both uses.
    ''' </summary>
    Private Enum jctbranchlistItems
        jctbranchlistSpecialCondition = 101
        jctbranchlistBoundaryFlow = 102
        jctbranchlistBounaryTemperature = 103
        jctbranchlistKFactors = 104
        jctbranchlistBounaryFluid = 105
        jctbranchlistElevDelta = 106
        jctbranchlistOptFlag = 107
        jctbranchlistCostDBDesc = 108
        jctbranchlistFirstTransientData = 109
        jctbranchlistSecondTransientData = 110
        jctbranchlistPctValues = 111
        jctbranchlistTransientSpecialCondition = 112
        jctbranchlistRepeatTransient = 113
        jctbranchlistAbsoluteTime = 114
        jctbranchlistFirstEvent = 115
        jctbranchlistSecondEvent = 116
    End Enum
    ''' <summary>
    ''' Selects how the flow is handled. Type 1 is converted as mass flow by the solver methods.
    ''' GetBoundaryFlowUnitFamily maps 0 to unit family 4 and 1 to family 5. ParseJctTypeData turns
    ''' a stored 0 into type 1 with zero flow and "None" units.
    ''' </summary>
    Public BoundaryFlowType As Integer
    ''' <summary>
    ''' Imposed flow in BoundaryFlowUnits. The model-data header shows positive values as inflow and
    ''' negative values as outflow. When UnitsExist is False for the flow units, the solver, grid
    ''' and pop-up methods treat the flow as absent whatever this number holds.
    ''' </summary>
    Public BoundaryFlow As Single
    Public BoundaryFlowUnits As String
    Public BoundaryTempEnthFlag As Integer
    Public BoundaryTemperatureUnits As String
    Public BoundaryTemperature As Single
    Public FluidName As String
    Public ElevationDeltaUnits As String

#End Region

#Region " Property Get/Let Procedures "
    ''' <summary>
    ''' Two transient curves: slot 0 goes with the first event and slot 1 with the second.
    ''' InitializeJctType creates each RawDataSet. Y group 1 holds flow and, in
    ''' SteadyTransientConsistent, Y group 2 holds temperature.
    ''' </summary>
    Private mvarTransientData(1) As RawDataSet
    ''' <summary>
    ''' A value of 1 means the transient Y values are a percent of the steady value, and
    ''' SteadyTransientConsistent then requires the first value to be exactly 100. A value of 0
    ''' means absolute values in the flow units. Both curves share this one setting.
    ''' </summary>
    Public PctDependentValues As Integer
    Private mvarTransientSpecialCondition As Integer
    ''' <summary>
    ''' Repeat flags for the two curves, kept as integers. The file format writes them as numbers,
    ''' while the RepeatTransient property exposes them as Boolean.
    ''' </summary>
    Private mvarRepeatTransient(1) As Integer
    ''' <summary>
    ''' Picks the initiation mode, going by the labels in FillJctTypeGrid: 0 start time, 1 single
    ''' event, 2 cyclic dual events, 3 sequential dual events. Values 2 and 3 bring the second curve
    ''' and the second event into the checks and reports.
    ''' </summary>
    Public AbsoluteTime As Integer
    ''' <summary>
    ''' The Event arrays hold one trigger for each curve, at index 0 and 1. InitializeJctType sets
    ''' parameter, operator and locations to -1, which the display methods read as an undefined
    ''' event. Parameter 31 marks a multi-condition event; its operator then holds the number of an
    ''' entry in TransientEventMultiConditionList.
    ''' </summary>
    Private mvarEventParameter(1) As Integer
    Private mvarEventOperator(1) As Integer
    Private mvarEventValue(1) As Single
    Private mvarEventValueUnits(1) As String
    Private mvarEventFirstLocation(1) As Integer
    Private mvarEventFirstObject(1) As Integer
    Private mvarEventSecondLocation(1) As Integer
    Private mvarEventSecondObject(1) As Integer
    ''' <summary>
    ''' Values read here are 0 none, 2 cost report only, 3 cost used in sizing and 5 sized.
    ''' ChangeJctSpecificParams refuses any change while the flag is -1 and accepts only 0, 2 or 3
    ''' as new values.
    ''' </summary>
    Private mvarOptimizeFlag As Integer
    Public JctCostDBDesc As String
    ''' <summary>
    ''' Model-data parameter list. mvarMDParameters is 1-based and holds mvarNumMDParameters IDs,
    ''' such as 102, in column order. SetJctTypeMDParam keeps the list free of duplicates.
    ''' </summary>
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    ''' <summary>
    ''' Snapshot of the parameter list, made by MakeTempJctTypeMDSettings and restored by
    ''' ResetJctTypeMDToTempSettings, so a picker can be cancelled.
    ''' </summary>
    Private mvarMDStore As DynamicArray
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasConstraints As Boolean
    Public JctHasEvents As Boolean          'If True, BranchEventProperty is returning valid values
    Public JctHasCostData As Boolean        'If True, BranchCost is returning valid values
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctSupportsReferencePressure As Boolean
    Public JctDirectionalType As Boolean    'If True, then the direction of flow is important
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    Public ParentJctIndex As Integer
    ''' <summary>
    ''' Pipe count used by the per-pipe accessors and by the parse, build and copy loops.
    ''' JctConnectionsOK resets it to the parent junction's pipe count, so it can lag behind the
    ''' junction until that check runs.
    ''' </summary>
    Public NumJctTypePipes As Integer
    ''' <summary>
    ''' Upper limit on pipes, set to 25 by the constructor. It fixes the per-pipe array sizes in
    ''' InitializeJctType and the number of per-pipe columns in the model-data grid.
    ''' </summary>
    Private mvarMaxNumPipes As Integer
    Public NumJctTypePopUpLines As Integer  'Set by JctTypeFillPopUp function
    ''' <summary>
    ''' Holds BoundaryFlow while TransferSolverValuesToUser shows a solver value in its place, so
    ''' that a later call with ResetFlag can put the user's value back.
    ''' </summary>
    Private mvarStoredBoundaryFlow As Single
    Public TransientExists As Boolean   ' Gets set in XXXParseData function
    ''' <summary>
    ''' Steady imposed flow in lbm/s, computed by SetupInitialSolverData. SteadyTransientConsistent
    ''' declares a local variable with the same name that holds BoundaryFlow in user units instead.
    ''' </summary>
    Public SteadyFlow As Single 'Used only in Branches, not Lateral
    Private mvarResistanceIn() As Single
    Private mvarResistanceOut() As Single
    Public ResistanceDataExists As Boolean

#End Region

#Region "Public Property Procedures for Setting Values"

    Private mvarPipeElevDeltaFt() As Single
    Public StartIndex As Integer
    ''' <summary>
    ''' A read-only value for each pipe. The array is sized 0 to mvarMaxNumPipes in
    ''' InitializeJctType, and an index outside that range raises IndexOutOfRangeException because
    ''' there is no range check here.
    ''' </summary>
    Public ReadOnly Property PipeElevDeltaFt(ByVal Index As Integer) As Single
        Get
            Return mvarPipeElevDeltaFt(Index)
        End Get
    End Property

    ''' <summary>
    ''' Sets both solver fields to zero. Then, only when the flow units exist and the type is mass
    ''' flow, SteadyFlow becomes BoundaryFlow times the factor from Convert_To_lbm_s. A closed
    ''' parent junction (SpecialCondition 1) forces zero again. Example: BoundaryFlow 4 with a
    ''' factor of 0.5 gives 2, or 0 if the junction is closed.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)
        '--------------------------------------------------------------------------------
        'This sub is is called at the start of each solver step.
        'This is the only routine that should be setting the initial solver values
        'for elements in the model.
        '--------------------------------------------------------------------------------

        'Start solverScaleFactors at zero
        BoundaryFlowSolver = 0#
        SteadyFlow = 0.0!

        'Only use data that is used for unit step
        If UnitsExist(BoundaryFlowUnits) Then
            ' Type 0, or any type other than 1, leaves SteadyFlow at zero even when flow units
            ' exist.
            Select Case BoundaryFlowType
                Case 1      'Mass Flow
                    SteadyFlow = BoundaryFlow _
                            * Convert_To_lbm_s(BoundaryFlowUnits, -1, ParentJctIndex)
                Case Else   'unspecified or unsupported BoundaryFlowType
                    'do nothing
            End Select

            ' If the junction special condition is closed, then zero the flow.
            If JctObj(ParentJctIndex).SpecialCondition _
                = 1 Then
                SteadyFlow = 0.0!
            End If

        End If

        ' This assignment sits outside the units test, so a branch without flow units still gets a
        ' zero solver flow instead of a value left over from an earlier step.
        BoundaryFlowSolver = SteadyFlow
    End Sub

    'Configure all internal structures of object related to Arrow component
    'for XTS Solvers
    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
        '----------------------------------------------------------------------------
        'This sub is is called at the start of each solver step.
        'This is the only routine that should be setting the initial solver values
        'for transient changes.
        '----------------------------------------------------------------------------
        Dim ErrorMessage As String
        Dim TransientMessage As String
        Dim ManufacturerName As String
        Dim TransientPos As Integer
        Dim TransientStartIndex As Integer
        Dim TransientEndIndex As Integer

    End Sub

    ''' <summary>
    ''' With ResetFlag False, saves BoundaryFlow and replaces it with the GSC solver value in user
    ''' units. With ResetFlag True, restores the saved value. The calls must alternate: two saves in
    ''' a row store the value that was already replaced, and the user's original is lost. Only
    ''' GSCParameter 0 with value type All or GSC does anything.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType _
        As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

        'Transfer the solver values to user model output values

        If solverValueType = solverValueTypeEnum.solverValueTypeAll _
            Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0
                    If Not ResetFlag Then
                        mvarStoredBoundaryFlow = BoundaryFlow
                        BoundaryFlow = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        BoundaryFlow = mvarStoredBoundaryFlow
                    End If
                Case Else
                    'Other GSCParameter types are not applicable to this component
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Writes ValueToSet straight into BoundaryFlowSolver with no unit conversion.
    ''' GetSolverValueInUserUnits treats that field as lbm/s, so the value must already be in those
    ''' units. Other parameters and value types change nothing.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType _
        As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0.0!)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll _
            Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0
                    BoundaryFlowSolver = ValueToSet
                Case Else
                    'Other GSCParameter types are not applicable to this component
            End Select
        End If
    End Sub

    'Return the solver value of some specific Arrow Property.
    'Original solver values are in mixed units.  Need to change them to user
    'units.
    Public Function GetSolverValueInUserUnits(ByRef solverValueType _
        As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0.0!) As Single
        'Start By assuming that we cannot return the desired value
        ReturnUnits = ""

        ' The result stays 0, the Single default, when no branch assigns it: type 0, an XTS
        ' request without TransientExists, or another GSCParameter. For mass flow, the solver
        ' value is also copied into the ByRef SolverValue and multiplied by the Convert_from_lbm_s
        ' factor, so 2 lbm/s with a factor of 3 returns 6. ReturnUnits gets BoundaryFlowUnits even
        ' for type 0, where the result is 0.
        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeXTS
                ' XTS values are reported only once TransientExists is set. The GSC branch below
                ' has no such test.
                If TransientExists Then
                    Select Case BoundaryFlowType
                        Case 0
                            'do nothing 

                        Case 1      'Mass Flow
                            SolverValue = BoundaryFlowSolver
                            GetSolverValueInUserUnits = SolverValue _
                                * Convert_from_lbm_s _
                                (BoundaryFlowUnits, -1, -1.0!, -1.0!)
                    End Select
                    ReturnUnits = BoundaryFlowUnits
                Else
                    'No transient data to report
                End If

            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        Select Case BoundaryFlowType
                            Case 0
                                'do nothing

                            Case 1      'Mass Flow
                                SolverValue = BoundaryFlowSolver
                                GetSolverValueInUserUnits = SolverValue _
                                    * Convert_from_lbm_s _
                                    (BoundaryFlowUnits, -1, -1.0!, -1.0!)
                        End Select
                        ReturnUnits = BoundaryFlowUnits

                End Select
        End Select

    End Function

    ''' <summary>
    ''' Default indexed property, so branch(0) and branch(1) reach the two curves. Indices other
    ''' than 0 and 1 raise IndexOutOfRangeException.
    ''' </summary>
    Default Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            TransientData = mvarTransientData(Index)
        End Get
        Set(ByVal value As RawDataSet)
            mvarTransientData(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' The setter copies the value onto the owning junction in JctObj whenever ParentJctIndex is
    ''' positive. ParseJctTypeData, CopyJctTypeFrom and the grid copy assign through this property,
    ''' not the field, so both stay in step.
    ''' </summary>
    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal value As Integer)
            mvarTransientSpecialCondition = value
            If ParentJctIndex > 0 Then
                'Need to set the JctTransientSpecialCondition too
                JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
            End If
        End Set
    End Property

    Public Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal value As Integer)
            If EXE_Mode Then On Error Resume Next
            mvarOptimizeFlag = value
        End Set
    End Property

    ''' <summary>
    ''' True only when flow units exist and the flow is nonzero. A negative (outgoing) flow also
    ''' counts as boundary flow.
    ''' </summary>
    Public ReadOnly Property IsThereBoundaryFlow() As Boolean
        Get
            ' Determine if there is a system flow at the source/sink on
            ' this pipe branch.
            If (UnitsExist(Me.BoundaryFlowUnits)) And _
        Not (Me.BoundaryFlow = 0.0!) Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Index is 1-based. Any index outside 1 to NumMDParams returns 0 instead of raising an error.
    ''' </summary>
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            MDParam = 0
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            Else
                'Return old "blank" Value
            End If
        End Get
    End Property

    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes only slots 1 to NumJctTypePipes. Reads outside that range return 0 and
    ''' writes there are dropped, so the pipe count must be set (JctConnectionsOK does this) before
    ''' values are stored through the property.
    ''' </summary>
    Public Property K_In(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            K_In = 0
            If Index >= 1 And Index <= NumJctTypePipes Then
                K_In = mvarK_In(Index)
            Else
                'Return old "blank" Value
            End If
        End Get
        Set(ByVal value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarK_In(Index) = value
            Else
                'Do not save the data
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same range rule as K_In: slots 1 to NumJctTypePipes, 0 for reads out of range, and writes
    ''' out of range are ignored.
    ''' </summary>
    Public Property ElevationDelta(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            ElevationDelta = 0
            If Index >= 1 And Index <= NumJctTypePipes Then
                ElevationDelta = mvarElevationDelta(Index)
            Else
                'Return old "blank" Value
            End If
        End Get
        Set(ByVal value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarElevationDelta(Index) = value
            Else
                'Do not save the data
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same range rule as K_In and ElevationDelta. Callers reading another branch through this
    ''' property get 0 for pipes beyond that branch's own NumJctTypePipes.
    ''' </summary>
    Public Property K_Out(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            K_Out = 0
            If Index >= 1 And Index <= NumJctTypePipes Then
                K_Out = mvarK_Out(Index)
            Else
                'Return old "blank" Value
            End If
        End Get
        Set(ByVal value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarK_Out(Index) = value
            Else
                'Do not save the data
            End If
        End Set
    End Property

    Private mvarEventFirstObjectIndex(1) As Integer

    ''' <summary>
    ''' The event properties index the same two slots as the curves, 0 for the first and 1 for the
    ''' second. They do no range check, so any other index raises IndexOutOfRangeException.
    ''' </summary>
    Public Property EventFirstLocation(ByVal Index As Integer) As Integer
        Get
            EventFirstLocation = mvarEventFirstLocation(Index)
        End Get
        Set(ByVal value As Integer)
            mvarEventFirstLocation(Index) = value
        End Set
    End Property

    Public Property EventFirstObject(ByVal Index As Integer) As Integer
        Get
            EventFirstObject = mvarEventFirstObject(Index)
        End Get
        Set(ByVal value As Integer)
            mvarEventFirstObject(Index) = value
        End Set
    End Property

    Public Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventFirstObjectIndex = mvarEventFirstObjectIndex(Index)
        End Get
        Set(ByVal value As Integer)
            mvarEventFirstObjectIndex(Index) = value
        End Set
    End Property

    Public Property EventOperator(ByVal Index As Integer) As Integer
        Get
            EventOperator = mvarEventOperator(Index)
        End Get
        Set(ByVal value As Integer)
            mvarEventOperator(Index) = value
        End Set
    End Property

    Public Property EventParameter(ByVal Index As Integer) As Integer
        Get
            EventParameter = mvarEventParameter(Index)
        End Get
        Set(ByVal value As Integer)
            mvarEventParameter(Index) = value
        End Set
    End Property

    Public Property EventSecondLocation(ByVal Index As Integer) As Integer
        Get
            EventSecondLocation = mvarEventSecondLocation(Index)
        End Get
        Set(ByVal value As Integer)
            mvarEventSecondLocation(Index) = value
        End Set
    End Property

    Public Property EventSecondObject(ByVal Index As Integer) As Integer
        Get
            EventSecondObject = mvarEventSecondObject(Index)
        End Get
        Set(ByVal value As Integer)
            mvarEventSecondObject(Index) = value
        End Set
    End Property

    Private mvarEventSecondObjectIndex(1) As Integer
    Public Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventSecondObjectIndex = mvarEventSecondObjectIndex(Index)
        End Get
        Set(ByVal value As Integer)
            mvarEventSecondObjectIndex(Index) = value
        End Set
    End Property

    Public Property EventValue(ByVal Index As Integer) As Single
        Get
            EventValue = mvarEventValue(Index)
        End Get
        Set(ByVal value As Single)
            mvarEventValue(Index) = value
        End Set
    End Property

    Public Property EventValueUnits(ByVal Index As Integer) As String
        Get
            EventValueUnits = mvarEventValueUnits(Index)
        End Get
        Set(ByVal value As String)
            mvarEventValueUnits(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the integer flag as Boolean. Any nonzero value reads True, and True is stored back
    ''' as -1, its integer value in Visual Basic. FillJctTypeMDGrid tests the field for nonzero, so
    ''' both 1 and -1 count as a repeat.
    ''' </summary>
    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            RepeatTransient = mvarRepeatTransient(Index)
        End Get
        Set(ByVal value As Boolean)
            mvarRepeatTransient(Index) = value
        End Set
    End Property

#End Region

#Region "Public Subs used for Get/Let Procedures"
    Private mvarDataOrigin(16) As String
    Private mvarDataOriginDisplay(16) As String

#End Region

#Region " Branch Private Variables "
    ''' <summary>
    ''' Property-definition list: 1-based lines of text, each with status 1 for defined or 0 for
    ''' undefined. GetPropertyDefinedString with -2 resets it. JctConnectionsOK, JctPropertiesOK and
    ''' CheckDataConsistency append to it, and GetPropertyDefinedString reads it back.
    ''' </summary>
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer

#End Region

#Region " Branch Private Methods "

#End Region

#Region " Public Routines "

    ''' <summary>
    ''' Appends one point (Time, Trans) to curve Index, which must be 0 or 1, through AddXYData. The
    ''' position it returns is not used here.
    ''' </summary>
    Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)

        If EXE_Mode Then On Error Resume Next

        Dim NewVolIndex As Integer

        With mvarTransientData(Index)
            NewVolIndex = .AddXYData(Time, Trans, 1, -2, False)
        End With

    End Sub

    Public Sub TransientUpdate()

    End Sub

    ''' <summary>
    ''' Copies the rows ticked in column 1 of the edit grid from SourceJct's branch into this one.
    ''' Returns True when at least one transient curve was refused for mismatched units; the reasons
    ''' go to the owning junction's error list. Two passes are needed: the first fixes the units the
    ''' curves must match, which depend on whether the boundary-flow row is ticked, and the second
    ''' copies.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon,
                    ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        If EXE_Mode Then On Error Resume Next
        Dim iR As Integer
        CopyJctTypeDataFromGrid = False

        Dim iPipe As Integer
        Dim UnitBuffer As String
        Dim jDataIndex As Integer
        Dim MaxMap As Integer
        Dim ActPipe As Integer

        With SourceJct.JBranch
            ' The unqualified name inside the With block refers to this branch, so the check
            ' starts from this branch's own flow units. If it has none, the units of the source's
            ' first curve become the reference.
            UnitBuffer = BoundaryFlowUnits
            If Not UnitsExist(UnitBuffer) Then
                ' No source/sink flow exists, so use the first transient data
                ' units.
                UnitBuffer = .TransientData(0).YUnits(1)
            End If

            ' If the boundary-flow row is ticked, the source's flow units are about to be copied,
            ' so the curves are checked against those units instead. Example: this branch and the
            ' source use different flow units and both rows are ticked. The source curve is then
            ' accepted, because it matches the incoming units.
            For iR = 0 To GEGrid.Rows - 1
                If GEGrid.Cell(CellPropertySettings.flexcpChecked, iR, 1) = CellCheckedSettings.flexChecked Then
                    Select Case GEGrid.RowData(iR)
                        Case jctbranchlistItems.jctbranchlistBoundaryFlow
                            If UnitsExist(.BoundaryFlowUnits) Then UnitBuffer = .BoundaryFlowUnits
                            Exit For
                    End Select
                End If
            Next iR

            For iR = 0 To GEGrid.Rows - 1
                If GEGrid.Cell(CellPropertySettings.flexcpChecked, iR, 1) = CellCheckedSettings.flexChecked Then
                    Select Case GEGrid.RowData(iR)

                        Case jctbranchlistItems.jctbranchlistBounaryFluid
                            FluidName = .FluidName
                        Case jctbranchlistItems.jctbranchlistBoundaryFlow
                            BoundaryFlowType = .BoundaryFlowType
                            BoundaryFlow = .BoundaryFlow
                            BoundaryFlowUnits = .BoundaryFlowUnits
                        Case jctbranchlistItems.jctbranchlistBounaryTemperature
                            BoundaryTempEnthFlag = .BoundaryTempEnthFlag
                            BoundaryTemperature = .BoundaryTemperature
                            BoundaryTemperatureUnits = .BoundaryTemperatureUnits
                        Case jctbranchlistItems.jctbranchlistKFactors
                            ' When both junctions have the same number of pipes, values copy pipe
                            ' by pipe. Otherwise every pipe gets the source's pipe 1 values.
                            ' Example: a 4-pipe target copying from a 3-pipe source gets source
                            ' pipe 1's K_In and K_Out on all four pipes.
                            For iPipe = 1 To NumJctTypePipes
                                If NumJctTypePipes = SourceJct.NumberOfPipes Then
                                    ActPipe = iPipe
                                Else
                                    ActPipe = 1
                                End If
                                mvarK_In(iPipe) = .K_In(ActPipe)
                                mvarK_Out(iPipe) = .K_Out(ActPipe)
                            Next iPipe

                        Case jctbranchlistItems.jctbranchlistElevDelta
                            ' Same pipe-matching rule as the K factors. The units are copied once
                            ' after the loop.
                            For iPipe = 1 To NumJctTypePipes
                                If NumJctTypePipes = SourceJct.NumberOfPipes Then
                                    ActPipe = iPipe
                                Else
                                    ActPipe = 1
                                End If
                                mvarElevationDelta(iPipe) = .ElevationDelta(ActPipe)
                            Next iPipe
                            ElevationDeltaUnits = .ElevationDeltaUnits

                        Case jctbranchlistItems.jctbranchlistOptFlag
                            ' Assigns through the OptimizeFlag property rather than the field.
                            OptimizeFlag = .OptimizeFlag

                        Case jctbranchlistItems.jctbranchlistFirstTransientData
                            ' A source curve in "Percent" units is always accepted, because it is
                            ' relative to the steady value. Any other curve must have exactly the
                            ' same units string as UnitBuffer.
                            If UnitBuffer <> .TransientData(0).YUnits(1) _
                            And .TransientData(0).YUnits(1) <> "Percent" Then
                                ' Can't copy this transient data!
                                JctObj(ParentJctIndex).AddStringToErrorArray _
                                        ("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) _
                                    & " - New transient data units (" & .TransientData(0).YUnits(1) _
                                    & ") do not match original Source/Sink Flow units (" _
                                    & UnitBuffer & ").")
                                JctObj(ParentJctIndex).AddStringToErrorArray _
                                        ("  -- Set the transient data units for J" _
                                    & ToSTR(JctObj(ParentJctIndex).Number) _
                                    & " by selecting the correct Source/Sink Flow units")
                                JctObj(ParentJctIndex).AddStringToErrorArray _
                                        ("  -- on the Optional tab, or by applying changes " _
                                    & "to the J" _
                                    & ToSTR(JctObj(ParentJctIndex).Number) _
                                    & " Source/Sink Flow")
                                ' The curve here is left unchanged. The True result tells the
                                ' caller that error lines were recorded.
                                CopyJctTypeDataFromGrid = True
                            Else
                                ' The target curve is reset to its empty state before CopyMeFrom
                                ' fills it, so no old points remain.
                                ClearAllTransientData(0, False)
                                Me.TransientData(0).CopyMeFrom(.TransientData(0))
                                ' PctDependentValues is shared by both curves, so copying either
                                ' curve also brings over the source's percent setting.
                                PctDependentValues = .PctDependentValues
                            End If

                        Case jctbranchlistItems.jctbranchlistSecondTransientData
                            If UnitBuffer <> .TransientData(1).YUnits(1) _
                            And .TransientData(1).YUnits(1) <> "Percent" Then
                                ' Can't copy this transient data!
                                JctObj(ParentJctIndex).AddStringToErrorArray _
                                        ("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) _
                                    & " - New transient data units (" & .TransientData(1).YUnits(1) _
                                    & ") do not match original Source/Sink Flow units (" _
                                    & UnitBuffer & ").")
                                JctObj(ParentJctIndex).AddStringToErrorArray _
                                        ("  -- Set the transient data units for J" _
                                    & ToSTR(JctObj(ParentJctIndex).Number) _
                                    & " by selecting the correct Source/Sink Flow units")
                                JctObj(ParentJctIndex).AddStringToErrorArray _
                                        ("  -- on the Optional tab, or by applying changes " _
                                    & "to the J" _
                                    & ToSTR(JctObj(ParentJctIndex).Number) _
                                    & " Source/Sink Flow")
                                CopyJctTypeDataFromGrid = True
                            Else
                                ClearAllTransientData(1, False)
                                Me.TransientData(1).CopyMeFrom(.TransientData(1))
                                PctDependentValues = .PctDependentValues
                            End If

                        Case jctbranchlistItems.jctbranchlistTransientSpecialCondition
                            ' Assigns through the property, so the owning junction receives the
                            ' value too.
                            TransientSpecialCondition = .TransientSpecialCondition
                        Case jctbranchlistItems.jctbranchlistRepeatTransient
                            RepeatTransient(0) = .RepeatTransient(0)
                            RepeatTransient(1) = .RepeatTransient(1)
                        Case jctbranchlistItems.jctbranchlistAbsoluteTime
                            AbsoluteTime = .AbsoluteTime
                        Case jctbranchlistItems.jctbranchlistFirstEvent
                            EventParameter(0) = .EventParameter(0)
                            EventOperator(0) = .EventOperator(0)
                            EventValue(0) = .EventValue(0)
                            EventValueUnits(0) = .EventValueUnits(0)
                            EventFirstLocation(0) = .EventFirstLocation(0)
                            EventFirstObject(0) = .EventFirstObject(0)
                            EventSecondLocation(0) = .EventSecondLocation(0)
                            EventSecondObject(0) = .EventSecondObject(0)
                        Case jctbranchlistItems.jctbranchlistSecondEvent
                            EventParameter(1) = .EventParameter(1)
                            EventOperator(1) = .EventOperator(1)
                            EventValue(1) = .EventValue(1)
                            EventValueUnits(1) = .EventValueUnits(1)
                            EventFirstLocation(1) = .EventFirstLocation(1)
                            EventFirstObject(1) = .EventFirstObject(1)
                            EventSecondLocation(1) = .EventSecondLocation(1)
                            EventSecondObject(1) = .EventSecondObject(1)
                        Case Else
                            ' No data for this row.

                    End Select
                End If
            Next iR
        End With
    End Function

    ''' <summary>
    ''' Returns the value to be used by the Flow Units family.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetBoundaryFlowUnitFamily() As Integer

        ' Unit family used for display. It uses the same indices, 4 and 5, that
        ' ChangeJctSpecificParams uses for ParameterData.PreferredUnits. Any other type returns 0,
        ' the Integer default.
        If Me.BoundaryFlowType = 0 Then
            GetBoundaryFlowUnitFamily = 4
        ElseIf Me.BoundaryFlowType = 1 Then
            GetBoundaryFlowUnitFamily = 5
        End If

    End Function

    ''' <summary>
    ''' Also draws header for spreadsheet
    ''' </summary>
    ''' <remarks></remarks>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon)

        ' Adds this branch's rows to the edit grid under the Loss Coefficients, Transient Data,
        ' Optional and Cost sections. Each row is tagged with a jctbranchlistItems value so
        ' CopyJctTypeDataFromGrid can find it. The rows shared by all junctions come from
        ' Parent.FillEditGridJctCommon inside the Optional section.
        If EXE_Mode Then On Error Resume Next
        Dim bDummyFlag As Boolean
        Dim bLossFlag As Boolean
        Dim iCol As Integer
        Dim PipeName As String
        Dim iSourcePipe As Integer
        Dim iPipe As Integer
        Dim lTempEnthPairIndex As Integer
        Dim sTempHeaderName As String
        Dim sHeaderSection As String = "Unspecified"
        Dim sLabelString As String

        With GEGrid
            ' Walks the rows from the bottom up so that RemoveItem does not shift rows not yet
            ' visited. An Inlet Elevation row in column 3 is renamed Elevation, and an Outlet
            ' Elevation row is removed. Walking downward would skip the row that follows each
            ' removal.
            For iCol = .Rows - 1 To 0 Step -1
                If .Cell(CellPropertySettings.flexcpText, iCol, 3) = "Inlet Elevation" Then
                    .TextMatrix(iCol, 3) = "Elevation"
                ElseIf .Cell(CellPropertySettings.flexcpText, iCol, 3) = "Outlet Elevation" Then
                    .RemoveItem(iCol)
                End If
            Next iCol

            ' Make the column headers and return the total number of columns

            'Loss Coefficients
            bLossFlag = AddCheckBoxGridHeaderSection(GEGrid,
                                "Loss Coefficients",
                                0, 0, False, False)

            'K Factor Data
            bLossFlag = AddCheckBoxGridRow(GEGrid,
                                "K Factor Data",
                                "Apply New K Factor Data",
                                0,
                                jctbranchlistItems.jctbranchlistKFactors, "", False, "")

            'Pipe Elevation Deltas
            bLossFlag = AddCheckBoxGridRow(GEGrid,
                                "Pipe Elevation Deltas",
                                "Apply New Pipe Elevation Deltas",
                                0,
                                jctbranchlistItems.jctbranchlistElevDelta, "", False, "")

            'Show Transient Data only if the special features are enabled
            If ShowTransientFeatures() Then

                'Transient Data
                bLossFlag = AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0, False, False)

                ' A negative event parameter is the undefined marker set by InitializeJctType.
                ' Otherwise GetEventText supplies the parameter's name.
                If Me.mvarEventParameter(0) < 0 Then
                    'First Event
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "First Event",
                                        "Undefined", 0, jctbranchlistItems.jctbranchlistFirstEvent, "", False, "")
                Else
                    'First Event
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "First Event",
                                        GetEventText(Me.EventParameter(0), False), 0, jctbranchlistItems.jctbranchlistFirstEvent, "", False, "")
                End If
                If Me.mvarEventParameter(1) < 0 Then
                    'Second Event
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Second Event",
                                        "Undefined", 0, jctbranchlistItems.jctbranchlistSecondEvent, "", False, "")
                Else
                    'Second Event
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Second Event",
                                        GetEventText(Me.EventParameter(1), False), 0, jctbranchlistItems.jctbranchlistSecondEvent, "", False, "")
                End If

                ' AbsoluteTime values outside 0 to 3 add no Transient Initiation row.
                Select Case Me.AbsoluteTime
                    Case Is = 0
                        'Transient Initiation
                        bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Transient Initiation",
                                        "Start Time", 0, jctbranchlistItems.jctbranchlistAbsoluteTime, "", False, "")
                    Case Is = 1
                        'Transient Initiation
                        bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Transient Initiation",
                                        "Single Event", 0, jctbranchlistItems.jctbranchlistAbsoluteTime, "", False, "")
                    Case Is = 2
                        'Transient Initiation
                        bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Transient Initiation",
                                        "Cyclic Dual Events", 0, jctbranchlistItems.jctbranchlistAbsoluteTime, "", False, "")
                    Case Is = 3
                        'Transient Initiation
                        bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Transient Initiation",
                                        "Sequential Dual Events", 0, jctbranchlistItems.jctbranchlistAbsoluteTime, "", False, "")
                End Select

                ' A curve counts as present when YDataVaries reports that Y group 1 varies. A flat
                ' or empty curve shows None.
                If Me.mvarTransientData(0).YDataVaries(1) Then
                    'First Transient Data
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "First Transient Data",
                                    "Apply New Transient Data", 0, jctbranchlistItems.jctbranchlistFirstTransientData, "", False, "")
                Else
                    'First Transient Data
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "First Transient Data",
                                        "None", 0, jctbranchlistItems.jctbranchlistFirstTransientData, "", False, "")
                End If

                If Me.mvarTransientData(1).YDataVaries(1) Then
                    'Second Transient Data
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Second Transient Data",
                                    "Apply New Transient Data", 0, jctbranchlistItems.jctbranchlistSecondTransientData, "", False, "")
                Else
                    'Second Transient Data
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Second Transient Data",
                                        "None", 0, jctbranchlistItems.jctbranchlistSecondTransientData, "", False, "")
                End If

                ' One Repeat Transient row covers both flags; either flag set shows Yes.
                If Me.mvarRepeatTransient(0) Or Me.mvarRepeatTransient(1) Then
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Repeat Transient",
                                        "Yes", 0, jctbranchlistItems.jctbranchlistRepeatTransient, "", False, "")
                Else
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Repeat Transient",
                                        "No", 0, jctbranchlistItems.jctbranchlistRepeatTransient, "", False, "")
                End If

                ' Only transient special conditions 0 and 1 get a row here, while
                ' FillJctTypeMDGrid also names 2 and -1.
                Select Case Me.TransientSpecialCondition
                    Case Is = 0
                        'Transient Special Condition
                        bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Transient Special Condition",
                                        "None", 0, jctbranchlistItems.jctbranchlistTransientSpecialCondition, "", False, "")

                    Case Is = 1
                        'Transient Special Condition
                        bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Transient Special Condition",
                                        "Ignore Transient Data", 0, jctbranchlistItems.jctbranchlistTransientSpecialCondition, "", False, "")

                End Select
            End If


            'Optional
            bLossFlag = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)

            Parent.FillEditGridJctCommon(GEGrid, Parent, False)

            ' Parent special condition 0 shows None and 1 shows Closed. Other values add no row.
            Select Case Parent.SpecialCondition
                Case 0
                    'Special Condition    none
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Special Condition",
                                        "None", 0, jctbranchlistItems.jctbranchlistSpecialCondition, "", False, "")
                Case 1
                    'Special Condition    closed
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                    "Special Condition",
                                    "Closed", 0, jctbranchlistItems.jctbranchlistSpecialCondition, "", False, "")
            End Select

            ' An empty fluid name shows "Unspecified", the value sHeaderSection was given at its
            ' declaration.
            If Not EmptyString(Me.FluidName) Then
                'Fluid Name
                bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Fluid",
                                        Me.FluidName, 0, jctbranchlistItems.jctbranchlistBounaryFluid, "", False, "")
            Else
                'Fluid Name
                bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Fluid",
                                        sHeaderSection, 0, jctbranchlistItems.jctbranchlistBounaryFluid, "", False, "")
            End If

            ' Append the boundary flow to the end of the fluid name.
            If UnitsExist(Me.BoundaryFlowUnits) Then
                bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Imposed Flow",
                                        ToSTR(Me.BoundaryFlow) & " " _
                                        & GetCustomDisplayUnit(GetBoundaryFlowUnitFamily, Me.BoundaryFlowUnits),
                                        0, jctbranchlistItems.jctbranchlistBoundaryFlow, "", False, "")
            Else
                bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Imposed Flow",
                                        "None", 0, jctbranchlistItems.jctbranchlistBoundaryFlow, "", False, "")
            End If

            'If heat transfer is being modeled then add boundary flow temperature
            If IsHeatTransferModeled() = True Then
                ' The temperature row appears only when heat transfer is modeled. Unit family 7 is
                ' passed here and wherever else this file displays temperature units.
                If UnitsExist(Me.BoundaryTemperatureUnits) Then
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Imposed Flow Temperature",
                                        ToSTR(Me.BoundaryTemperature) & " " _
                                        & GetCustomDisplayUnit(7, Me.BoundaryTemperatureUnits),
                                        0, jctbranchlistItems.jctbranchlistBounaryTemperature, "", False, "")
                Else
                    bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Imposed Flow Temperature",
                                        "None", 0, jctbranchlistItems.jctbranchlistBounaryTemperature, "", False, "")
                End If
            End If

            ' Add the costs if appropriate
            If ShowFullCostInfo() Then
                bDummyFlag = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)

                ' Only flag 2 shows Included. Flags 0, 3, 5 and any other value show Not Included.
                Select Case mvarOptimizeFlag
                    Case 2
                        'Cost Report        Included 
                        bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Cost Report",
                                        "Included", 0, jctbranchlistItems.jctbranchlistOptFlag, "", False, "")
                    Case Else
                        'Cost Report        Excluded
                        bLossFlag = AddCheckBoxGridRow(GEGrid,
                                        "Cost Report",
                                        "Not Included", 0, jctbranchlistItems.jctbranchlistOptFlag, "", False, "")
                End Select
            End If
        End With

    End Function

    ''' <summary>
    ''' Checks the first transient curve against the steady inputs and returns False with a message
    ''' when they disagree. It returns True without checking when transient features are off or the
    ''' analysis is steady. It also returns True when TransientSpecialCondition is not 0 or the
    ''' first curve has no points. With ReturnIssuesOnly, the heading and closing question are
    ''' dropped, so the text is vbCrLf followed by one bullet line per issue; CheckDataConsistency
    ''' relies on that layout.
    ''' </summary>
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String,
                                              Optional ByVal ReturnIssuesOnly As Boolean = False) As Boolean
        ' ReturnIssuesonly returns a list with semicolons as seperators of issues with data consistency
        If Not ComponentData.ShowTransientFeatures() OrElse
           GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            ' This only applies to transients!
            Return True
        End If

        ' Cleared only after the early return, so in the skipped cases the caller's string is left
        ' as it was.
        ErrorMessage = ""
        Dim IssueList As New List(Of String)

        ' Here the curve counts as present by its point count, whereas the grid, pop-up and report
        ' methods use YDataVaries.
        Dim TransientYVaries As Boolean = (Me.TransientData(0).NumDataPoints > 0)

        If TransientSpecialCondition = 0 AndAlso
        TransientYVaries Then

            ' Set boolean if Percent Value
            Dim InputIsPercent As Boolean = PctDependentValues = 1

            'Check to see if AEX Steady State Factor is found, is so: Set a boolean flag for the downstream checks
            Dim AEXSS As Boolean
            ' AEXSS turns on the temperature checks below. It is set for GetAppNumber 20, or for 6
            ' when XTSEnabled is also set.
            If GetAppNumber("") = 20 OrElse (GetAppNumber("") = 6 AndAlso XTSEnabled) Then
                AEXSS = True
            End If

            'Set initial and final values
            Dim SteadyFlow As Single = BoundaryFlow
            Dim SteadyFlowUnits As String = BoundaryFlowUnits
            Dim FlowLabel As String = "flow"
            Dim SteadyXFR As Single = BoundaryTemperature
            Dim SteadyXFRUnits As String = BoundaryTemperatureUnits
            Dim XFRLabel As String = "temperature"

            ' Y group 1 of the curve holds flow and Y group 2 holds temperature, so these are the
            ' units for each.
            Dim XFR1Units As String = TransientData(0).YUnits(1)
            Dim XFR2Units As String = TransientData(0).YUnits(2)
            'This boolean is to check if the transient data is entered in a way that represents a fixed point in time
            'Instead of a continuous variable
            Dim SteadyControlSingleAbs As Boolean = (Me.AbsoluteTime = 2 Or Me.AbsoluteTime = 3)

            ' PreferredUnits(24) is also the X units a reset curve gets, so SteadyTime is in the
            ' same time units as the curve's X values.
            Dim TimeUnits As String = ParameterData.PreferredUnits(24)
            Dim SteadyTime As Single
            'Time is zero unless the analysis type is for Steady-State and Raw Steady Time is used
            'For Raw Steady Time shift begins with a boolean set to true
            If AbsoluteTime = 0 Then
                'The time for the steady should come from the simulation start time
                SteadyTime = TransientControl.StartTimeSeconds * Convert_From_seconds(TimeUnits)
            Else
                'Everything else will relate to time zero
                SteadyTime = 0.0!
            End If

            ' If the first point's time is not near SteadyTime (NearRealNumbers with 0.999), each
            ' issue gets a note that the initial value came from extrapolation. Example: a curve
            ' starting at time 5 with a SteadyTime of 0 adds a note naming 0 and the time units.
            Dim Time As Single = TransientData(0).XValue(1)
            Dim msg As String = ""
            If Not NearRealNumbers(Time, SteadyTime, 0.999) Then
                msg = " Note: Initial value was determined by extrapolation to " & SteadyTime.ToString & " " & TimeUnits
                If AbsoluteTime = 0 Then
                    msg &= " (Simulation Start Time)."
                Else
                    msg &= "."
                End If
            End If


            'Flow Conditions
            Dim TransFlow1 As Single = TransientData(0).YValue(1, 1)
            ' GetInterpolatedValue at SteadyTime gives the initial value that is checked against
            ' the steady data. YValue at point 1 and at point NumDataPoints gives the first and
            ' last values used by the repeat checks.
            Dim TransFlow1Int As Single = TransientData(0).GetInterpolatedValue(SteadyTime, 1, True, False, 0) 'Value at steady time
            Dim TransFlow2 As Single = TransientData(0).YValue(TransientData(0).NumDataPoints, 1)
            'Tempearture Conditions
            Dim TransTemp1 As Single = TransientData(0).YValue(1, 2)
            Dim TransTemp1Int As Single = TransientData(0).GetInterpolatedValue(SteadyTime, 2, True, False, 0) 'Value at steady time
            Dim TransTemp2 As Single = TransientData(0).YValue(TransientData(0).NumDataPoints, 2)
            'Flow Conditions
            Dim TransFlow1Sec As Single = TransientData(1).YValue(1, 1)
            Dim TransFlow1SecInt As Single = TransientData(1).GetInterpolatedValue(SteadyTime, 1, True, False, 0) 'Value at steady time
            Dim TransFlow2Sec As Single = TransientData(1).YValue(TransientData(1).NumDataPoints, 1)
            'Tempearture Conditions
            Dim TransTemp1Sec As Single = TransientData(1).YValue(1, 2)
            Dim TransTemp1SecInt As Single = TransientData(1).GetInterpolatedValue(SteadyTime, 2, True, False, 0) 'Value at steady time
            Dim TransTemp2Sec As Single = TransientData(1).YValue(TransientData(1).NumDataPoints, 2)

            'Special consideration for Boundary Flow
            If ParentObj.SpecialCondition = 1 Then
                ' Closed branches can only be a percent.
                If InputIsPercent Then
                    ' With the junction closed, a percent curve is always an issue. An absolute
                    ' curve must start at exactly 0 flow.
                    IssueList.Add(
                    "The transient is specified as Relative to Steady-State, and the special condition is set to Flow Off. This combination is not meaningful and is not allowed.")
                Else
                    ' An exact test: any nonzero interpolated value, however small, is reported.
                    If TransFlow1Int <> 0.0! Then
                        IssueList.Add("The special condition is set to Flow Off, but the initial transient " _
                        & FlowLabel & " (" & FormatStandard(TransFlow1Int, True) & " " & XFR1Units & ") is not zero." & msg)
                    End If
                    'must always check this if transient flow is active when Reference Pressure is set to on.
                    If AEXSS AndAlso (Not NearRealNumbers(TransTemp1Int, SteadyXFR, 0.999)) Then
                        IssueList.Add("The initial transient " & XFRLabel & " (" & FormatStandard(TransTemp1Int, True) _
                                      & " " & XFR2Units & ") must equal the steady " & XFRLabel & " (" _
                                      & FormatStandard(SteadyXFR, True) & " " & SteadyXFRUnits & ")." & msg)
                    End If
                End If
            Else
                If InputIsPercent Then ' The flow is a percent, so a 0 flow is an invalid input.
                    ' A percent curve must start at exactly 100, which means the transient begins
                    ' at the steady value. Example: a start of 99.9 is reported.
                    If TransFlow1Int <> 100 Then ' Can't be a percent flow of 0. Must either be 100% or Flow Off above
                        IssueList.Add(
                        "The transient is specified as Relative to Steady-State, so the initial transient " _
                        & FlowLabel & " (" & FormatStandard(TransFlow1Int, True) & "%) must equal 100%." & msg)
                    End If
                    'must always check this if transient flow is active when Reference Pressure is set to on.
                    If AEXSS Then
                        If TransTemp1Int <> 100 Then
                            IssueList.Add(
                        "The transient is specified as Relative to Steady-State, so the initial transient " _
                        & XFRLabel & " (" & FormatStandard(TransTemp1Int, True) & "%) must equal 100%." & msg)
                        End If
                    End If
                Else
                    ' An absolute curve is compared with NearRealNumbers at 0.999, so a small
                    ' difference passes here, where the percent case needs an exact match.
                    If Not NearRealNumbers(TransFlow1Int, SteadyFlow, 0.999) Then
                        IssueList.Add("The initial transient " _
                        & FlowLabel & " (" & FormatStandard(TransFlow1Int, True) & " " & XFR1Units & ") must equal the steady " _
                        & FlowLabel & " (" & FormatStandard(SteadyFlow, True) & " " & SteadyFlowUnits & ")." & msg)
                    End If
                    'must always check this if transient flow is active when Reference Pressure is set to on.
                    If AEXSS AndAlso (Not NearRealNumbers(TransTemp1Int, SteadyXFR, 0.999)) Then
                        IssueList.Add("The initial transient " & XFRLabel & " (" & FormatStandard(TransTemp1Int, True) _
                                      & " " & XFR2Units & ") must equal the steady " & XFRLabel & " (" _
                                      & FormatStandard(SteadyXFR, True) & " " & SteadyXFRUnits & ")." & msg)
                    End If

                End If
            End If

            'Units
            'Units are different.... 
            If Not InputIsPercent AndAlso SteadyFlowUnits <> XFR1Units Then
                ' Units are compared as plain strings. Percent curves skip this check because
                ' their Y values carry no flow units of their own.
                IssueList.Add("The transient " & FlowLabel & " units (" & XFR1Units _
                              & ") are not the same as the steady " & FlowLabel & " units (" _
                              & SteadyFlowUnits & ").")
            End If
            If Not InputIsPercent Then
                'must always check this if transient flow is active when Reference Pressure is set to on.
                If AEXSS AndAlso SteadyXFRUnits <> XFR2Units Then
                    IssueList.Add("The transient " & XFRLabel & " units (" & XFR2Units _
                                  & ") are not the same as the steady " & XFRLabel & " units (" _
                                  & SteadyXFRUnits & ").")
                End If
            End If


            'First Transient Repeating?
            If RepeatTransient(0) = True Then
                ' A repeating curve starts over at its first point, so its first and last values
                ' must agree within NearRealNumbers at 0.999.
                If Not NearRealNumbers(TransFlow1, TransFlow2, 0.999) Then
                    IssueList.Add("The first transient is set to repeat. The first " & FlowLabel & " value (" _
                                  & FormatStandard(TransFlow1, True) & " " & XFR1Units & ") must equal the final " _
                                  & FlowLabel & " value (" & FormatStandard(TransFlow2, True) & " " & XFR1Units _
                                  & ").")
                End If
                'must always check this if transient flow is active when Reference Pressure is set to on.
                If AEXSS AndAlso Not NearRealNumbers(TransTemp1, TransTemp2, 0.999) Then
                    IssueList.Add("The first transient is set to repeat. The first " & XFRLabel & " value (" _
                                  & FormatStandard(TransTemp1, True) & " " & XFR2Units & ") must equal the final " _
                                  & XFRLabel & " value (" & FormatStandard(TransTemp2, True) & " " & XFR2Units _
                                  & ").")
                End If
            End If
            'Second Transient Repeating?
            If SteadyControlSingleAbs AndAlso RepeatTransient(1) = True Then
                ' The repeat rule for the second curve applies only in the dual-event modes.
                If Not NearRealNumbers(TransFlow1Sec, TransFlow2Sec, 0.999) Then
                    IssueList.Add("The second transient is set to repeat. The first " & FlowLabel & " value (" _
                                  & FormatStandard(TransFlow1Sec, True) & " " & XFR1Units _
                                  & ") must equal the final " & FlowLabel & " value (" _
                                  & FormatStandard(TransFlow2Sec, True) & " " & XFR1Units _
                                  & ").")
                End If
                'must always check this if transient flow is active when Reference Pressure is set to on.
                If AEXSS AndAlso Not NearRealNumbers(TransTemp1Sec, TransTemp2Sec, 0.999) Then
                    IssueList.Add("The second transient is set to repeat. The first " & XFRLabel & " value (" _
                                  & FormatStandard(TransTemp1Sec, True) & " " & XFR2Units _
                                  & ") must equal the final " & XFRLabel & " value (" _
                                  & FormatStandard(TransTemp2Sec, True) & " " & XFR2Units _
                                  & ").")
                End If

            End If
        End If
        ' Without ReturnIssuesOnly, the text is a heading line, a blank line, one Chr(149) bullet
        ' line per issue and a closing question. With it, the text is vbCrLf followed by the
        ' bullet lines. Example: two issues with ReturnIssuesOnly give vbCrLf, bullet one, vbCrLf,
        ' bullet two, vbCrLf.
        If IssueList.Count = 0 Then
            Return True
        Else
            ' Housekeeping
            If Not ReturnIssuesOnly Then ErrorMessage = "Transient input has one or more inconsistencies:" & vbCrLf

            ' Add issues to Error List Seperated by carrier returns
            ErrorMessage &= vbCrLf
            For Each item As String In IssueList
                ErrorMessage &= Chr(149) & " " & item & vbCrLf
            Next
            ' Housekeeping
            If Not ReturnIssuesOnly Then ErrorMessage &= vbCrLf & "The transient cannot run until these problems are addressed." _
               & vbCrLf & "Would you like to return to the property window?"
            ' Return false as the junction is not consisten

            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns an empty string unless one of the curves varies in Y group 1. Otherwise it builds a
    ''' header with the junction's number and name, notes on the mode, event details and a table of
    ''' time and flow for each curve. AbsoluteTime 2 or 3 extends the loop to both curves; 0 and 1
    ''' list only the first.
    ''' </summary>
    Public Function GetTransientTextData() As String
        '--------------------------------------------------------------------
        ' The Output option "Display Transient Data in Hydraulic Grade Line
        ' Report" is used to generate the string.
        '--------------------------------------------------------------------
        Dim sbTransient As New StringBuilder

        If Me.mvarTransientData(0).YDataVaries(1) Or
            Me.mvarTransientData(1).YDataVaries(1) Then
            sbTransient.Append(JctObj(Me.ParentJctIndex).NumberAndName(True, 1, False)).Append(" Transient Data:")
            If TransientSpecialCondition = 1 Then
                sbTransient.Append(vbNewLine).Append(vbTab).Append("Transient Special Condition set - transient data will be ignored")
            End If
            If PctDependentValues = 1 Then
                sbTransient.Append(vbNewLine).Append(vbTab).Append("Dependent values are a percent of steady-state values")
            End If

            Dim iVol As Integer
            Dim iVolStart As Integer = 0
            Dim iVolEnd As Integer = 0
            Dim iPt As Integer

            Select Case Me.AbsoluteTime
                Case Is = 0
                    sbTransient.Append(vbNewLine).Append(vbTab).Append("Time Data")

                Case Is = 1
                    sbTransient.Append(vbNewLine).Append(vbTab).Append("Single Event Transient Data")

                Case Is = 2
                    sbTransient.Append(vbNewLine).Append(vbTab).Append("First Event of Cyclic Dual Event Transient Data")
                    iVolEnd = 1
                Case Is = 3
                    sbTransient.Append(vbNewLine).Append(vbTab).Append("First Event of Sequential Dual Event Transient Data")
                    iVolEnd = 1
            End Select

            ' iVolEnd is 1 only in modes 2 and 3. A curve that does not vary is skipped inside the
            ' loop.
            For iVol = iVolStart To iVolEnd
                With Me.mvarTransientData(iVol)
                    If .YDataVaries(1) Then
                        If iVol = 1 Then
                            sbTransient.Append(vbNewLine)
                            Select Case Me.AbsoluteTime
                                Case Is = 2
                                    sbTransient.Append(vbNewLine).Append(vbTab).Append("Second Event of Cyclic Dual Event Transient Data")
                                Case Is = 3
                                    sbTransient.Append(vbNewLine).Append(vbTab).Append("Second Event of Sequential Dual Event Transient Data")
                            End Select
                        End If
                        ' Event details apply only in the event modes, AbsoluteTime 1 or more.
                        If Not Me.AbsoluteTime < 1 Then
                            sbTransient.Append(vbNewLine).Append(vbTab).Append("Event Parameter: ")
                            sbTransient.Append(GetEventText(Me.mvarEventParameter(iVol), False))

                            ' EventParameterType decides how the location is written: -1 for one
                            ' pipe end, -2 for two pipe ends, 1 to 3 for a junction. Location 1
                            ' prints as inlet and any other value as outlet.
                            Select Case EventParameterType(Me.mvarEventParameter(iVol))
                                Case -1 'pipes
                                    sbTransient.Append(vbNewLine).Append(vbTab).Append("Event Location: Pipe ").Append(ToSTR(Me.mvarEventFirstObject(iVol)))
                                    If Me.mvarEventFirstLocation(iVol) = 1 Then
                                        sbTransient.Append(" inlet")
                                    Else
                                        sbTransient.Append(" outlet")
                                    End If
                                Case -2 'paired Pipes
                                    sbTransient.Append(vbNewLine).Append(vbTab).Append("Event First Location: Pipe ").Append(ToSTR(Me.mvarEventFirstObject(iVol)))
                                    If Me.mvarEventFirstLocation(iVol) = 1 Then
                                        sbTransient.Append(" inlet")
                                    Else
                                        sbTransient.Append(" outlet")
                                    End If
                                    sbTransient.Append(vbNewLine).Append(vbTab).Append("Event Second Location: Pipe ").Append(ToSTR(Me.mvarEventSecondObject(iVol)))
                                    If Me.mvarEventSecondLocation(iVol) = 1 Then
                                        sbTransient.Append(" inlet")
                                    Else
                                        sbTransient.Append(" outlet")
                                    End If
                                Case 1, 2, 3   'junctions
                                    sbTransient.Append(vbNewLine).Append(vbTab).Append("Event Location: Junction ").Append(ToSTR(Me.mvarEventFirstObject(iVol)))
                            End Select

                            ' Parameter 31 is the multi-condition case. The operator number is
                            ' formatted as "M" plus three digits, so 7 becomes "M007", and that
                            ' string is the key into TransientEventMultiConditionList.
                            If Me.mvarEventParameter(iVol) <> 31 Then
                                sbTransient.Append(vbNewLine & vbTab & "Event Criteria: ")
                                Select Case Me.mvarEventParameter(iVol)
                                    ' Parameters 0 to 7 and 11 to 34 print operator, value and
                                    ' units. Parameters 8 and 9 print a valve state with False,
                                    ' and 10 prints one with True. Any other parameter prints
                                    ' nothing after the label.
                                    Case 0 To 7, 11 To 34
                                        sbTransient.Append(GetOperatorText(Me.mvarEventOperator(iVol)) & " " & ToSTR(Me.mvarEventValue(iVol)) & " " & Me.mvarEventValueUnits(iVol))
                                    Case 8, 9
                                        sbTransient.Append(GetValveStateText(Me.mvarEventOperator(iVol), False))
                                    Case 10 'Valve Opens
                                        sbTransient.Append(GetValveStateText(Me.mvarEventOperator(iVol), True))
                                End Select
                            Else
                                sbTransient.Append(TransientEventMod.GetMultiConditionEventInfo(TransientEventMod.TransientEventMultiConditionList("M" & Format(Me.mvarEventOperator(iVol), "000")), 5, TransientEventMod.TransientEventSimpleList, TransientEventMod.TransientEventMultiConditionList))
                            End If
                        End If
                        ' The column label follows BoundaryFlowType. The units are the flow units,
                        ' or a percent label when PctDependentValues is not 0.
                        If Me.BoundaryFlowType = 0 Then
                            sbTransient.Append(vbNewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Vol. Flow Rate ")
                        ElseIf Me.BoundaryFlowType = 1 Then
                            sbTransient.Append(vbNewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Mass Flow Rate ")
                        End If
                        If Me.PctDependentValues = 0 Then
                            sbTransient.Append(AddParen(Me.BoundaryFlowUnits, False))

                        Else
                            sbTransient.Append(AddParen("Percent of Steady Value", False))
                        End If
                        ' One tab-separated row per point, with the time and then the Y group 1
                        ' value. Only group 1 is listed.
                        For iPt = 1 To Me.mvarTransientData(iVol).NumDataPoints
                            sbTransient.Append(vbNewLine).Append(vbTab).Append(ToSTR(Me.mvarTransientData(iVol).XValue(iPt))).Append(vbTab).Append(ToSTR(Me.mvarTransientData(iVol).YValue(iPt, 1)))
                        Next iPt
                        If Me.mvarRepeatTransient(iVol) = True Then
                            sbTransient.Append(vbNewLine).Append(vbTab).Append("Repeat data at end")
                        End If

                    End If
                End With
            Next iVol

        End If

        Return sbTransient.ToString
    End Function

    ''' <summary>
    ''' Applies one scripted change and returns an error code instead of raising an error. The
    ''' current value goes to ChangeIntegerValue or ChangeSingleValue together with ChangeCode; the
    ''' new value comes back in the local copy along with any error. The field is updated only when
    ''' that reports chngerrNone and the value passes the rules below. Unknown parameter IDs return
    ''' chngerrInvalidParamID.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum,
                        ByRef ChangeCode As ChangeCodeEnum,
                        ByRef NewSingleParam As Single,
                        ByRef NewIntParam As Integer,
                        ByRef NewStringParam As String,
                        Optional ByVal SetInfo As FileIO_Mod.APISetInfo = Nothing,
                        Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum

        If EXE_Mode Then On Error Resume Next

        Dim lCurrentParamValueSingle As Single
        Dim iCurrentParamValueInt As Integer
        Dim ChangeError As ChangeObjErrorEnum = ChangeObjErrorEnum.chngerrNone

        Select Case PrameterID
            ' The special condition is only range-checked here. 0 and 1 pass, anything else
            ' returns chngerrParamValueInvalid, and no field on this object changes.
            Case ChangeParamsEnum.prmPipeSpecialCond
                iCurrentParamValueInt = NewIntParam
                If iCurrentParamValueInt = 0 Or
                iCurrentParamValueInt = 1 Then
                    ChangeError = ChangeObjErrorEnum.chngerrNone
                Else
                    ChangeError = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmPipeOptLevel
                ' A flag of -1 refuses any change. The combined result must be 0, 2 or 3; 5 or any
                ' other value is refused, and the flag keeps its old value.
                If Not (Me.OptimizeFlag = -1) Then
                    iCurrentParamValueInt = Me.OptimizeFlag
                    ChangeIntegerValue(ChangeCode, NewIntParam, iCurrentParamValueInt, ChangeError)
                    If ChangeError = ChangeObjErrorEnum.chngerrNone Then
                        'if the passed Optimize Setting is a removed option, raise an error
                        Select Case iCurrentParamValueInt
                            Case 0, 2, 3
                                Me.OptimizeFlag = iCurrentParamValueInt
                            Case Else
                                ChangeError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    ChangeError = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmJctBranchImposedFlow
                ' A nonzero result becomes the new flow. If no flow units exist yet, preferred
                ' units are chosen by type: index 5 for type 1 and 4 otherwise, matching
                ' GetBoundaryFlowUnitFamily. A zero result clears the flow and sets the units to
                ' "None".
                lCurrentParamValueSingle = Me.BoundaryFlow
                ChangeSingleValue(ChangeCode, NewSingleParam, lCurrentParamValueSingle, ChangeError)
                If ChangeError = ChangeObjErrorEnum.chngerrNone Then
                    If lCurrentParamValueSingle <> 0 Then
                        Me.BoundaryFlow = lCurrentParamValueSingle
                        If Not UnitsExist(Me.BoundaryFlowUnits) Then
                            If Me.BoundaryFlowType = 1 Then
                                Me.BoundaryFlowUnits = ParameterData.PreferredUnits(5)
                            Else
                                Me.BoundaryFlowUnits = ParameterData.PreferredUnits(4)
                            End If
                        End If
                    Else
                        Me.BoundaryFlow = 0!
                        Me.BoundaryFlowUnits = "None"
                    End If
                Else
                    'BoundaryFlow remains unchanged
                End If

            Case ChangeParamsEnum.prmJctBranchImposedTemp
                ' Units are applied first, whatever the outcome below. A given unit string
                ' replaces the current one. Nothing or "None" keeps the existing units, or falls
                ' back to SolverUnits(7) if there are none. The units stay changed even when heat
                ' transfer is off or the value is refused.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(Me.BoundaryTemperatureUnits) Then
                        Me.BoundaryTemperatureUnits = SolverUnits(7)
                    End If
                Else
                    Me.BoundaryTemperatureUnits = NewUnitsParam
                End If
                'BoundaryTemperature property always specified in solver units in this case
                If IsHeatTransferModeled() = True Then
                    lCurrentParamValueSingle = Me.BoundaryTemperature
                    ChangeSingleValue(ChangeCode, NewSingleParam, lCurrentParamValueSingle, ChangeError)
                    If ChangeError = ChangeObjErrorEnum.chngerrNone Then
                        ' Positive values are kept as given. Zero or negative values are converted
                        ' to deg. R and kept only if the result is above 0. Example: with deg. F
                        ' units, -40 becomes about 419.67 deg. R and is kept, while 0 in deg. R
                        ' units is refused.
                        If lCurrentParamValueSingle > 0 Then
                            Me.BoundaryTemperature = lCurrentParamValueSingle
                        Else
                            'temperature cannot be negative or absolute zero in deg. R.
                            Dim tempTemperature = ConvertTemperature(lCurrentParamValueSingle,
                                Me.BoundaryTemperatureUnits, "deg. R")
                            If tempTemperature > 0 Then
                                Me.BoundaryTemperature = lCurrentParamValueSingle
                            Else
                                ChangeError = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    Else
                        'BoundaryTemperature remains unchanged
                    End If

                Else
                    'Boundary Temperature is present but outfile heat transfer is turned off
                    'Cannot set boundary temperature in this case
                    ChangeError = ChangeObjErrorEnum.chngerrParamConflict
                End If


            Case Else
                ChangeError = ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

        Return ChangeError

    End Function

    ''' <summary>
    ''' Returns the string with field 8 of its comma-separated fields cleared through
    ''' NullFieldInString. The work is done on the function's result, so InString is not reassigned
    ''' here.
    ''' </summary>
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error Resume Next

        ' Strip off the fluid name from the output string

        RemoveNonCustomData = InString
        RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, 8, sepTypeEnum.SepTypeComma)

    End Function

    ''' <summary>
    ''' One routine with three modes chosen by PrevLineNumber. -2 empties the list and leaves room
    ''' for indices 0 to 10. Any other negative value counts the lines whose status equals
    ''' ReturnStatus. 0 or more returns the next matching line after PrevLineNumber and sets
    ''' PrevLineNumber to its index, or to 0 with an empty string when none is left. ReturnStatus 2
    ''' matches every line.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)

        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer
        Dim CurNumFound As Integer
        Dim LineCtr As Integer


        If PrevLineNumber = -2 Then
            ' Called from ItemPropertyDefined.
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)

        Else
            If PrevLineNumber < 0 Then
                ' Called from FeasibilityCheck.
                Index = 1
            Else
                ' Called from GetPropertyDefinedString
                Index = PrevLineNumber + 1
            End If

            If Index > mvarNumPropDefs Then
                ' No more to report.
                PrevLineNumber = 0
                DefinedString = ""
            Else
                CurNumFound = 0
                For LineCtr = Index To mvarNumPropDefs
                    If mvarPropDefStatus(LineCtr) = ReturnStatus _
                Or ReturnStatus = 2 Then  ' 2 is for the slider bar on the Feasibility Tab
                        If PrevLineNumber < 0 Then  ' Called from FeasibilityCheck
                            ' TRUE: don't return the string, just count the
                            ' number of items of the requested type.
                            CurNumFound = CurNumFound + 1
                        Else
                            ' With DefinitionOnly the bare text is returned. Otherwise " =
                            ' Defined" or " = Undefined" is appended according to the status.
                            If DefinitionOnly Then
                                DefinedString = mvarPropDefString(LineCtr)
                            Else
                                If mvarPropDefStatus(LineCtr) = 0 Then
                                    DefinedString = mvarPropDefString(LineCtr) _
                                    & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(LineCtr) _
                                    & " = Defined"
                                End If
                            End If
                            PrevLineNumber = LineCtr
                            Exit For
                        End If
                    Else
                        If LineCtr = mvarNumPropDefs And Not PrevLineNumber < 0 Then
                            ' No more to report.
                            PrevLineNumber = 0
                            DefinedString = ""
                        End If
                    End If
                Next LineCtr
                ' The counting mode hands the number of matches back in PrevLineNumber, for
                ' example 2 when two lines match.
                If PrevLineNumber < 0 Then
                    ' Return the number of items found.
                    PrevLineNumber = CurNumFound
                    DefinedString = ""
                End If
            End If
        End If
    End Sub

    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)

        If EXE_Mode Then On Error Resume Next

        Exit Sub
    End Sub

    ''' <summary>
    ''' Restores the parameter list from the snapshot made by MakeTempJctTypeMDSettings, in the
    ''' snapshot's order. It empties the list and adds each element back through SetJctTypeMDParam.
    ''' With ClearTempOnly, it only drops the snapshot and leaves the current list alone. A snapshot
    ''' must exist before a full restore.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)

        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        If ClearTempOnly Then
            mvarMDStore = Nothing
            Exit Sub
        End If

        ' Clear all settings
        ClearAllJctTypeMDParams()

        ' Replace with values from temp storage
        With mvarMDStore
            ' Each ID goes through SetJctTypeMDParam, so an ID that appears twice in the snapshot
            ' is added only once.
            For i = 1 To .NumElements
                SetJctTypeMDParam(.Element(i), True)
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Replaces any earlier snapshot with a copy of the current IDs, in list order.
    ''' </summary>
    Public Sub MakeTempJctTypeMDSettings()

        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray
        With mvarMDStore
            For i = 1 To mvarNumMDParameters
                .AddElement(mvarMDParameters(i), -1)
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Empties the list. The ReDim keeps slot 1, which readers never reach because they stay within
    ''' the count of 0.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()

        If EXE_Mode Then On Error Resume Next

        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)

    End Sub

    ''' <summary>
    ''' Adds the header cells for one model-data parameter, starting after column GridCol, and
    ''' leaves GridCol on the last column used, so successive calls place columns side by side. The
    ''' column count for each ID must match what FillJctTypeMDGrid appends: 2 for 102 and 103; 1 for
    ''' 105, 107 and 108; mvarMaxNumPipes for 104; mvarMaxNumPipes plus 1 for 106; and 1 for each of
    ''' 109 to 116, but only when XTSEnabled.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)

        If EXE_Mode Then On Error Resume Next
        Dim iPipe As Integer

        With LocalGrid
            ' Set up column headers
            Select Case ParamNum
                Case 102
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Boundary Flow" & vbCrLf & "(+ = in/- = out)"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Boundary Flow" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 103
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Boundary Temperature" & vbCrLf & "(+ = in/- = out)"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Boundary Temperature" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 105
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Boundary Fluid" & vbCrLf & "Name"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 104
                    ' One column for each possible pipe, up to mvarMaxNumPipes, even when the
                    ' junction has fewer pipes. FillJctTypeMDGrid fills the unused columns with
                    ' empty cells.
                    For iPipe = 1 To mvarMaxNumPipes
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "(Pipe #" & ToSTR(iPipe) & ")" & vbCrLf & "K In, K Out"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    Next iPipe

                Case 106
                    For iPipe = 1 To mvarMaxNumPipes
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "(Pipe #" & ToSTR(iPipe) & ")" & vbCrLf & "Elev. Delta"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    Next iPipe

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Elev. Delta" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 109
                    If XTSEnabled = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First Transient" & vbCrLf & "Data Exists"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 110
                    If XTSEnabled = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second Transient" & vbCrLf & "Data Exists"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 115 '   First Event
                    If XTSEnabled = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First" & vbCrLf & "Event"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 116 '   Second Event
                    If XTSEnabled = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second" & vbCrLf & "Event"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 111
                    If XTSEnabled = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Absolute" & vbCrLf & "Transient Data"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 112
                    If XTSEnabled = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Special Condition"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 113
                    If XTSEnabled = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Repeat" & vbCrLf & "Transient"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 114
                    If XTSEnabled = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Start"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 107
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 108
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

            End Select
        End With


    End Sub

    ''' <summary>
    ''' Appends this branch's cells for one parameter ID to the clipboard row, each cell preceded by
    ''' a tab, matching the columns made by LoadJctTypeMDHeader. A missing value still appends the
    ''' same number of tabs, so later columns stay aligned. Example: ID 102 without flow units
    ''' appends two bare tabs.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As StringBuilder)

        If EXE_Mode Then On Error Resume Next
        Dim TempData As String
        Dim iPipe As Integer
        Dim iVol As Integer
        Dim tempNumber As Integer

        Select Case ParamNum
            Case 102    'Boundary Flow
                If UnitsExist(Me.BoundaryFlowUnits) Then
                    ClipSB.Append(vbTab & ToSTR(Me.BoundaryFlow))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetBoundaryFlowUnitFamily, Me.BoundaryFlowUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 103    'Boundary Temperature
                If UnitsExist(Me.BoundaryTemperatureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(Me.BoundaryTemperature))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(7, Me.BoundaryTemperatureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 105    'Boundary Fluid
                If Not EmptyString(Me.FluidName) Then
                    ClipSB.Append(vbTab & Me.FluidName.Trim)
                Else
                    ClipSB.Append(vbTab)
                End If

            Case 104
                'K-Factors
                For iPipe = 1 To mvarMaxNumPipes
                    If iPipe <= ParentObj.NumberOfPipes Then
                        ' Each filled pipe cell reads like "(P12) 0.5, 1": the parent's pipe
                        ' number as an absolute value, since PipeNumber may be stored negative,
                        ' then K_In and K_Out.
                        TempData = "(P" & ToSTR(System.Math.Abs(ParentObj.PipeNumber(iPipe))) & ")"
                        TempData = TempData & " " & ToSTR(mvarK_In(iPipe))
                        TempData = TempData & ", " & ToSTR(mvarK_Out(iPipe))
                        ClipSB.Append(vbTab & TempData)
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Next iPipe

            Case 106
                'Elevation Delta
                For iPipe = 1 To mvarMaxNumPipes
                    If iPipe <= ParentObj.NumberOfPipes Then
                        TempData = "(P" & ToSTR(System.Math.Abs(ParentObj.PipeNumber(iPipe))) & ")"
                        TempData = TempData & " " & ToSTR(mvarElevationDelta(iPipe))
                        ClipSB.Append(vbTab & TempData)
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Next iPipe
                If UnitsExist(Me.ElevationDeltaUnits) Then
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(0, Me.ElevationDeltaUnits).Trim)
                Else
                    ClipSB.Append(vbTab)
                End If

            Case 109    'First Transient Data Exists
                If XTSEnabled = True Then
                    If Me.mvarTransientData(0).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 110    'Second Transient Data Exists
                If XTSEnabled = True Then
                    If Me.mvarTransientData(1).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 111    'Absolute Transient Data
                If XTSEnabled = True Then
                    If (Me.PctDependentValues = 0) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 112    'Transient Special Condition
                If XTSEnabled = True Then
                    Select Case Me.TransientSpecialCondition
                        Case 0
                            ClipSB.Append(vbTab & "None")
                        Case 1
                            ClipSB.Append(vbTab & "Ignore Transient")
                        Case 2
                            ClipSB.Append(vbTab & "Infinite Pipe")
                        Case -1
                            ClipSB.Append(vbTab & "N/A")
                    End Select
                End If

            Case 113    'Repeat Transient
                If XTSEnabled = True Then
                    ' Only the first curve's repeat flag is shown.
                    If (Me.mvarRepeatTransient(0) <> 0) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 114    'Transient Initiation
                If XTSEnabled = True Then
                    ' AbsoluteTime 1 to 3 all show Event.
                    If Me.AbsoluteTime = 0 Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If

            Case 115    'First Event
                If XTSEnabled = True Then
                    If Me.mvarEventParameter(0) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If

            Case 116    'Second Event
                If XTSEnabled = True Then
                    If Me.mvarEventParameter(1) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If

            Case 107    'Optimize Flag
                ' Flag 5 shows Sized, 3 shows Cost in Sizing, 2 shows Cost Report Only, and
                ' anything else shows None.
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If

            Case 108    'Cost Library
                ClipSB.Append(vbTab & Me.JctCostDBDesc)

        End Select

    End Sub

    ''' <summary>
    ''' Returns one parameter's value as an Object for display. Scalar IDs give a string, and IDs
    ''' without a case here give Nothing. Curves 109 and 110 give a Tuple of "Yes - Table" and the
    ''' curve's RawDataSet. Before returning a curve, this rewrites that curve's HeaderColumnNames
    ''' and sets its CurveType to XY interpolation, so the call changes the stored curve.
    ''' </summary>
    Public Function GetMDParameterValue(ByVal ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As Object
        Dim TempData As String

        Select Case ModelDataID
            Case 102    'Boundary Flow
                If UnitsExist(Me.BoundaryFlowUnits) Then
                    ' Value and units are joined by a tab and a space here, unlike the temperature
                    ' case below.
                    Return ToSTR(Me.BoundaryFlow) & vbTab & " " &
                        GetCustomDisplayUnit(Me.GetBoundaryFlowUnitFamily, Me.BoundaryFlowUnits).Trim
                Else
                    Return "N/A"
                End If

            Case 103    'Boundary Temperature
                If UnitsExist(Me.BoundaryTemperatureUnits) Then
                    Return ToSTR(Me.BoundaryTemperature) & " " &
                        GetCustomDisplayUnit(7, Me.BoundaryTemperatureUnits).Trim
                Else
                    Return "N/A"
                End If

            Case 105    'Boundary Fluid
                ' The fluid name is reported only when flow units exist; otherwise the result is
                ' N/A, whatever name is stored.
                If UnitsExist(Me.BoundaryFlowUnits) Then
                    If Not EmptyString(Me.FluidName) Then
                        Return Me.FluidName.Trim
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If

            Case 104
                'K-Factors
                TempData = ""
                For iPipe = 1 To mvarMaxNumPipes
                    If iPipe <= ParentJct.NumberOfPipes Then
                        ' Each pipe goes on its own line. Nothing is added beyond the parent's
                        ' pipe count, and an empty result reads Undefined.
                        If iPipe <> 1 Then
                            TempData = TempData & vbNewLine
                        End If
                        TempData = TempData & "(P" & ToSTR(System.Math.Abs(ParentJct.PipeNumber(iPipe))) & ")"
                        TempData = TempData & " " & ToSTR(mvarK_In(iPipe))
                        TempData = TempData & ", " & ToSTR(mvarK_Out(iPipe))
                    End If
                Next iPipe
                If TempData = "" Then
                    TempData = "Undefined"
                End If
                Return TempData

            Case 106
                'Elevation Delta
                TempData = ""
                For iPipe = 1 To mvarMaxNumPipes
                    If iPipe <= ParentJct.NumberOfPipes Then
                        If iPipe <> 1 Then
                            TempData = TempData & vbNewLine
                        End If
                        TempData = TempData & "(P" & ToSTR(System.Math.Abs(ParentJct.PipeNumber(iPipe))) & ")"
                        TempData = TempData & " " & ToSTR(mvarElevationDelta(iPipe))
                    End If
                Next iPipe
                If UnitsExist(Me.ElevationDeltaUnits) Then
                    ' The units line comes after the pipe lines. With units but no pipes, the text
                    ' starts with a line break and is not reported as Undefined.
                    TempData = TempData & vbNewLine & "(" & GetCustomDisplayUnit(0, Me.ElevationDeltaUnits).Trim & ")"
                End If
                If TempData = "" Then
                    TempData = "Undefined"
                End If
                Return TempData

            Case 109    'First Transient Data Exists
                If XTSEnabled = True Then
                    If Me.mvarTransientData(0).YDataVaries(1) Then
                        With Me.mvarTransientData(0)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbNewLine & "Point")
                            .HeaderColumnNames.Add("Time")
                            If Me.PctDependentValues = 0 Then
                                If Me.BoundaryFlowType = 0 Then
                                    .HeaderColumnNames.Add("Vol. Flow")
                                Else
                                    .HeaderColumnNames.Add("Mass Flow")
                                End If
                            Else
                                .HeaderColumnNames.Add("% Flow of " & vbNewLine & "Steady State")
                            End If
                            .CurveType = CurveFitTypeEnums.curvefittypeXYInterpolation
                            Return Tuple.Create(Of String, RawDataSet)("Yes - Table", Me.mvarTransientData(0))
                        End With
                    Else
                        Return "No"
                    End If
                Else
                    Return Nothing
                End If

            Case 110    'Second Transient Data Exists
                If XTSEnabled = True Then
                    If Me.mvarTransientData(1).YDataVaries(1) Then
                        With Me.mvarTransientData(1)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbNewLine & "Point")
                            .HeaderColumnNames.Add("Time")
                            If Me.PctDependentValues = 0 Then
                                If Me.BoundaryFlowType = 0 Then
                                    .HeaderColumnNames.Add("Vol. Flow")
                                Else
                                    .HeaderColumnNames.Add("Mass Flow")
                                End If
                            Else
                                .HeaderColumnNames.Add("% Flow of " & vbNewLine & "Steady State")
                            End If
                            .CurveType = CurveFitTypeEnums.curvefittypeXYInterpolation
                            Return Tuple.Create(Of String, RawDataSet)("Yes - Table", Me.mvarTransientData(1))
                        End With
                    Else
                        Return "No"
                    End If
                Else
                    Return Nothing
                End If

            Case 111    'Absolute Transient Data
                If XTSEnabled = True Then
                    If (Me.PctDependentValues = 0) Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Return Nothing
                End If

            Case 112    'Transient Special Condition
                ' This ID is gated by ShowTransientFeatures rather than XTSEnabled. Values other
                ' than 0, 1, 2 and -1 fall through and return Nothing.
                If ShowTransientFeatures() Then
                    Select Case Me.TransientSpecialCondition
                        Case 0
                            Return "None"
                        Case 1
                            Return "Ignore Transient"
                        Case 2
                            Return "Infinite Pipe"
                        Case -1
                            Return "N/A"
                    End Select
                End If

            Case 113    'Repeat Transient
                If XTSEnabled = True Then
                    If (Me.mvarRepeatTransient(0) <> 0) Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Return Nothing
                End If

            Case 114    'Transient Initiation
                If XTSEnabled = True Then
                    If Me.AbsoluteTime = 0 Then
                        Return "Start Time"
                    Else
                        Return "Event"
                    End If
                Else
                    Return Nothing
                End If

            Case 115    'First Event
                If XTSEnabled = True Then
                    If Me.mvarEventParameter(0) >= 0 Then
                        Return "Exists"
                    Else
                        Return "Does Not Exist"
                    End If
                Else
                    Return Nothing
                End If

            Case 116    'Second Event
                If XTSEnabled = True Then
                    If Me.mvarEventParameter(1) >= 0 Then
                        Return "Exists"
                    Else
                        Return "Does Not Exist"
                    End If
                Else
                    Return Nothing
                End If

            Case 107    'Optimize Flag
                If mvarOptimizeFlag = 5 Then
                    Return "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    Return "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    Return "Cost Report Only"
                Else
                    Return "None"
                End If

        End Select

    End Function

    Public Function GetCustomHeader() As String
        Return "[Branch List]"
    End Function

    ''' <summary>
    ''' Reads this branch's fields from DataString starting at IPos, in the order BuildJctTypeData
    ''' writes them, and leaves IPos after the last field; problems are reported through ErrFlag.
    ''' With CustomJctDataOnly, only the boundary fields are read, from flow type through
    ''' elevation-delta units. The pipe values, sizing fields and transient data are then skipped.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)

        If EXE_Mode Then On Error Resume Next
        Dim TempStatus As Object
        Dim sFluidPair As String
        Dim TempSpecialCondition As Integer
        Dim JctArrayRef As Integer
        Dim iPipe As Integer

        ' Pipe fields are read for NumJctTypePipes pipes, so the pipe count must be right before
        ' parsing, or every later field is read from the wrong position.
        If Not CustomJctDataOnly Then
            'If this is a normal data string parse
            For iPipe = 1 To NumJctTypePipes
                GetSingleData(DataString, IPos, SepType, mvarK_In(iPipe), ErrFlag)
                GetSingleData(DataString, IPos, SepType, mvarK_Out(iPipe), ErrFlag)
                ' For files flagged appNumberArrow with ConvertFromVer 2.0, only the two K values
                ' are read for each pipe, and each elevation delta keeps its current value.
                If OrigFileAppNum = appNumbers.appNumberArrow And ConvertFromVer = 2.0 Then
                    'skip 2 fields if appNumber is 2 as elevation delta property did not exist in v2.0 or earlier
                Else
                    GetSingleData(DataString, IPos, SepType, mvarElevationDelta(iPipe), ErrFlag)
                End If
            Next iPipe
        End If

        GetIntegerData(DataString, IPos, SepType, BoundaryFlowType, ErrFlag)
        GetSingleData(DataString, IPos, SepType, BoundaryFlow, ErrFlag)
        GetStringData(DataString, IPos, SepType, BoundaryFlowUnits, ErrFlag, True)

        ' Because this is a misc data field, this is a possible unit division
        If BoundaryFlowType = 0 Then
            ' A stored type 0 becomes mass flow with no flow: type 1, units "None" and value 0.
            ' BuildJctTypeScenarioData applies the matching rule to its flow and units slots.
            BoundaryFlowType = 1
            BoundaryFlowUnits = "None"
            BoundaryFlow = 0.0!
        End If

        GetIntegerData(DataString, IPos, SepType, BoundaryTempEnthFlag, ErrFlag)
        GetSingleData(DataString, IPos, SepType, BoundaryTemperature, ErrFlag)
        GetStringData(DataString, IPos, SepType, BoundaryTemperatureUnits, ErrFlag, True)
        GetStringData(DataString, IPos, SepType, sFluidPair, ErrFlag, True)
        ' FluidName, and JctCostDBDesc below, are read through AddFluidComma, paired with the
        ' RemoveFluidComma calls that BuildJctTypeData uses to write them.
        Me.FluidName = AddFluidComma(sFluidPair, True)
        GetStringData(DataString, IPos, SepType, ElevationDeltaUnits, ErrFlag, True)

        If Not CustomJctDataOnly Then
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            GetStringData(DataString, IPos, SepType, sFluidPair, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(sFluidPair, True)
        End If

        If Not CustomJctDataOnly Then
            GetIntegerData(DataString, IPos, SepType,
                           PctDependentValues, ErrFlag)
            ' The value goes through a local copy and then the property, so the owning junction's
            ' transient special condition is updated as well.
            TempSpecialCondition = Me.TransientSpecialCondition
            GetIntegerData(DataString, IPos, SepType,
                           TempSpecialCondition, ErrFlag)
            Me.TransientSpecialCondition = TempSpecialCondition
            GetIntegerData(DataString, IPos, SepType,
                           mvarRepeatTransient(0), ErrFlag)
            GetIntegerData(DataString, IPos, SepType,
                           mvarRepeatTransient(1), ErrFlag)
            JctArrayRef = Me.AbsoluteTime
            GetIntegerData(DataString, IPos, SepType,
                           JctArrayRef, ErrFlag)
            Me.AbsoluteTime = JctArrayRef

            ' Eight event fields for each curve, first curve then second, in the same order as
            ' BuildJctTypeData.
            For iPipe = 0 To 1

                GetIntegerData(DataString, IPos, SepType,
                                Me.mvarEventParameter(iPipe), ErrFlag)
                GetIntegerData(DataString, IPos, SepType,
                                Me.mvarEventOperator(iPipe), ErrFlag)
                GetSingleData(DataString, IPos, SepType,
                                Me.mvarEventValue(iPipe), ErrFlag)
                GetStringData(DataString, IPos, SepType,
                                Me.mvarEventValueUnits(iPipe), ErrFlag, True)
                GetIntegerData(DataString, IPos, SepType,
                                Me.mvarEventFirstLocation(iPipe), ErrFlag)
                GetIntegerData(DataString, IPos, SepType,
                                Me.mvarEventFirstObject(iPipe), ErrFlag)
                GetIntegerData(DataString, IPos, SepType,
                                Me.mvarEventSecondLocation(iPipe), ErrFlag)
                GetIntegerData(DataString, IPos, SepType,
                                Me.mvarEventSecondObject(iPipe), ErrFlag)
            Next iPipe

            ' Each curve is reset before ParseDataSetData, so no points from its previous contents
            ' remain.
            ClearAllTransientData(0, False)
            Me.mvarTransientData(0).ParseDataSetData(DataString, IPos, True)

            ClearAllTransientData(1, False)
            Me.mvarTransientData(1).ParseDataSetData(DataString, IPos, True)
        End If

    End Sub

    ''' <summary>
    ''' Index is 0 or 1. Without TerminateObject, the curve is emptied and reset to one Y group, the
    ''' preferred time units for X and "None" for Y. With TerminateObject, the slot is set to
    ''' Nothing and must be recreated, as InitializeJctType does, before any method here uses it
    ''' again.
    ''' </summary>
    Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False)
        If TerminateObject Then
            Me.mvarTransientData(Index) = Nothing
        Else
            With Me.mvarTransientData(Index)
                .ClearAllXYData()
                .ResetNumYGroups(1)
                .XUnits = ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
            End With
        End If
    End Sub

    ''' <summary>
    ''' Sets every field to its initial state and must run before the per-pipe accessors or curve
    ''' methods are used. It sizes the per-pipe arrays to 0..mvarMaxNumPipes, which clears their
    ''' values, creates both curves and marks both events undefined with -1. It also returns the
    ''' type name and pipe limit through JctName and MaxNumPipes and sets SpcCond to 0.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)

        If EXE_Mode Then On Error Resume Next
        Dim ITransient As Integer

        JctName = Me.JctTypeName
        MaxNumPipes = mvarMaxNumPipes ' this value will never change
        SpcCond = 0

        ' Assigns back the value it just handed out, so the limit stays at the constructor's 25.
        mvarMaxNumPipes = MaxNumPipes
        ReDim mvarK_In(0 To mvarMaxNumPipes)
        ReDim mvarK_Out(0 To mvarMaxNumPipes)
        ReDim mvarElevationDelta(0 To mvarMaxNumPipes)
        ReDim mvarPipeElevDeltaFt(0 To mvarMaxNumPipes)

        ' The flow type starts from ParameterData.FlowType with units "None", so no flow is
        ' imposed until a value is set.
        Me.BoundaryFlowType = ParameterData.FlowType
        Me.BoundaryFlowUnits = "None"
        Me.BoundaryTempEnthFlag = 0
        Me.BoundaryTemperatureUnits = "None"
        Me.FluidName = "None"
        Me.ElevationDeltaUnits = "None"


        ' Each curve starts with one Y group, the preferred time units and no Y units. Each event
        ' is marked undefined with -1, which FillJctTypeMDGrid and GetMDParameterValue show as
        ' Does Not Exist.
        For ITransient = 0 To 1
            Me.mvarTransientData(ITransient) = New RawDataSet
            With Me.mvarTransientData(ITransient)
                .ResetNumYGroups(1)
                .XUnits = ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
            End With
            Me.mvarEventParameter(ITransient) = -1
            Me.mvarEventOperator(ITransient) = -1
            Me.mvarEventValueUnits(ITransient) = "None"
            Me.mvarEventFirstLocation(ITransient) = -1
            Me.mvarEventFirstObject(ITransient) = -1
            Me.mvarEventSecondLocation(ITransient) = -1
            Me.mvarEventSecondObject(ITransient) = -1
        Next ITransient
        Me.PctDependentValues = 0
        Me.TransientSpecialCondition = 0
        Me.mvarRepeatTransient(0) = 0
        Me.mvarRepeatTransient(1) = 0
        Me.AbsoluteTime = 0
        Me.mvarOptimizeFlag = 0

        JctCostDBDesc = "NA"

        ' Capability flags for this junction type: values per pipe, events, cost data, special
        ' conditions and transient data are on; restricted area, constraints, reference pressure
        ' and transient data in the output file are off.
        JctHasPipeValues = True
        JctHasRestrictedArea = False
        JctHasConstraints = False
        JctHasEvents = True 'If True, BranchEventProperty is returning valid values
        JctHasCostData = True       'If True, BranchCost is returning valid values
        JctSupportsSpecialCondition = True
        JctSupportsTransientData = True
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False

        JctDirectionalType = False
        NumTransientOutput = 0 ' Don't need to store output, this property will always be a state
        NumTransientDataTypes = 0
    End Sub

    ''' <summary>
    ''' Writes the fields as one string with a comma before each field, so the result starts with a
    ''' comma. The order must stay the same as in ParseJctTypeData and in the slot numbering of
    ''' BuildJctTypeScenarioData: 3 fields per pipe, 8 boundary fields, 2 sizing fields, 5 transient
    ''' settings, 8 event fields for each curve, then the two curve blocks.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        Dim JctData As New StringBuilder("")

        If EXE_Mode Then On Error Resume Next
        Dim iPipe As Integer
        Dim iVolume As Integer

        'If this is a normal data string parse
        If Not CustomJctDataOnly Then

            For iPipe = 1 To NumJctTypePipes
                JctData.Append("," & CDecimalWrite(ToSTR(mvarK_In(iPipe))))
                JctData.Append("," & CDecimalWrite(ToSTR(mvarK_Out(iPipe))))
                JctData.Append("," & CDecimalWrite(ToSTR(mvarElevationDelta(iPipe))))
            Next iPipe
        End If

        JctData.Append("," & CDecimalWrite(ToSTR(Me.BoundaryFlowType)))
        JctData.Append("," & CDecimalWrite(ToSTR(Me.BoundaryFlow)))
        JctData.Append("," & Me.BoundaryFlowUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(Me.BoundaryTempEnthFlag)))
        JctData.Append("," & CDecimalWrite(ToSTR(Me.BoundaryTemperature)))
        JctData.Append("," & Me.BoundaryTemperatureUnits.Trim)
        JctData.Append("," & RemoveFluidComma(Me.FluidName, "", True))
        JctData.Append("," & Me.ElevationDeltaUnits.Trim)
        If Not CustomJctDataOnly Then
            JctData.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            JctData.Append("," & RemoveFluidComma(Me.JctCostDBDesc, "", True))
        End If

        If Not CustomJctDataOnly Then
            JctData.Append("," & CDecimalWrite(ToSTR(Me.PctDependentValues)))
            JctData.Append("," & CDecimalWrite(ToSTR(Me.TransientSpecialCondition)))
            JctData.Append("," & CDecimalWrite(ToSTR(Me.mvarRepeatTransient(0))))
            JctData.Append("," & CDecimalWrite(ToSTR(Me.mvarRepeatTransient(1))))
            JctData.Append("," & CDecimalWrite(ToSTR(Me.AbsoluteTime)))

            For iVolume = 0 To 1
                JctData.Append("," & CDecimalWrite(ToSTR(Me.mvarEventParameter(iVolume))))
                JctData.Append("," & CDecimalWrite(ToSTR(Me.mvarEventOperator(iVolume))))
                JctData.Append("," & CDecimalWrite(ToSTR(Me.mvarEventValue(iVolume))))
                JctData.Append("," & Me.mvarEventValueUnits(iVolume).Trim)
                JctData.Append("," & CDecimalWrite(ToSTR(Me.mvarEventFirstLocation(iVolume))))
                JctData.Append("," & CDecimalWrite(ToSTR(Me.mvarEventFirstObject(iVolume))))
                JctData.Append("," & CDecimalWrite(ToSTR(Me.mvarEventSecondLocation(iVolume))))
                JctData.Append("," & CDecimalWrite(ToSTR(Me.mvarEventSecondObject(iVolume))))
            Next iVolume
            ' Each curve writes its own block through BuildDataSetData, which ParseJctTypeData
            ' reads back with ParseDataSetData.
            JctData.Append("," & mvarTransientData(0).BuildDataSetData(True))
            JctData.Append("," & mvarTransientData(1).BuildDataSetData(True))
        End If

        Return JctData.ToString
    End Function

    ''' <summary>
    ''' Returns an array of display lines in slots 1 to ItemNum, with slot 0 left empty, and stores
    ''' the count in NumJctTypePopUpLines. TypeFlag 2 is the full listing for grids: it adds lines
    ''' for settings at their defaults and always lists the second event and second curve. Other
    ''' flags list only what is set. At most 13 lines can be added, within the 15 slots.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object 'String()

        If EXE_Mode Then On Error Resume Next
        Dim sHeaderSection As String = "Unspecified"
        Dim ItemCount As Integer = 15
        Dim ItemNum As Integer
        Dim sStringArray(ItemCount) As String

        Dim EventString1 As String
        Dim EventString2 As String

        ' Load an array of strings with pipe properties.
        ' Set csFastLine() = "!!" for header sections.

        ItemNum = 0

        Select Case Parent.SpecialCondition
            Case 0
                If TypeFlag = 2 Then
                    ItemNum = ItemNum + 1
                    sStringArray(ItemNum) = "Special Condition: None"
                End If
            Case 1
                ItemNum = ItemNum + 1
                sStringArray(ItemNum) = "Special Condition: Closed"
        End Select

        If UnitsExist(Me.BoundaryFlowUnits) Then
            ItemNum = ItemNum + 1
            sStringArray(ItemNum) = "Imposed Flow= " & ToSTR(Me.BoundaryFlow) & " " _
                & GetCustomDisplayUnit(GetBoundaryFlowUnitFamily, Me.BoundaryFlowUnits)
        Else
            If TypeFlag = 2 Then
                ItemNum = ItemNum + 1
                sStringArray(ItemNum) = "Imposed Flow= None"
            End If
        End If
        'If the Outfile heat transfer is turned on
        If UnitsExist(Me.BoundaryTemperatureUnits) _
         And IsHeatTransferModeled() = True Then
            ItemNum = ItemNum + 1
            sStringArray(ItemNum) = "Imposed Flow Temperature= " & ToSTR(Me.BoundaryTemperature) & " " _
                & GetCustomDisplayUnit(7, Me.BoundaryTemperatureUnits)
        Else
            If TypeFlag = 2 Then
                ItemNum = ItemNum + 1
                sStringArray(ItemNum) = "Imposed Flow Temperature= None"
            End If
        End If

        ' List the fluid name.
        If Not EmptyString(Me.FluidName) Then
            ItemNum = ItemNum + 1
            sStringArray(ItemNum) = "Imposed Flow Fluid Name= " & Me.FluidName
        Else
            If TypeFlag = 2 Then
                ItemNum = ItemNum + 1
                sStringArray(ItemNum) = "Imposed Flow Fluid Name= None"
            End If
        End If


        If ShowTransientFeatures() Then
            ' Builds both event descriptions first; they are used only if the event lines below
            ' are written.
            GenerateTransientEventStrings(Me.mvarEventParameter, Me.mvarEventOperator, Me.mvarEventValue, Me.mvarEventValueUnits, Me.mvarEventFirstLocation, Me.mvarEventFirstObject, Me.mvarEventSecondLocation, Me.mvarEventSecondObject, EventString1, EventString2)

            ' Event lines appear for TypeFlag 2, or in the event modes when at least one event is
            ' defined. The second event line is added only in the dual-event modes (AbsoluteTime 2
            ' or more) or for TypeFlag 2.
            If TypeFlag = 2 _
            Or (Me.AbsoluteTime >= 1 _
            And (Me.mvarEventParameter(0) >= 0 _
            Or Me.mvarEventParameter(1) >= 0)) Then
                ItemNum = ItemNum + 1
                If Me.mvarEventParameter(0) < 0 Then
                    If TypeFlag = 2 Then       ' Grids must show the first event line.
                        sStringArray(ItemNum) = "First Event = Unspecified"
                    End If
                Else
                    sStringArray(ItemNum) = "First Event = " & EventString1
                End If

                If Me.AbsoluteTime >= 2 _
                Or TypeFlag = 2 Then
                    ItemNum = ItemNum + 1
                    If Me.mvarEventParameter(1) < 0 Then
                        If TypeFlag = 2 Then       ' Grids must show the first event line.
                            sStringArray(ItemNum) = "Second Event = Unspecified"
                        End If
                    Else
                        sStringArray(ItemNum) = "Second Event = " & EventString2
                    End If
                End If
            End If

            ' The initiation, curve, repeat and special-condition lines are added when either
            ' curve varies, or for TypeFlag 2.
            If Me.mvarTransientData(0).YDataVaries(1) _
            Or Me.mvarTransientData(1).YDataVaries(1) _
            Or TypeFlag = 2 Then

                ItemNum = ItemNum + 1
                Select Case Me.AbsoluteTime
                    Case Is = 0
                        'Transient Initiation
                        sStringArray(ItemNum) = "Transient Initiation: Start Time"
                    Case Is = 1
                        'Transient Initiation
                        sStringArray(ItemNum) = "Transient Initiation: Single Event"
                    Case Is = 2
                        'Transient Initiation
                        sStringArray(ItemNum) = "Transient Initiation: Cyclic Dual Events"
                    Case Is = 3
                        'Transient Initiation
                        sStringArray(ItemNum) = "Transient Initiation: Sequential Dual Events"
                End Select

                ItemNum = ItemNum + 1
                sStringArray(ItemNum) = "First Transient Data"
                If Me.mvarTransientData(0).YDataVaries(1) Then
                    'First Transient Data Exists
                    sStringArray(ItemNum) = sStringArray(ItemNum) & " = Exists"
                Else
                    'First Transient Data Exists
                    sStringArray(ItemNum) = sStringArray(ItemNum) & " = Unspecified"
                End If
                If Me.AbsoluteTime >= 2 _
                Or TypeFlag = 2 Then
                    ItemNum = ItemNum + 1
                    sStringArray(ItemNum) = "Second Transient Data"
                    If Me.mvarTransientData(1).YDataVaries(1) Then
                        'Second Transient Data Exists
                        sStringArray(ItemNum) = sStringArray(ItemNum) & " = Exists"
                    Else
                        'Second Transient Data Exists
                        sStringArray(ItemNum) = sStringArray(ItemNum) & " = Unspecified"
                    End If
                End If

                If TypeFlag = 2 Then
                    ItemNum = ItemNum + 1
                    sStringArray(ItemNum) = "Repeat Transient= "
                    If Me.mvarRepeatTransient(0) Or Me.mvarRepeatTransient(1) Then
                        sStringArray(ItemNum) = sStringArray(ItemNum) & "Yes"
                    Else
                        sStringArray(ItemNum) = sStringArray(ItemNum) & "No"
                    End If
                End If

                Select Case Me.TransientSpecialCondition
                    Case 0
                        If TypeFlag = 2 Then
                            'Transient Special Condition
                            ItemNum = ItemNum + 1
                            sStringArray(ItemNum) = "Transient Special Condition: None"
                        End If

                    Case 1
                        'Transient Special Condition
                        ItemNum = ItemNum + 1
                        sStringArray(ItemNum) = "Transient Special Condition: Ignore Data"

                End Select
            End If
        End If

        If TypeFlag = 2 Then
            ItemNum = ItemNum + 1
            sStringArray(ItemNum) = "K Factor Data"
        End If

        ' When automated sizing is in use, the sizing level is listed. Otherwise, when full cost
        ' information is shown, only whether a cost report is included is listed.
        If IsAutomatedSizingUsedAny() Then
            Select Case mvarOptimizeFlag
                Case 2, 3, 5
                    ItemNum = ItemNum + 1
                    If mvarOptimizeFlag = 5 Then
                        'Sizing Level      Is Optimized
                        sStringArray(ItemNum) = "Sizing Level= Sized"
                    ElseIf mvarOptimizeFlag = 3 Then
                        'Sizing Level      Is BOTH Optimized AND used TO Size
                        sStringArray(ItemNum) = "Sizing Level= Cost Used in Sizing"
                    Else
                        'Sizing Level      Optimization NOT Desired
                        sStringArray(ItemNum) = "Sizing Level= Cost Report Only"
                    End If
                Case Else
                    ItemNum = ItemNum + 1
                    'Sizing Level      Optimization NOT Desired
                    sStringArray(ItemNum) = "Sizing Level= None"
            End Select
        ElseIf ShowFullCostInfo() Then
            Select Case mvarOptimizeFlag
                Case 2
                    ItemNum = ItemNum + 1
                    'Cost Report   cost report desired
                    sStringArray(ItemNum) = "Cost Report= Included"
                Case Else
                    ItemNum = ItemNum + 1
                    'Cost Report   cost report NOT desired
                    sStringArray(ItemNum) = "Cost Report= Not Included"
            End Select
        End If
        NumJctTypePopUpLines = ItemNum

        Return sStringArray
    End Function

    ''' <summary>
    ''' Adds the IDs and names this branch offers in the model-data picker. 102 and 103 are added
    ''' only when ComplexityLevel is below 100, the transient IDs only when transient features are
    ''' shown, and 107 and 108 only when automated sizing is used. Dictionary.Add raises an error
    ''' for a key that is already present, so LocalDictionary must not yet hold these IDs.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))

        If EXE_Mode Then On Error Resume Next

        With LocalDictionary

            ' Assign values and names.
            .Add(101, "Special Condition")
            If ComplexityLevel < 100 Then
                .Add(102, "Boundary Flow")
                .Add(103, "Boundary Temperature")
            End If
            .Add(105, "Boundary Fluid")
            .Add(104, "Loss Factors")
            'Only show properties that relate to special transient features of arrow if these features have been turned on
            If ShowTransientFeatures() Then
                .Add(109, "First Transient Data Exists")
                .Add(110, "Second Transient Data Exists")
                .Add(111, "Absolute Transient Data")
                .Add(112, "Transient Special Condition")
                .Add(113, "Repeat Transient")
                .Add(114, "Transient Start")
                .Add(115, "First Event")
                .Add(116, "Second Event")
            End If
            'Only show Optimize Flag if automated sizing is used
            If IsAutomatedSizingUsedAny() Then
                .Add(107, "Sizing Level")
                .Add(108, "Cost Library")
            End If
        End With

    End Sub

    ''' <summary>
    ''' A parameter counts as selected when MDParamIndex finds it at position 1 or higher.
    ''' </summary>
    Friend Function JctTypeMDParamIsSelected(iMDParam As Integer) As Boolean
        Return Me.MDParamIndex(iMDParam) > 0
    End Function

    ''' <summary>
    ''' Select the MD Params in the LocalList
    ''' </summary>
    ''' <param name="LocalList">The RENVEVIACheckedListBox containing the params</param>
    Friend Sub SelectJctTypeMDParamsInListBox(LocalList As RENVEVIACheckedListBox)

        ' Ticks each list item whose Value is a selected parameter ID and unticks all the others.
        With LocalList
            For index As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(index, JctTypeMDParamIsSelected(LocalList.RENVEVIAList.Item(index).Value))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Selecting an ID that is not in the list appends it at the end. Unselecting one shifts the
    ''' later entries down one slot and shrinks the list. Selecting an ID already present, or
    ''' unselecting one that is absent, does nothing. Example: [101, 102, 104] with 102 unselected
    ''' becomes [101, 104] with a count of 2.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)

        If EXE_Mode Then On Error Resume Next
        Dim NewIndex As Integer

        NewIndex = MDParamIndex(Param)
        If Selected And (NewIndex = 0) Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf (Not Selected) And (NewIndex > 0) Then
            For i As Integer = NewIndex + 1 To mvarNumMDParameters
                mvarMDParameters(i - 1) = mvarMDParameters(i)
            Next i
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If
    End Sub

    ''' <summary>
    ''' A linear search that returns the 1-based position of Param, or 0 when it is absent.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer

        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        MDParamIndex = 0
        For i = 1 To mvarNumMDParameters
            If mvarMDParameters(i) = Param Then
                MDParamIndex = i
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Copies every user-editable field from another branch junction, including both events and
    ''' both curves; a junction of any other type is ignored. Pipe values are read through the other
    ''' branch's accessors for its pipe count, so pipes beyond its NumJctTypePipes arrive as 0. They
    ''' are written straight into this branch's arrays, so that count must not exceed
    ''' mvarMaxNumPipes.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)

        If EXE_Mode Then On Error Resume Next
        Dim iPipe As Integer
        Dim iVolume As Integer

        If OtherJct.JctType = JunctionTypeEnum.BRANCH Then
            With OtherJct.JBranch
                Me.BoundaryFlowType = .BoundaryFlowType
                Me.BoundaryFlow = .BoundaryFlow
                Me.BoundaryFlowUnits = .BoundaryFlowUnits
                Me.BoundaryTemperature = .BoundaryTemperature
                Me.BoundaryTempEnthFlag = .BoundaryTempEnthFlag
                Me.BoundaryTemperatureUnits = .BoundaryTemperatureUnits
                Me.FluidName = .FluidName
                Me.ElevationDeltaUnits = .ElevationDeltaUnits
                For iPipe = 1 To OtherJct.NumberOfPipes
                    mvarK_In(iPipe) = .K_In(iPipe)
                    mvarK_Out(iPipe) = .K_Out(iPipe)
                    mvarElevationDelta(iPipe) = .ElevationDelta(iPipe)
                Next iPipe
                'jctbranch appears to be an outstanding obj
                'decided to separate the allowable changes
                'in this object to copying or setting individual
                'properties.
                Me.CopyOptimizationData(OtherJct.JBranch)
                Me.PctDependentValues = .PctDependentValues
                ' Assigns through the property so the owning junction's value follows.
                Me.TransientSpecialCondition = .TransientSpecialCondition
                Me.RepeatTransient(0) = .RepeatTransient(0)
                Me.RepeatTransient(1) = .RepeatTransient(1)
                Me.AbsoluteTime = .AbsoluteTime
                For iVolume = 0 To 1
                    Me.mvarEventParameter(iVolume) = .EventParameter(iVolume)
                    Me.mvarEventOperator(iVolume) = .EventOperator(iVolume)
                    Me.mvarEventValue(iVolume) = .EventValue(iVolume)
                    Me.mvarEventValueUnits(iVolume) = .EventValueUnits(iVolume)
                    Me.mvarEventFirstLocation(iVolume) = .EventFirstLocation(iVolume)
                    Me.mvarEventFirstObject(iVolume) = .EventFirstObject(iVolume)
                    Me.mvarEventSecondLocation(iVolume) = .EventSecondLocation(iVolume)
                    Me.mvarEventSecondObject(iVolume) = .EventSecondObject(iVolume)
                    ClearAllTransientData(iVolume, False)
                    Me.mvarTransientData(iVolume).CopyMeFrom(.TransientData(iVolume))
                Next iVolume
            End With
        End If

    End Sub

    ''' <summary>
    ''' Copies only the sizing flag from the other branch.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherBranch As Branch)

        If EXE_Mode Then On Error Resume Next
        With OtherBranch
            Me.mvarOptimizeFlag = .OptimizeFlag
        End With
    End Sub

    ''' <summary>
    ''' Returns True when the parent has 2 to mvarMaxNumPipes pipes. Whatever the result, it sets
    ''' NumJctTypePipes to the parent's pipe count, so later pipe loops match the junction. It
    ''' appends a 'Pipe Connections' line with status 1 or 0. That write does not grow the arrays,
    ''' so GetPropertyDefinedString with -2 must run first.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean

        JctConnectionsOK = True
        If (Parent.NumberOfPipes < 2) _
        Or (Parent.NumberOfPipes > mvarMaxNumPipes) Then
            JctConnectionsOK = False
        End If
        If NumJctTypePipes <> Parent.NumberOfPipes Then
            NumJctTypePipes = Parent.NumberOfPipes
        End If

        'Properties Defined subroutine
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK = True Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If

    End Function

    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon,
                    ByRef AllowExtendedResults As Boolean) As Boolean

        JctPropertiesOK = True
        ' An imposed flow temperature is required only for a positive boundary flow while heat
        ' transfer is modeled. A zero or negative flow adds no line.
        If (Me.BoundaryFlow > 0.0!) _
        And (IsHeatTransferModeled() = True) Then
            'Properties Defined subroutine
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Imposed Flow Temperature"
            If Not UnitsExist(Me.BoundaryTemperatureUnits) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        ' Event values need units when the event parameter's type is 2 or lower. The line reads
        ' Event Value in the single-event mode and First Event Value otherwise.
        If Me.AbsoluteTime >= 1 _
        And Pipe_Mod.EventParameterType(Me.EventParameter(0)) <= 2 Then
            'Properties Defined subroutine
            If Me.AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Value"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Value"
            End If
            If Not UnitsExist(Me.EventValueUnits(0)) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        If Me.AbsoluteTime >= 2 _
        And Pipe_Mod.EventParameterType(Me.EventParameter(1)) <= 2 Then
            'Properties Defined subroutine
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Value"
            If Not UnitsExist(Me.EventValueUnits(1)) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        If Not Me.AbsoluteTime < 1 Then
            'Properties Defined subroutine
            If Me.AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
            End If
            ' An operator of 2, or any negative value, marks the operator undefined. The exception
            ' is multi-condition parameter 31, whose operator field holds a list number. Example:
            ' operator -1 with parameter 5 fails, while operator -1 with parameter 31 passes.
            If (Me.EventOperator(0) = 2 _
                        Or Me.EventOperator(0) < 0) _
                        And Not Me.EventParameter(0) = 31 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        If Not Me.AbsoluteTime < 2 Then
            'Properties Defined subroutine
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
            If (Me.EventOperator(1) = 2 _
                        Or Me.EventOperator(1) < 0) _
                        And Not Me.EventParameter(1) = 31 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If Me.AbsoluteTime >= 1 _
            And Me.EventParameter(0) = 31 Then

            If Me.AbsoluteTime = 1 Then
                'Properties Defined subroutine
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"
            Else
                'Properties Defined subroutine
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
            End If

            ' For a multi-condition event, each simple event in the referenced "M###" entry is
            ' checked. Any event using operatorEqualTo makes the result False, and the status slot
            ' ends with the result of the last event checked. An operator of 0 or less, or a key
            ' not in the list, adds the line but does not set its status.
            If Me.EventOperator(0) > 0 Then
                If TransientEventMultiConditionList.ContainsKey("M" & Format(Me.EventOperator(0), "000")) Then
                    Dim tempMCEvent As TransientEventMultiCondition
                    tempMCEvent = TransientEventMultiConditionList("M" & Format(Me.EventOperator(0), "000"))
                    For Each eventname As String In tempMCEvent.Events
                        If TransientEventSimpleList(eventname).Data.EventOperator _
                            = operatorEnum.operatorEqualTo Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next
                End If
            End If
        End If

        If Me.AbsoluteTime >= 2 _
            And Me.EventParameter(1) = 31 Then
            'Properties Defined subroutine
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"
            If Me.EventOperator(1) > 0 Then
                If TransientEventMultiConditionList.ContainsKey("M" & Format(Me.EventOperator(1), "000")) Then
                    Dim tempMCEvent As TransientEventMultiCondition
                    tempMCEvent = TransientEventMultiConditionList("M" & Format(Me.EventOperator(1), "000"))

                    For Each eventname As String In tempMCEvent.Events
                        If TransientEventSimpleList(eventname).Data.EventOperator _
                            = operatorEnum.operatorEqualTo Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next
                End If
            End If
        End If

        Return JctPropertiesOK
    End Function

    ''' <summary>
    ''' Builds the default parameter list: the first NumBefore IDs from CommonArray, then 101, 102
    ''' and 104, then the next NumAfter IDs from CommonArray. Example: NumBefore 2 and NumAfter 1,
    ''' with CommonArray(1 to 3) holding 1, 2 and 3, gives [1, 2, 101, 102, 104, 3] with a count of
    ''' 6.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)

        If EXE_Mode Then On Error Resume Next
        Dim AddedParams As Integer = 3
        Dim X As Integer

        'Setup New Model Data Parameters
        mvarNumMDParameters = NumBefore + AddedParams + NumAfter
        ReDim mvarMDParameters(mvarNumMDParameters)

        For X = 1 To NumBefore
            mvarMDParameters(X) = CommonArray(X)
        Next X
        mvarMDParameters(NumBefore + 1) = 101
        mvarMDParameters(NumBefore + 2) = 102
        mvarMDParameters(NumBefore + 3) = 104

        For X = 1 To NumAfter
            mvarMDParameters(NumBefore + AddedParams + X) = CommonArray(NumBefore + X)
        Next X

    End Sub

    ''' <summary>
    ''' Maps parameter IDs from an older numbering to the current one. 101 and 102 keep their
    ''' values, while 103 to 112 move up: for example, 103 becomes 104 and 105 becomes 109. Any ID
    ''' not listed is returned unchanged.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer

        Select Case OldI4Param
            Case 101
                Return 101
            Case 102
                Return 102
            Case 103
                Return 104
            Case 104
                Return 106
            Case 105
                Return 109
            Case 106
                Return 110
            Case 107
                Return 111
            Case 108
                Return 112
            Case 109
                Return 113
            Case 110
                Return 114
            Case 111
                Return 115
            Case 112
                Return 116
        End Select
        Return OldI4Param
    End Function

    ''' <summary>
    ''' Moves one pipe's K_In, K_Out and elevation delta. With OtherJctIndex 0 or more, it copies
    ''' pipe FromIndex of that junction into slot ToIndex here, and it returns at once if a positive
    ''' index names a junction that is not a branch. Otherwise it moves slot FromIndex to ToIndex
    ''' within this branch. A FromIndex of 0 or less with a positive ToIndex zeroes that slot
    ''' instead.
    ''' </summary>
    Public Sub ShiftPipeValues(ByRef FromIndex As Integer, ByRef ToIndex As Integer, Optional ByRef OtherJctIndex As Integer = -1)

        If EXE_Mode Then On Error Resume Next

        Dim FromIn As Single
        Dim FromOut As Single
        Dim FromDelta As Single
        Dim TempIn As Single
        Dim TempOut As Single
        Dim TempDelta As Single
        Dim iPipe As Integer

        If OtherJctIndex > 0 _
        AndAlso JctObj(OtherJctIndex).JctType <> JunctionTypeEnum.BRANCH Then
            Exit Sub
        End If

        If Not OtherJctIndex < 0 Then
            With JctObj(OtherJctIndex).JBranch
                Me.mvarK_In(ToIndex) = .K_In(FromIndex)
                Me.mvarK_Out(ToIndex) = .K_Out(FromIndex)
                Me.mvarElevationDelta(ToIndex) = .ElevationDelta(FromIndex)
            End With
        Else

            If FromIndex > 0 _
            And ToIndex > 0 Then

                ' Saved first, because the slide below overwrites slot FromIndex.
                FromIn = Me.mvarK_In(FromIndex)
                FromOut = Me.mvarK_Out(FromIndex)
                FromDelta = Me.mvarElevationDelta(FromIndex)

                'Jog the HGL Data ensuring only extra jogs
                If FromIndex < ToIndex Then
                    ' The slots in between slide by one. Example with K_In [a, b, c, d]: FromIndex
                    ' 1 and ToIndex 3 give [b, c, a, d], and FromIndex 3 and ToIndex 1 give [c, a,
                    ' b, d].
                    For iPipe = FromIndex To ToIndex - 1
                        Me.mvarK_In(iPipe) = Me.mvarK_In(iPipe + 1)
                        Me.mvarK_Out(iPipe) = Me.mvarK_Out(iPipe + 1)
                        Me.mvarElevationDelta(iPipe) = Me.mvarElevationDelta(iPipe + 1)
                    Next iPipe
                Else
                    For iPipe = FromIndex To ToIndex + 1 Step -1
                        Me.mvarK_In(iPipe) = Me.mvarK_In(iPipe - 1)
                        Me.mvarK_Out(iPipe) = Me.mvarK_Out(iPipe - 1)
                        Me.mvarElevationDelta(iPipe) = Me.mvarElevationDelta(iPipe - 1)
                    Next iPipe
                End If
                Me.mvarK_In(ToIndex) = FromIn
                Me.mvarK_Out(ToIndex) = FromOut
                Me.mvarElevationDelta(ToIndex) = FromDelta
            Else
                If ToIndex > 0 Then
                    Me.mvarK_In(ToIndex) = 0.0!
                    Me.mvarK_Out(ToIndex) = 0.0!
                    Me.mvarElevationDelta(ToIndex) = 0.0!
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Merges one scenario string with its parent string, field by field, in the layout
    ''' BuildJctTypeData writes, and returns the merged text. Slot 101 covers the pipe block, slots
    ''' 2 to 9 the eight boundary fields, 10 and 11 the sizing fields, and 12 to 32 the 21 transient
    ''' settings and event fields (5, plus 8 per curve). Slots 33 and 34 are the two curves.
    ''' ActionType 3 walks only slots 2 to 9, the fields of the CustomJctDataOnly layout.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer,
                ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer,
                ByRef ParentPos As Integer, ByRef ParentString As String,
                ByRef NumParentPipes As Integer, ByRef SepType As Integer,
                ByRef JctTypeDataSource As datasourceEnum,
                Optional ByRef ScenarioName As String = "",
                Optional ByRef ScenarioAppNum As Integer = -1,
                Optional ByRef ScenarioDataVer As Integer = 0,
                Optional ByRef ParentAppNum As Integer = 0,
                Optional ByRef ParentDataVer As Integer = 0) As String

        If EXE_Mode Then On Error Resume Next
        Dim Scenario As String
        Dim Data As String
        Dim ParentData As String
        Dim DataMark As Integer
        Dim ParentDataMark As Integer

        Scenario = ""
        Dim iPipe As Integer
        Dim sFluidPair As String
        Dim TempDataSource As datasourceEnum
        Dim iSlot As Integer
        Dim CustomJctDataOnly As Boolean
        Dim MaxNumPipes As Integer

        ' Without a scenario app number, both data versions default to this type's version number,
        ' which the constructor sets to 8.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        If Not ActionType = 3 Then
            'Jct Type Specific Information
            iSlot = 101
            ' A negative scenario pipe count whose magnitude equals the parent's count means the
            ' parent's count is used. Otherwise the scenario count is passed as given.
            If NumScenarioPipes < 0 _
            And System.Math.Abs(NumScenarioPipes) = NumParentPipes Then
                MaxNumPipes = NumParentPipes
            Else
                MaxNumPipes = NumScenarioPipes
            End If
            ' Each pipe normally has 3 fields (K_In, K_Out, elevation delta). Scenario app number
            ' 6 at data version 0 is read with 2.
            If ScenarioAppNum = 6 And
           ScenarioDataVer = 0 Then 'there was a different order of props 
                CompareVariableDataString(ActionType, 1, iSlot,
                                       2, Scenario, MaxNumPipes, IPos,
                                       ScenarioString, NumParentPipes,
                                       ParentPos, ParentString, SepType, JctTypeDataSource,
                                       ScenarioName, 0, False, -999) 'this function sets/returns Scenario 
            Else
                CompareVariableDataString(ActionType, 1, iSlot,
                                       3, Scenario, MaxNumPipes, IPos,
                                       ScenarioString, NumParentPipes,
                                       ParentPos, ParentString, SepType, JctTypeDataSource,
                                       ScenarioName, 0, False, -999) 'this function sets/returns Scenario 
            End If
        End If

        'Keep track if the minus sign for number of pipes has been seen.
        CustomJctDataOnly = False

        'Properties Defined subroutine
        For iSlot = 2 To 9
            GetStringData(ScenarioString, IPos, SepType, Data, DataMark, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentDataMark, True)
            ' Slot 2 is the flow type, taken from the scenario when present and from the parent
            ' otherwise. Type 0 forces slot 3 (flow) to "0" and slot 4 (units) to "None" when the
            ' scenario supplies them, the same conversion ParseJctTypeData applies to type 0.
            If iSlot = 2 Then
                If Not String.IsNullOrEmpty(Data) Then
                    If CInteger(Data, False) = 0 Then
                        CustomJctDataOnly = True
                    End If
                ElseIf Not String.IsNullOrEmpty(ParentData) Then
                    If CInteger(ParentData, False) = 0 Then
                        CustomJctDataOnly = True
                    End If
                End If
            ElseIf iSlot = 3 And CustomJctDataOnly And Not String.IsNullOrEmpty(Data) Then
                DataMark = 0 : Data = "0"
            ElseIf iSlot = 4 And CustomJctDataOnly And Not String.IsNullOrEmpty(Data) Then
                DataMark = 0 : Data = "None"
            End If
            CompareDataString(ActionType, Scenario, Data, ParentData,
                TempDataSource, JctTypeDataSource,
                DataMark, ParentDataMark, 0)
            ' With ActionType 4, each slot whose value came from the scenario is passed to
            ' SetDataOrigin along with the scenario name.
            If ActionType = 4 _
            And TempDataSource = datasourceEnum.datasourceScenario Then
                SetDataOrigin(iSlot, ScenarioName)
            End If
        Next iSlot
        If Not ActionType = 3 Then
            For iSlot = 10 To 11
                'Jct Type Specific Information
                GetStringData(ScenarioString, IPos, SepType, Data, DataMark, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentDataMark, True)
                CompareDataString(ActionType, Scenario, Data, ParentData,
                    TempDataSource, JctTypeDataSource,
                    DataMark, ParentDataMark, 0)
                If ActionType = 4 _
                And TempDataSource = datasourceEnum.datasourceScenario _
                Then
                    SetDataOrigin(iSlot, ScenarioName)
                End If
            Next iSlot
        End If
        If Not ActionType = 3 Then
            For iSlot = 12 To 32
                'Jct Type Specific Information
                GetStringData(ScenarioString, IPos, SepType, Data, DataMark, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentDataMark, True)
                CompareDataString(ActionType, Scenario, Data, ParentData,
                    TempDataSource, JctTypeDataSource,
                    DataMark, ParentDataMark, 0)
                If ActionType = 4 _
                And TempDataSource = datasourceEnum.datasourceScenario _
                Then
                    SetDataOrigin(iSlot, ScenarioName)
                End If
            Next iSlot
        End If
        If Not ActionType = 3 Then
            iSlot = 33
            'Jct Type Specific Information
            'Transient Control Properties + TransientControlVol
            Data = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos,
                            ScenarioString, ParentPos,
                            ParentString, SepType, TempDataSource,
                            JctTypeDataSource, ScenarioName)
            Scenario = Scenario & Data
            If ActionType = 4 _
          And TempDataSource = datasourceEnum.datasourceScenario _
          Then
                SetDataOrigin(iSlot, ScenarioName)
            End If
        End If
        If Not ActionType = 3 Then
            iSlot = 34
            'Jct Type Specific Information
            'Transient Control Properties + TransientControlVol
            Data = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos,
                            ScenarioString, ParentPos,
                            ParentString, SepType, TempDataSource,
                            JctTypeDataSource, ScenarioName)
            Scenario = Scenario & Data
            If ActionType = 4 _
          And TempDataSource = datasourceEnum.datasourceScenario _
          Then
                SetDataOrigin(iSlot, ScenarioName)
            End If
        End If

        Return Scenario

    End Function

    ''' <summary>
    ''' Replaces this branch's parameter list with a copy of the list held by the shared
    ''' AllJctTypeObj branch.
    ''' </summary>
    Public Sub TransferMDSettings()

        If EXE_Mode Then On Error Resume Next
        Dim iParam As Integer

        With AllJctTypeObj.JBranch
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For iParam = 1 To mvarNumMDParameters
                mvarMDParameters(iParam) = .MDParam(iParam)
            Next iParam
        End With
    End Sub

    ''' <summary>
    ''' Copies this branch's elevation deltas for NumJctTypePipes pipes into the internal junction
    ''' object of CustJct.
    ''' </summary>
    Public Sub TransferNonCustomJctType(ByRef CustJct As CustomJct)

        If EXE_Mode Then On Error Resume Next
        Dim iPipe As Integer
        With CustJct
            For iPipe = 1 To NumJctTypePipes
                .InternalJctObj.ElevationDelta(iPipe) = mvarElevationDelta(iPipe)
            Next iPipe
        End With
    End Sub

#End Region

#Region " Event Routines "

    ''' <summary>
    ''' Sets the type name from JunctionTypeText(1), the 25-pipe limit that InitializeJctType later
    ''' uses, an empty parameter list, and JctTypeVerNum 8, which BuildJctTypeScenarioData uses as
    ''' the default data version.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        JctTypeName = ComponentData.JunctionTypeText(1)
        mvarMaxNumPipes = 25

        'Setup Model Data Parameters
        mvarNumMDParameters = 0

        JctTypeVerNum = 8
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
    End Sub

#End Region

#Region " EngApp Interface "

    ''' <summary>
    ''' Re-sorts the pipe values after the parent junction's pipes were reordered. OrigPipeTags
    ''' lists the pipe numbers in their old order, and each old slot's values move to the slot where
    ''' the parent now holds that pipe number. Nothing happens without a parent or when the pipe
    ''' count has changed. Example: tags [10, 20, 30] with current pipes [30, 10, 20] move old slot
    ''' 1 to 2, 2 to 3 and 3 to 1.
    ''' </summary>
    Public Sub ReorderPipeValues(ByRef OrigPipeTags() As Integer, ByVal NumOldPipes As Integer)

        If EXE_Mode Then On Error Resume Next
        Dim PipePtr As Integer
        Dim PipeLine As Integer
        Dim TempK_In() As Single
        Dim TempK_Out() As Single
        Dim TempDelta() As Single

        If Me.ParentJctIndex <= 0 Then Exit Sub
        If NumOldPipes <> JctObj(Me.ParentJctIndex).NumberOfPipes Then Exit Sub

        ' Values are read from these copies, so a slot already overwritten in the loop below is
        ' never used as a source.
        ReDim TempK_In(NumOldPipes)
        ReDim TempK_Out(NumOldPipes)
        ReDim TempDelta(NumOldPipes)

        For PipeLine = 1 To NumOldPipes
            TempK_In(PipeLine) = Me.mvarK_In(PipeLine)
            TempK_Out(PipeLine) = Me.mvarK_Out(PipeLine)
            TempDelta(PipeLine) = Me.mvarElevationDelta(PipeLine)
        Next PipeLine

        For PipeLine = 1 To NumOldPipes
            For PipePtr = 1 To NumOldPipes
                If JctObj(Me.ParentJctIndex).PipeNumber(PipePtr) = OrigPipeTags(PipeLine) Then Exit For
            Next PipePtr
            ' When a tag is not found, PipePtr ends at NumOldPipes plus 1 and the values are not
            ' moved. A pipe still in its old slot needs no write.
            If Not PipePtr = PipeLine _
            And PipePtr <= NumOldPipes Then
                Me.mvarK_In(PipePtr) = TempK_In(PipeLine)
                Me.mvarK_Out(PipePtr) = TempK_Out(PipeLine)
                Me.mvarElevationDelta(PipePtr) = TempDelta(PipeLine)
            End If
        Next PipeLine
    End Sub
    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
    ''' <summary>
    ''' Built on first use and then reused: None and Closed, the two special conditions this branch
    ''' type offers.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NONE, "None")
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_CLOSED, "Closed")
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property

    ' <Summary>
    ' Checks to see if the transient and steady values are conflicting and generates a list of them
    ' </Summary>
    ' <Parameters>
    ' ErrorList As String: the returned list of the conflicting items
    ' </Parameters>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean

        ' Turns each steady-versus-transient issue into an undefined line in the
        ' property-definition list, and returns False if any issue was found. Issues are ignored
        ' when the parent's system curve is fixed flow. This routine grows the arrays with ReDim
        ' Preserve, so it does not depend on the room the -2 reset provides. ErrorList is appended
        ' to, so text already in it also becomes lines. An exception returns False, the function's
        ' default value.
        Dim ReadyForSolver As Boolean = True
        Dim IssuesList As String
        Try   'This routine checks for valid data
            'Check for transient issues
            If Parent.TransientDataExists() Then
                'Check the transient data for any discrepancies
                If Not SteadyTransientConsistent(Parent, IssuesList, True) Then
                    If Not Parent.SystemCurveIsFixedFlow Then
                        ' there are issues, add them to list
                        ReadyForSolver = False
                        ' With ReturnIssuesOnly, SteadyTransientConsistent starts its text with
                        ' vbCrLf. Substring(2) removes those two characters, so the first piece
                        ' after the split is an issue and not an empty string.
                        IssuesList = IssuesList.Substring(2)
                        ErrorList &= IssuesList
                    End If
                End If
            End If

            'Transform the error list into Property Defined variables
            If 0 < ErrorList.Length Then ' Issues have occured so add them
                ' The text is split on vbCrLf. Count - 2 skips the empty piece after the last one.
                ' Mid then drops the Chr(149) and the space from each piece.
                Dim issues() As String = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
                For i As Integer = 0 To issues.Count - 2
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    ReDim Preserve mvarPropDefString(0 To mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(0 To mvarNumPropDefs)
                    mvarPropDefString(mvarNumPropDefs) = Mid(issues(i), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If
            'Return if it is ready for solver
            Return ReadyForSolver
        Catch ex As Exception

        End Try
    End Function

#End Region

End Class
