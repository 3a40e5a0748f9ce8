' Builds the spray junction's scenario data string, and also sets its defaults, maps older
' parameter IDs to current ones, reorders per-pipe values and checks the junction's data for
' consistency. BuildJctTypeScenarioData walks a scenario string and its parent string in step, one
' field at a time. GetStringData advances both positions, and CompareDataString appends the chosen
' value to the result. Variable-length blocks go to CompareVariableDataString and the two raw data
' sets go to the scenario manager, so the order of reads must match the stored field layout
' exactly. The enum's IDs are what SetMDDefaults inserts after the caller's common block and what
' ConvertI4MDParam returns for older IDs.
Partial Friend Class Spray
    ''' <summary>
    ''' Parameter IDs 101 to 130 for the spray junction; SetMDDefaults stores nine of them, and
    ''' ConvertI4MDParam maps older numeric IDs onto them.
    ''' </summary>
    Private Enum jctspraylistItems
        jctspraySpecialCondition = 101
        jctspraySprayType = 102
        jctsprayLossType = 103
        jctsprayLossValue = 104
        jctsprayCurveParams = 105
        jctsprayLossConstants = 106
        jctsprayExitPressure = 107
        jctsprayExitTemperature = 108
        jctsprayFlowArea = 109
        jctsprayKFactors = 110
        jctspraySprinkler = 111
        jctsprayNumHoles = 112
        jctsprayPipeKFactors = 113
        jctsprayElevDelta = 114
        jctsprayOptFlag = 115
        jctsprayOptConstraint = 116
        jctsprayCostDBDesc = 117
        jctsprayFirstTransientData = 118
        jctspraySecondTransientData = 119
        jctsprayPctValues = 120
        jctsprayTransientSpecialCondition = 121
        jctsprayRepeatTransient = 122
        jctsprayAbsoluteTime = 123
        jctsprayFirstEvent = 124
        jctspraySecondEvent = 125
        jctsprayCdA = 126
        jctsprayRefDensity = 127
        jctspraylistFillDrainVentable = 128
        jctspraylistFillDrainCdA = 129
        jctspraylistFillDrainTemperature = 130
    End Enum
    Private mvarTransientData(1) As RawDataSet
    Private mvarRepeatTransient(1) As Integer
    Private mvarEventParameter(1) As Integer
    Private mvarEventOperator(1) As Integer
    Private mvarEventValue(1) As Single
    Private mvarEventValueUnits(1) As String
    Private mvarEventFirstLocation(1) As Integer
    Private mvarEventFirstObject(1) As Integer
    Private mvarEventSecondLocation(1) As Integer
    Private mvarEventSecondObject(1) As Integer
    Private mvarEventFirstObjectIndex(1) As Integer
    Private mvarEventSecondObjectIndex(1) As Integer
    Private mvarDataOrigin(40) As String
    Private mvarDataOriginDisplay(40) As String

    ''' <summary>
    ''' Returns the concatenated field text in reading order. IPos and ParentPos are ByRef cursors
    ''' that every read advances, so each block must consume exactly its own fields or every later
    ''' field is misread. For the Compare action, several blocks are skipped: the leading variable
    ''' block, fields 22 to 25, fields 28 to 48 and both raw data sets.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        Dim BuildString As String
        ' Only in EXE mode, a failing statement is skipped and building continues with the next
        ' one instead of raising.
        If EXE_Mode Then
            On Error Resume Next
        End If

        BuildString = ""
        ' With the default app number of -1, both data versions are forced to the current
        ' JctTypeVerNum. The version-0 special cases below therefore apply only when a caller
        ' passes an app number together with version 0.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If
        Dim ScenarioBase As String, ParentBase As String, ScenarioData As String, ParentData As String
        Dim Spaces As Integer, ParentSpaces As Integer, Unit As String, SpaceCount As Integer, PipeCount As Integer, StartingPoint As Integer, i As Integer, DataSource As datasourceEnum
        Dim SpecialCondition As Boolean, SaveCount As Integer, SlotNumber As Integer, Index As Integer, SaveFlag As Boolean, TempStr As String
        Dim NumMissingVentableData As Integer, CheckStatus As Boolean, Counter As Integer, PipeNum As Integer, Mds As Integer, j As Integer
        Dim Title As String, Temp As String, TempUnits As String, TempNumber As Double, StartValue As Double, EndValue As Double, SpaceAdj As Integer
        Dim NumMods As Integer, ModStart As Integer, ModEnd As Integer, PipeTag As Integer, DataTemp As String
        Dim UseParent As Boolean
        Dim ModID As Integer
        Dim ModEvents As Boolean

        If ActionType <> ScenarioActionTypes.Compare Then
            SlotNumber = 1601
            ' A negative scenario count whose magnitude equals the parent count takes the parent
            ' count: for example, -3 with 3 parent pipes gives 3, while -2 with 3 parent pipes
            ' stays -2.
            If NumScenarioPipes < 0 And Math.Abs(NumScenarioPipes) = NumParentPipes Then
                PipeCount = NumParentPipes
            Else
                PipeCount = NumScenarioPipes
            End If
            ' The two calls differ only in the fourth argument, 2 for version-0 data from that
            ' application and 3 otherwise.
            If ScenarioAppNum = ApplicationIDEnum.RENVEVIAModule And ScenarioDataVer = 0 Then
                CommonStrings.CompareVariableDataString(ActionType, 1, SlotNumber, 2, BuildString, PipeCount, IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, 0, False, -999)
            Else
                CommonStrings.CompareVariableDataString(ActionType, 1, SlotNumber, 3, BuildString, PipeCount, IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, 0, False, -999)
            End If
        End If

        'Loop to read all fixed data through end of connection data until variable length data
        'at beginning of second line
        SaveFlag = False 'used to indicate that number of pipes has changed from scenario to parent
        ' Fields 2 to 9 are read pairwise from both strings, and field 10 is a counter.
        ' SpaceCount, StartingPoint and SaveCount from the counter step are what size the variable
        ' block read after the loop.
        For i = 2 To 10
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, Spaces, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentSpaces, True)
            If i = 10 Then
                SetCounterFieldInfo(ActionType, 1, SpaceCount, IPos, ScenarioString, StartingPoint, ParentPos, ParentString, SepType, _
                    ScenarioData, ParentData, Spaces, SaveCount, 0)
                ' Field 4 is always read before field 10 in this loop, so the flag is already
                ' settled when the counter is forced to "0".
                If SaveFlag Then Spaces = 0 : ScenarioData = "0"
            Else
                Select Case i
                    Case 4
                        If ScenarioData <> vbNullString Then
                            ' Version-0 data from RENVEVIAModule with a non-integer field 4 is
                            ' given "1". Any other non-integer value sets SaveFlag, and that
                            ' forces the counter field 10 to "0".
                            If CInteger(ScenarioData, False) = ReturnCode.Failure Then
                                If ScenarioAppNum = ApplicationIDEnum.RENVEVIAModule And ScenarioDataVer = 0 Then
                                    ScenarioData = ToSTR(1)
                                Else
                                    SaveFlag = True
                                End If
                            End If
                        Else
                            ' When the scenario field is empty, only the parent value is tested,
                            ' and a non-integer parent value also sets the flag.
                            If ParentData <> vbNullString Then
                                If CInteger(ParentData, False) = ReturnCode.Failure Then SaveFlag = True
                            End If
                        End If
                    Case Else
                        ' Ordinary fields pass a SaveCount of 0 to CompareDataString; only the
                        ' counter field passes the value set by SetCounterFieldInfo.
                        SaveCount = 0
                End Select
            End If
            CompareDataString(ActionType, BuildString, ScenarioData, ParentData, DataSource, JctTypeDataSource, Spaces, ParentSpaces, SaveCount)
            ' The data origin is recorded only when saving and only when the value came from the
            ' scenario rather than the parent.
            If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(i, ScenarioName)
        Next i

        'Loop to read all data until variable data line at end of of first line
        SlotNumber = 1611
        ' Reads the variable-length block sized by the field-10 counter. It receives the field-4
        ' SaveFlag before the flag is cleared for reuse below.
        CompareVariableDataString(ActionType, 1, SlotNumber, 1, BuildString, SpaceCount, IPos, ScenarioString, StartingPoint, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, SaveCount, SaveFlag, -999)
        i = 12
        ' Reused for field 16, which controls fields 17 and 18 in the same way that field 4
        ' controls field 10.
        SaveFlag = False 'used to indicate that number of pipes has changed from scenario to parent
        Do
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, Spaces, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentSpaces, True)
            ' Same rule as field 4: a non-integer field 16 becomes "1" for version-0 data from
            ' that application, and any other non-integer value sets SaveFlag.
            If i = 16 Then
                If ScenarioData <> vbNullString Then
                    If CInteger(ScenarioData, False) = ReturnCode.Failure Then
                        If ScenarioAppNum = ApplicationIDEnum.RENVEVIAModule And ScenarioDataVer = 0 Then
                            ScenarioData = ToSTR(1)
                        Else
                            SaveFlag = True
                        End If
                    End If
                Else
                    If ParentData <> vbNullString Then
                        If CInteger(ParentData, False) = ReturnCode.Failure Then SaveFlag = True
                    End If
                End If
            Else
                ' Once the flag is set, a non-empty field 17 is written as "0" and a non-empty
                ' field 18 as "None", both with zero spaces. For example, "abc" in field 16 turns
                ' field 17 "4" into "0" and field 18 into "None".
                If (i = 17) And (SaveFlag = True) And (ScenarioData <> vbNullString) Then
                    Spaces = 0 : ScenarioData = "0"
                Else
                    If (i = 18) And (SaveFlag = True) And (ScenarioData <> vbNullString) Then
                        Spaces = 0 : ScenarioData = "None"
                    End If
                End If
            End If

            CompareDataString(ActionType, BuildString, ScenarioData, ParentData, DataSource, JctTypeDataSource, Spaces, ParentSpaces, 0)
            If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(i, ScenarioName)
            ' The counter is advanced by hand and tested after the body, so the loop reads exactly
            ' ten fields, 12 through 21.
            i = i + 1
        Loop While i <= 21
        If ActionType <> ScenarioActionTypes.Compare Then
            For i = 22 To 23
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, Spaces, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentSpaces, True)
                ' Field 23 is a second counter; its SpaceCount, StartingPoint and SaveCount size
                ' the variable block read right after this loop.
                If i = 23 Then
                    SetCounterFieldInfo(ActionType, 1, SpaceCount, IPos, ScenarioString, StartingPoint, ParentPos, ParentString, SepType, _
                        ScenarioData, ParentData, Spaces, SaveCount, 0)
                Else
                    SaveCount = 0
                End If
                CompareDataString(ActionType, BuildString, ScenarioData, ParentData, DataSource, JctTypeDataSource, Spaces, ParentSpaces, SaveCount)
                If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(i, ScenarioName)
            Next i
            'Loop to read variable data for verification data at end of second line
            SlotNumber = 1624
            CompareVariableDataString(ActionType, 1, SlotNumber, 1, BuildString, SpaceCount, IPos, ScenarioString, StartingPoint, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, SaveCount, False, -999)
            ' A one-pass loop, kept in the same shape as the other field reads, for field 25.
            For i = 25 To 25
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, Spaces, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentSpaces, True)
                CompareDataString(ActionType, BuildString, ScenarioData, ParentData, DataSource, JctTypeDataSource, Spaces, ParentSpaces, 0)
                If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(i, ScenarioName)
            Next i
        End If

        'Read transient data
        For i = 26 To 27
            ' Fields 26 and 27 are read for every action, including Compare.
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, Spaces, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentSpaces, True)
            CompareDataString(ActionType, BuildString, ScenarioData, ParentData, DataSource, JctTypeDataSource, Spaces, ParentSpaces, 0)
            If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(i, ScenarioName)
        Next i
        'Loop to read fixed data at end of steady and transient definitions
        If ActionType <> ScenarioActionTypes.Compare Then
            ' Fields 28 to 48 are read only when not comparing, so in Compare mode the cursors
            ' move straight from field 27 to the event fields.
            For i = 28 To 48
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, Spaces, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentSpaces, True)
                CompareDataString(ActionType, BuildString, ScenarioData, ParentData, DataSource, JctTypeDataSource, Spaces, ParentSpaces, 0)
                If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(i, ScenarioName)
            Next i
        End If

        If ActionType <> ScenarioActionTypes.Compare Then
            ' The two transient raw data sets take slots 49 and 50.
            SlotNumber = 49
            ' The scenario manager reads its own portion of both strings through the shared
            ' cursors and sets DataSource, so the origin test after it reflects this raw data set.
            ScenarioData = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, _
                ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
            BuildString = BuildString & ScenarioData : If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(SlotNumber, ScenarioName)
        End If

        If ActionType <> ScenarioActionTypes.Compare Then
            SlotNumber = 50
            ScenarioData = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, _
                ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
            BuildString = BuildString & ScenarioData : If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(SlotNumber, ScenarioName)
        End If
        'Loop to read fixed data at end of event data
        For i = 51 To 53
            ' Fields 51 to 53, and then 54 to 58, are read for every action type, after the raw
            ' data sets when those are present.
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, Spaces, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentSpaces, True)
            CompareDataString(ActionType, BuildString, ScenarioData, ParentData, DataSource, JctTypeDataSource, Spaces, ParentSpaces, 0)
            If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(i, ScenarioName)
        Next i
        'Loop to read fixed data at end of fill & drain data
        For i = 54 To 58
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, Spaces, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentSpaces, True)
            CompareDataString(ActionType, BuildString, ScenarioData, ParentData, DataSource, JctTypeDataSource, Spaces, ParentSpaces, 0)
            If ActionType = ScenarioActionTypes.Save And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(i, ScenarioName)
        Next i

        ' On failure in EXE mode, this holds whatever was appended before the failing step.
        Return BuildString
    End Function

    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then
            On Error Resume Next
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sets the type name, a limit of 4 pipes and an empty parameter list. Version 9 becomes the
    ''' data version that BuildJctTypeScenarioData uses when no app number is given.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ' Set initial values
        JctTypeName = ComponentData.JunctionTypeText(JunctionElementTypes.eJctSpray)
        mvarMaxNumPipes = 4
        mvarNumMDParameters = 0
        JctTypeVerNum = 9
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Builds the parameter list as NumBefore common entries, then the nine spray IDs, then
    ''' NumAfter common entries taken from the rest of CommonArray. For example, NumBefore 3 and
    ''' NumAfter 2 give 14 entries: spray IDs at 4 to 12 and CommonArray(4) and (5) at 13 and 14.
    ''' Index 0 is never filled because the loops start at 1.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim NewI4Fields As Integer = 9
        Dim i As Integer

        mvarNumMDParameters = NumBefore + NewI4Fields + NumAfter
        ReDim mvarMDParameters(mvarNumMDParameters)
        For i = 1 To NumBefore
            mvarMDParameters(i) = CommonArray(i)
        Next i
        mvarMDParameters(NumBefore + 1) = jctspraylistItems.jctspraySprayType
        mvarMDParameters(NumBefore + 2) = jctspraylistItems.jctsprayFlowArea
        mvarMDParameters(NumBefore + 3) = jctspraylistItems.jctsprayExitPressure
        mvarMDParameters(NumBefore + 4) = jctspraylistItems.jctsprayLossType
        mvarMDParameters(NumBefore + 5) = jctspraylistItems.jctsprayLossValue
        mvarMDParameters(NumBefore + 6) = jctspraylistItems.jctsprayCurveParams
        mvarMDParameters(NumBefore + 7) = jctspraylistItems.jctsprayLossConstants
        mvarMDParameters(NumBefore + 8) = jctspraylistItems.jctsprayNumHoles
        mvarMDParameters(NumBefore + 9) = jctspraylistItems.jctsprayPipeKFactors

        For i = 1 To NumAfter
            mvarMDParameters(NumBefore + NewI4Fields + i) = CommonArray(NumBefore + i)
        Next i
    End Sub
    ''' <summary>
    ''' Shifts older IDs to the current numbering: 108 becomes 109, 109 to 111 move up by 2, and 112
    ''' to 119 move up by 6; any other value is returned unchanged. The mapping must be applied only
    ''' once, because an ID that has already been converted shifts again, for example 109 becomes
    ''' 111.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        Select Case OldI4Param
            Case 108
                Return jctspraylistItems.jctsprayFlowArea
            Case 109
                Return jctspraylistItems.jctspraySprinkler              'renumber due to new parameters
            Case 110
                Return jctspraylistItems.jctsprayNumHoles               'renumber due to new parameters
            Case 111
                Return jctspraylistItems.jctsprayPipeKFactors           'renumber due to new parameters
            Case 112
                Return jctspraylistItems.jctsprayFirstTransientData     'renumber due to new parameters
            Case 113
                Return jctspraylistItems.jctspraySecondTransientData    'renumber due to new parameters
            Case 114
                Return jctspraylistItems.jctsprayPctValues              'renumber due to new parameters
            Case 115
                Return jctspraylistItems.jctsprayTransientSpecialCondition  'renumber due to new parameters
            Case 116
                Return jctspraylistItems.jctsprayRepeatTransient        'renumber due to new parameters
            Case 117
                Return jctspraylistItems.jctsprayAbsoluteTime           'renumber due to new parameters
            Case 118
                Return jctspraylistItems.jctsprayFirstEvent             'renumber due to new parameters
            Case 119
                Return jctspraylistItems.jctspraySecondEvent            'renumber due to new parameters
            Case Else
                Return OldI4Param
        End Select
    End Function

    Private Sub Class_Terminate_Renamed()
        ' Drops the reference to the store when the object is torn down.
        mvarMDStore = Nothing
    End Sub
    ''' <summary>
    ''' Moves each pipe's K-in, K-out and elevation delta from its old slot to the slot of the
    ''' matching pipe number in the parent junction's pipe list. For example, old tags 5, 7, 9
    ''' against a parent list of 7, 9, 5 send slot 1 to 3, slot 2 to 1 and slot 3 to 2.
    ''' </summary>
    Public Sub ReorderPipeValues(ByRef OrigPipeTags() As Integer, ByVal NumOldPipes As Integer)
        Dim j As Integer, i As Integer
        Dim OrigK_In() As Single, OrigK_Out() As Single, OrigElevD() As Single
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Reordering is possible only with a parent junction whose pipe count still equals the old
        ' count.
        If ParentJctIndex <= 0 Then Exit Sub            'Skip if no link to existing junction
        If NumOldPipes <> JctObj(ParentJctIndex).NumberOfPipes Then Exit Sub

        ' Copies are taken first so that later moves read original values rather than values
        ' already overwritten.
        ReDim OrigK_In(NumOldPipes)                    'save original data
        ReDim OrigK_Out(NumOldPipes)
        ReDim OrigElevD(NumOldPipes)
        For i = 1 To NumOldPipes
            OrigK_In(i) = mvarK_In(i)
            OrigK_Out(i) = mvarK_Out(i)
            OrigElevD(i) = mvarElevationDelta(i)
        Next i
        For i = 1 To NumOldPipes
            For j = 1 To NumOldPipes
                If JctObj(ParentJctIndex).PipeNumber(j) = OrigPipeTags(i) Then Exit For
            Next j
            ' When no parent pipe matches the tag, j ends at NumOldPipes + 1 and nothing is
            ' written. When j equals i, the values already sit in place.
            If j <> i And j <= NumOldPipes Then
                mvarK_In(j) = OrigK_In(i)                    'assign K-in, K-out, elevation delta values by pipe number order in object pipe list
                mvarK_Out(j) = OrigK_Out(i)
                mvarElevationDelta(j) = OrigElevD(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Built on first access and cached. The No Inflow option is added unless the current
    ''' application ID is one of the two excluded IDs, and that check runs only once.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions() As Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NONE, "None")
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_CLOSED, "Closed")
                If GetAppNumber("") <> ApplicationIDEnum.EpanetModule AndAlso GetAppNumber("") <> ApplicationIDEnum.SewerCADModule Then
                    mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NO_INFLOW, "No Inflow")
                End If
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property
    ''' <summary>
    ''' Returns True unless a check fails, and appends bullet-style messages to ErrorList. An
    ''' exception in any step ends the call with the default False.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As CodeBase.JunctionCommon, ByRef ErrorList As String) As Boolean
        Dim ip As Integer
        Dim TransientErrors As String
        Dim IsConsistent As Boolean = True
        Try
            If Parent.TransientDataExists Then
                ' A transient mismatch counts only when the system curve is not fixed-flow. The
                ' first two characters of the transient error text are dropped before it is
                ' appended.
                If Not Me.SteadyTransientConsistent(Parent, TransientErrors, True) AndAlso Parent.SystemCurveIsFixedFlow = False Then
                    IsConsistent = False
                    TransientErrors = TransientErrors.Substring(2)
                    ErrorList = ErrorList & TransientErrors
                End If
            End If

            ' The check is skipped when the flow area is zero or negative, when it has no units,
            ' or when there are no connected pipes.
            If FlowArea > 0 Then
                If UnitsExist(FlowAreaUnits) Then
                    If Parent.NumberOfPipes > 0 Then
                        ' The discharge area is converted to square feet and compared with each
                        ' pipe's reduced area, and pipes with zero area are ignored. For example,
                        ' 0.5 ft² against a 0.4 ft² pipe fails, and only one message is added even
                        ' if several pipes fail.
                        Dim NumSprayAreasFeetSquared As Double = FlowArea * Convert_To_Feet_Squared(FlowAreaUnits)
                        For ip = 1 To Parent.NumberOfPipes
                            If PipeObj(Parent.PipeIndex(ip)).Area(diaChangeEnum.diaSolverReduced) > 0 Then
                                If NumSprayAreasFeetSquared >= PipeObj(Parent.PipeIndex(ip)).Area(diaChangeEnum.diaSolverReduced) Then
                                    IsConsistent = False
                                    ErrorList = ErrorList & Chr(149) & " Discharge area must be less than flow area of connected pipes." & vbNewLine
                                    Exit For
                                End If
                            End If
                        Next ip
                    End If
                End If
            End If

            ' Every line in ErrorList, including lines the caller passed in, becomes a property
            ' definition with status 0 and its first two characters removed. Count minus 2 leaves
            ' out the empty piece after the trailing newline: "•a"+newline+"•b"+newline splits
            ' into three tokens, and only the first two are stored.
            If ErrorList.Length > 0 Then
                Dim tokens = ErrorList.Split(New String() {vbNewLine}, StringSplitOptions.None)
                Dim numReady = tokens.Count - 2
                For index = 0 To numReady
                    mvarNumPropDefs += 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    mvarPropDefString(mvarNumPropDefs) = Mid(tokens(index), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If

            CheckDataConsistency = IsConsistent
        Catch ex As Exception
        End Try
    End Function
End Class
