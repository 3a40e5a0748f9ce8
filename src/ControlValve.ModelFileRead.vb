' Reads one control valve's saved settings from a delimited data string, and sets up, clears and
' edits the valve's constraint list and transient tables. ParseJctTypeData pulls fields in a fixed
' order with the Get*Data helpers, which share DataString, IPos and SepType. Each helper moves
' IPos forward, so the read order must match how the string was written. Blocks are gated by
' DataStringVersion, and CustomJctDataOnly skips the per-model fields. After reading, old
' ClosedType and LossType codes are mapped to the current fields. InitializeJctType sets the
' defaults that the parser and the other routines then overwrite or fall back on.
Option Strict Off
Option Explicit On

Imports System.Math
Imports EGIS.ShapeFileLib
Imports ParametricDataDotNetStandard
Imports C1.Win.C1FlexGrid
Imports System.Text.Json
Imports System.Text.Json.Serialization
Friend Partial Class ControlValve

#Region "ModelFileRead"

    ''' <summary>
    ''' Reads the valve's fields from DataString starting at IPos and leaves IPos just past the last
    ''' field read. Valves with ValveType 2 skip the whole remote junction, loss, percent open and
    ''' link block, so their strings never contain those fields. ConvertFromVer 2.0 skips the
    ''' percent open table. CustomJctDataOnly True skips optimize, link, constraint, cost, event and
    ''' transient data.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        'This sub reads data from local database file
        Dim i As Integer
        Dim TransSpcCond As Integer
        Dim TempVar As Single
        Dim TempStr As String
        Dim NumConstraints As Integer

        ' In EXE_Mode a failing read does not stop parsing; the later reads run and the following
        ' steps still apply.
        If EXE_Mode Then On Error Resume Next

        'read valve type settings
        GetIntegerData(DataString, IPos, SepType, ValveType, ErrFlag)
        'read control  settings
        GetIntegerData(DataString, IPos, SepType, ControlType, ErrFlag)
        'read stagnation setting
        GetIntegerData(DataString, IPos, SepType, Stagnation, ErrFlag)
        'read control value
        GetSingleData(DataString, IPos, SepType, ControlValue, ErrFlag)
        GetStringData(DataString, IPos, SepType, ControlUnits, ErrFlag, True)
        'for valve and valve pump
        If ValveType <> 2 Then
            ' A valve stored with control type 0 becomes control type 1, and the control value and
            ' units just read are replaced with 0 and "None".
            If ControlType = 0 Then ControlType = 1 : ControlValue = 0.0# : ControlUnits = "None" 'change valves with none control to pressure control
            'read remote junction and type
            GetIntegerData(DataString, IPos, SepType, RemoteJct, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, RemoteJctInOut, ErrFlag)
            'read closed type
            GetIntegerData(DataString, IPos, SepType, ClosedType, ErrFlag)
            'read valve state
            GetIntegerData(DataString, IPos, SepType, ValveState, ErrFlag)
            'read loss type
            GetIntegerData(DataString, IPos, SepType, LossType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FullOpenLoss, ErrFlag)
            'reset % open data
            ClearAllOpenPctData(False)
            'read % open info
            If ConvertFromVer <> 2.0 Then 'no opn vs pct data for objects copied from version 2 so don't read here
                mvarOpenPctInfo.ParseDataSetData(DataString, IPos, True)
            End If
            'read optimize flag, CV list, link data and constraint information
            If CustomJctDataOnly = False Then
                GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                ' Stored names pass through AddFluidComma before being assigned, and the same is
                ' done for each constraint name and the cost table description.
                CVListName = AddFluidComma(TempStr, True)
                GetIntegerData(DataString, IPos, SepType, LinkData, ErrFlag)
                GetIntegerData(DataString, IPos, SepType, NumConstraints, ErrFlag)
                ' NumConstraints strings follow the count. A count of zero or less reads none.
                ' Names are appended to whatever list the valve already holds, and AddConstraint
                ' drops empty names, so fewer names can be kept than were read.
                For i = 1 To NumConstraints
                    'add Constraint
                    GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                    TempStr = AddFluidComma(TempStr, True)
                    AddConstraint(TempStr)
                Next i
                'Read Cost Data Table
                GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                JctCostDBDesc = AddFluidComma(TempStr, True)
                'time dependent pipe length, last controlled volume and last controlled point
                If DataStringVersion <= 1 Then
                    GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                    GetSingleData(DataString, IPos, SepType, TempVar, ErrFlag)
                    GetSingleData(DataString, IPos, SepType, TempVar, ErrFlag)
                    GetSingleData(DataString, IPos, SepType, TempVar, ErrFlag)
                    GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                    GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                    GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
                End If
            End If   'CustomJctDataOnly = False
        End If
        ' Before version 2 the geometric fields sit here. From version 2 they come at the end of
        ' the version 2 block instead, so exactly one of the two reads runs.
        If DataStringVersion < 2 Then
            GetSingleData(DataString, IPos, SepType, FullOpenXt, ErrFlag)
            'read geomatric data
            GetSingleData(DataString, IPos, SepType, FD, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FL, ErrFlag)
            GetSingleData(DataString, IPos, SepType, TempVar, ErrFlag)
            ' ID is read into TempVar and then assigned, so the value goes through the ID property
            ' set rather than being written in place.
            ID = TempVar   'need the setproperty here (this file version only!)
            ' TempStr is preset to "None" so that IDUnits gets "None" if the read leaves TempStr
            ' unchanged.
            TempStr = "None"
            GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
            IDUnits = TempStr
        End If

        If DataStringVersion >= 2 Then
            GetBooleanData(DataString, IPos, SepType, AlwaysControl, ErrFlag)
            GetBooleanData(DataString, IPos, SepType, UseDefaultFailureAction, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, FailureActionInlet, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, FailureActionOutlet, ErrFlag)
            ' When UseDefaultFailureAction was read as True, the two failure actions just read are
            ' replaced by the ValveType defaults.
            SetDefaultFailureActions()

            ' modifies Closed Type, AlwaysControl, UseDefaultFailureAction, FailureActionInlet, FailureActionOutlet
            If Me.ClosedType > -2 Then ChangeOldClosedTypeSetting()

            'read dependent value flag and transient data
            If CustomJctDataOnly = False Then
                GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)
                ' The property is copied into an Integer, read into, and copied back. If the read
                ' leaves the variable untouched, the property keeps its current value.
                TransSpcCond = TransientSpecialCondition
                GetIntegerData(DataString, IPos, SepType, TransSpcCond, ErrFlag)
                TransientSpecialCondition = TransSpcCond
                GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)
                TransSpcCond = AbsoluteTime
                GetIntegerData(DataString, IPos, SepType, TransSpcCond, ErrFlag)
                AbsoluteTime = TransSpcCond
                ' Two event records follow, index 0 and then 1, with eight fields each in this
                ' order.
                For i = 0 To 1   'CVEVENT_OPENCLOSE   ' to read in both setpoint parameters
                    GetIntegerData(DataString, IPos, SepType, mvarEventParameter(i), ErrFlag)
                    GetIntegerData(DataString, IPos, SepType, mvarEventOperator(i), ErrFlag)
                    GetSingleData(DataString, IPos, SepType, mvarEventValue(i), ErrFlag)
                    GetStringData(DataString, IPos, SepType, mvarEventValueUnits(i), ErrFlag, True)
                    GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(i), ErrFlag)
                    GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(i), ErrFlag)
                    GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(i), ErrFlag)
                    GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(i), ErrFlag)
                Next i
       'setpoint auto-initializaiton
                For i = 0 To 1   'CVEVENT_OPENCLOSE   ' initialize both setpoint parameters
                    ' A units string that parses as a number means the event record is not usable.
                    ' Its fields are reset to the unset values InitializeJctType uses, while
                    ' mvarEventValue keeps what was read.
                    If IsNumeric(mvarEventValueUnits(i)) = True Then
                        mvarEventParameter(i) = -1
                        mvarEventOperator(i) = -1
                        mvarEventValueUnits(i) = "None"
                        mvarEventFirstLocation(i) = -1
                        mvarEventFirstObject(i) = -1
                        mvarEventSecondLocation(i) = -1
                        mvarEventSecondObject(i) = -1
                    End If
                Next i
                ' Tables 0 and 1 are each emptied before parsing so the parsed points replace old
                ' ones. A table whose X or first Y units read as numeric is emptied again, back to
                ' default units.
                ClearAllTransientData(0, False)
                mvarTransientData(0).ParseDataSetData(DataString, IPos, True)

                ClearAllTransientData(1, False)
                mvarTransientData(1).ParseDataSetData(DataString, IPos, True)
                For i = 0 To 1 'CVTYPEDATA_OPENCLOSE  to initialize both data types
                    If IsNumeric(mvarTransientData(i).XUnits) Or IsNumeric(mvarTransientData(i).YUnits(1)) Then ClearAllTransientData(i)
                Next i
            End If  'CustomJctDataOnly = False
            ' The geometric fields are read last in the version 2 block.
            GetSingleData(DataString, IPos, SepType, FullOpenXt, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FD, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FL, ErrFlag)
            GetSingleData(DataString, IPos, SepType, TempVar, ErrFlag)
            ID = TempVar   'need the setproperty here (ID is TempVar)
            TempStr = "None"
            GetStringData(DataString, IPos, SepType, TempStr, ErrFlag, True)
            IDUnits = TempStr
        End If

        If DataStringVersion >= 3 Then
            If CustomJctDataOnly = False Then
                GetIntegerData(DataString, IPos, SepType, PctDependentValuesFailure, ErrFlag)
                ClearAllTransientData(2, False)
                mvarTransientData(2).ParseDataSetData(DataString, IPos, True)
            End If
            ' TransSpcCond is reused as an Integer scratch value so the override function can be
            ' converted to its enum type.
            GetIntegerData(DataString, IPos, SepType, TransSpcCond, ErrFlag)
            OverrideFunction = CType(TransSpcCond, GlobalDeclarations.cvoverrideFunctionEnum)
            GetIntegerData(DataString, IPos, SepType, OverrideType, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, OverrideStagnation, ErrFlag)
            GetSingleData(DataString, IPos, SepType, OverrideValue, ErrFlag)
            GetStringData(DataString, IPos, SepType, OverrideUnits, ErrFlag, True)
            GetIntegerData(DataString, IPos, SepType, OverrideAtSteady, ErrFlag)
        End If

        If DataStringVersion >= 4 Then
            GetIntegerData(DataString, IPos, SepType, CvKvFromTable, ErrFlag)
        End If
        'read displacement rate settings
        If DataStringVersion >= 4 Then
            GetBooleanData(DataString, IPos, SepType, ApplyClosingRate, ErrFlag)
            GetBooleanData(DataString, IPos, SepType, ApplyOpeningRate, ErrFlag)
            ' The rate table is stored as a count followed by that many points of four values
            ' each: from percent, to percent, closing rate and opening rate.
            GetIntegerData(DataString, IPos, SepType, NumberOfRateDataPoints, ErrFlag)
            'each rate point is stored as four values in the data string, so it cannot hold more points than characters
            If NumberOfRateDataPoints < 0 Or NumberOfRateDataPoints > Len(DataString) Then NumberOfRateDataPoints = 0
            ' ReDim without Preserve discards the previous rate table. Arrays are used from index
            ' 1, so a count of 0 leaves only the unused slot 0.
            ReDim FromRatePercent(NumberOfRateDataPoints), ToRatePercent(NumberOfRateDataPoints), MaxUserOpeningRate(NumberOfRateDataPoints), MaxUserClosingRate(NumberOfRateDataPoints)
            For i = 1 To NumberOfRateDataPoints
                GetSingleData(DataString, IPos, SepType, FromRatePercent(i), ErrFlag)
                GetSingleData(DataString, IPos, SepType, ToRatePercent(i), ErrFlag)
                GetSingleData(DataString, IPos, SepType, MaxUserClosingRate(i), ErrFlag)
                GetSingleData(DataString, IPos, SepType, MaxUserOpeningRate(i), ErrFlag)
            Next i
        End If

        If DataStringVersion >= 4 Then
            GetIntegerData(DataString, IPos, SepType, OpenPctProfile, ErrFlag)
        End If

        ' The transient parameter index exists only from version 9 onward. It goes through an
        ' Integer copy so an enum-typed property can be passed to GetIntegerData.
        If DataStringVersion >= 9 Then
            'then read in the valve's transient parameter index if need be
            'need the extra hack in case the return value is an enumerated type
            TransSpcCond = TransientParameter_Cv
            GetIntegerData(DataString, IPos, SepType, TransSpcCond, ErrFlag)
            TransientParameter_Cv = TransSpcCond
        End If

        ' Loss type 0 or 7 with a zero full open loss is stored as -1. For example, LossType 0
        ' with FullOpenLoss 0 becomes -1, while LossType 0 with 3.5 stays 0.
        If LossType = 0 And FullOpenLoss = 0.0# Then
            LossType = -1     ' CVLOSS_NONE
        ElseIf LossType = 7 And FullOpenLoss = 0.0# Then
            LossType = -1     'CV_LINEOPQ_NONE
        End If

        ' This runs after the check above, so LossType 2 becomes 0 with zero loss and stays 0
        ' rather than -1. The parent junction, if any, is flagged Defined = False.
        If LossType = 2 Then  'CVLOSS_ZETA
            LossType = 0
            FullOpenLoss = 0.0#
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).Defined = False  'mark junction to be examined for fail link zeta change
        ElseIf LossType = -2 Then 'CVLOSS_TABLE = -2
            LossType = 0
            CvKvFromTable = 1  'CONTROLVALVE_KV_FROM_DATA_TABLE = 1
        End If

    End Sub

#End Region

#Region "Transient Property Set and Get Procedures"
    ''' <summary>
    ''' With TerminateObject True the table object at Index is released. Otherwise the table is
    ''' emptied and reset to one Y group, with X units from PreferredUnits(24) and Y units "None".
    ''' </summary>
    Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False)
        If TerminateObject Then
            mvarTransientData(Index) = Nothing
        Else
            With mvarTransientData(Index)
                .ClearAllXYData()
                .ResetNumYGroups(1)
                .XUnits = ComponentData.ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
                If .NumYGroups = 2 Then .YUnits(2) = "None"
            End With
        End If
    End Sub

    ''' <summary>
    ''' Appends one time and value point to the transient table at Index, and the return value of
    ''' AddXYData is discarded. In EXE_Mode errors, such as an Index with no table, are ignored.
    ''' </summary>
    Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)
        If EXE_Mode Then On Error Resume Next
        Dim RetVal As Integer
        With mvarTransientData(Index)
            RetVal = .AddXYData(Time, Trans, 1, -2, False)
        End With
    End Sub

    ''' <summary>
    ''' Maps the old ClosedType code onto AlwaysControl and the failure action fields, then marks it
    ''' converted by setting -2. Codes -1, 0 and 1 give AlwaysControl False and 2 gives True. A
    ''' ClosedType or ValveType outside the listed cases leaves the failure fields as they were, but
    ''' ClosedType still ends at -2.
    ''' </summary>
    Private Sub ChangeOldClosedTypeSetting()
        If ClosedType = -2 Then Exit Sub

        Select Case ClosedType
            Case -1, 0, 1
                AlwaysControl = False
            Case 2
                AlwaysControl = True
        End Select

        'SetDefault Failure actions
        Select Case ClosedType
            ' For example, ClosedType -1 with ValveType 2 gives explicit actions with inlet 1 and
            ' outlet 0, and UseDefaultFailureAction False.
            Case -1
                Select Case ValveType
                    Case 0, 1
                        UseDefaultFailureAction = False : FailureActionInlet = 1 : FailureActionOutlet = 1
                    Case 2
                        UseDefaultFailureAction = False : FailureActionInlet = 1 : FailureActionOutlet = 0
                    Case 3
                        UseDefaultFailureAction = True : FailureActionInlet = 0 : FailureActionOutlet = 0
                End Select
            Case 0
                Select Case ValveType
                    Case 0, 1
                        UseDefaultFailureAction = False : FailureActionInlet = 0 : FailureActionOutlet = 0
                    Case 2
                        UseDefaultFailureAction = True : FailureActionInlet = 0 : FailureActionOutlet = 0
                    Case 3
                        UseDefaultFailureAction = True : FailureActionInlet = 0 : FailureActionOutlet = 0
                End Select
            Case 1, 2
                Select Case ValveType
                    Case 0
                        UseDefaultFailureAction = True : FailureActionInlet = 0 : FailureActionOutlet = 1
                    Case 1
                        UseDefaultFailureAction = True : FailureActionInlet = 1 : FailureActionOutlet = 0
                    Case 2, 3
                        UseDefaultFailureAction = True : FailureActionInlet = 0 : FailureActionOutlet = 0
                End Select
        End Select
        ClosedType = -2    'old closed value which isn't used anymore
    End Sub

    ''' <summary>
    ''' When defaults are in use, ValveType 0, 1 and 2 get fixed inlet and outlet actions, and any
    ''' other type keeps the actions that were read. When defaults are not in use, a value of -1 on
    ''' either side is replaced by 0.
    ''' </summary>
    Private Sub SetDefaultFailureActions()
        If UseDefaultFailureAction = True Then
            Select Case ValveType
                Case 0
                    FailureActionInlet = 0
                    FailureActionOutlet = 1
                Case 1
                    FailureActionInlet = 1
                    FailureActionOutlet = 0
                Case 2
                    FailureActionInlet = 0
                    FailureActionOutlet = 0
            End Select
        Else
            If FailureActionInlet = -1 Then FailureActionInlet = 0 'make sure they don't have the missing parts value
            If FailureActionOutlet = -1 Then FailureActionOutlet = 0 'make sure they don't have the missing parts value
        End If
    End Sub
#End Region

#Region "Constraint Collection procedures"
    ''' <summary>
    ''' The constraint array is 1-based with slot 0 unused. An empty list still keeps an array of
    ''' bounds 0 to 1.
    ''' </summary>
    Public Sub ClearConstraints()
        mvarNumConstraints = 0
        ReDim mvarConstraintName(mvarNumConstraints + 1)
    End Sub

    ''' <summary>
    ''' A null or empty name is ignored. Any other name is trimmed and stored at the new count, so a
    ''' name of only spaces is kept as an empty string.
    ''' </summary>
    Public Sub AddConstraint(ByRef Name As String)
        'Name may be too long to be stored in data file (and may be blank)
        'Call PruneString "ConstraintName" property set will do this both interactively and from file
        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(Name) Then Exit Sub
        mvarNumConstraints = mvarNumConstraints + 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        mvarConstraintName(mvarNumConstraints) = Name.Trim
    End Sub

    ''' <summary>
    ''' Deletes by moving the last name into slot Index and shrinking the array, so the order is not
    ''' kept. For example, A, B, C with Index 1 becomes C, B. Index is expected to be between 1 and
    ''' the count.
    ''' </summary>
    Public Sub DeleteConstraint(ByRef Index As Integer)
        If EXE_Mode Then On Error Resume Next
        mvarConstraintName(Index) = mvarConstraintName(mvarNumConstraints)
        mvarNumConstraints = mvarNumConstraints - 1
        If mvarNumConstraints > 0 Then
            ReDim Preserve mvarConstraintName(mvarNumConstraints)
        Else
            ' When the last name is removed, the array goes back to the same 0 to 1 shape that
            ' ClearConstraints gives.
            ReDim mvarConstraintName(mvarNumConstraints + 1)
        End If
    End Sub


#End Region

#Region "JctTypeInterface Methods to Manage Instances"

    ''' <summary>
    ''' Returns the type name, the pipe limit and special condition 0 through the ByRef arguments,
    ''' and resets every valve field to its default. It creates new objects for the percent open set
    ''' and the three transient tables, so it must run before the parser or the transient routines
    ''' use them.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        'set name and other default values
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = 0

        ValveType = 0
        ControlType = ComponentData.ParameterData.PressureType
        Stagnation = 1
        ControlValue = 0.0#
        ControlUnits = "None"

        RemoteJct = 0
        RemoteJctInOut = 1
        CurveFitType = 1
        ' -2 marks ClosedType as already converted, so ChangeOldClosedTypeSetting leaves new
        ' valves alone.
        ClosedType = -2   'old UNKNOWN value since not used any more
        AlwaysControl = True
        AlwaysControl = ComponentData.ParameterData.ControlValveDefaultAlwaysControl
        UseDefaultFailureAction = True
        FailureActionInlet = 0
        FailureActionOutlet = 0
        ValveState = 0
        LossType = -1
        CvKvFromTable = 0 ' zero
        FullOpenLoss = 0.0#
        FullOpenXt = 0.0#
        IDUnits = "None"
        FD = 0.0#
        FL = 0.0#
        ID = 0.0#
        OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionNone   'initialize override function
        OverrideType = ComponentData.ParameterData.PressureType
        ' The override stagnation copies the Stagnation value set above, which is 1.
        OverrideStagnation = Stagnation
        OverrideValue = 0.0#
        OverrideUnits = "None"
        OverrideState = cvoverrideStateEnum.cvoverrideStateNormal

        ' The percent open set uses three Y groups, all with units "None".
        mvarOpenPctInfo = New RawDataSet          'initialize % open vs pct open
        With mvarOpenPctInfo
            .ResetNumYGroups(3)
            .XUnits = "None" : .YUnits(1) = "None" : .YUnits(2) = "None"
            .YUnits(3) = "None"
        End With

        mvarOptimizeFlag = 0
        CVListName = "None"                       'initialize link data
        LinkData = 0
        ClearConstraints()                        'initialize constraints
        JctCostDBDesc = "NA"

        ' Tables 0, 1 and 2 are the ones the parser reads into. Each starts empty with one Y
        ' group.
        For i = 0 To 2  'to initialize all possible data types
            mvarTransientData(i) = New RawDataSet  ' INITIALIZE NEW SETPOINT OBJECTS
            With mvarTransientData(i)
                .ResetNumYGroups(1)
                .XUnits = ComponentData.ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
                If .NumYGroups = 2 Then .YUnits(2) = "None"
            End With
        Next i
        For i = 0 To 1  'to initialize both setpoint parameters     'INITIALIZE EVENTS  
            mvarEventParameter(i) = -1
            mvarEventOperator(i) = -1
            mvarEventValueUnits(i) = "None"
            mvarEventFirstLocation(i) = -1
            mvarEventFirstObject(i) = -1
            mvarEventSecondLocation(i) = -1
            mvarEventSecondObject(i) = -1
        Next i

        PctDependentValues = 0  'initialize transient
        PctDependentValuesFailure = 0  'initialize transient
        TransientSpecialCondition = 0
        mvarRepeatTransient(0) = 0
        mvarRepeatTransient(1) = 0
        AbsoluteTime = 0

        JctHasPipeValues = False
        JctHasRestrictedArea = False
        JctHasConstraints = True
        JctHasEvents = True
        JctHasCostData = True
        JctSupportsSpecialCondition = True
        JctSupportsTransientData = True
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False
        JctDirectionalType = True
        NumTransientOutput = 0
        NumTransientDataTypes = 0        'there can be more than one transient data table per junction type
        ' The default rate table has one point, from 100 to 0 percent. Its closing and opening
        ' rates keep the array default of 0, and both rate flags are off.
        NumberofRateDataPoints = 1
        ReDim FromRatePercent(NumberofRateDataPoints)
        ReDim ToRatePercent(NumberofRateDataPoints)
        ReDim MaxUserClosingRate(NumberofRateDataPoints)
        ReDim MaxUserOpeningRate(NumberofRateDataPoints)
        FromRatePercent(1) = 100.0#
        ToRatePercent(1) = 0.0#
        ApplyClosingRate = False
        ApplyOpeningRate = False

    End Sub

    ''' <summary>
    ''' Empties the parameter list the same way ClearConstraints does, with a count of 0 and an
    ''' array of bounds 0 to 1.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()
        If EXE_Mode Then On Error Resume Next
        mvarNumMDParameters = 0
        ReDim mvarMDParameters(mvarNumMDParameters + 1)
    End Sub

#End Region

End Class
