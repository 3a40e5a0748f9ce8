Option Strict Off
Option Explicit On

Partial Friend Class ReliefValve

    '====
    '  this section added for transient version



    Private mvarTransientData(1) As RawDataSet

    Public ValveTypeSupportsOpenPct As Boolean = False

    '22------------

    Dim mvarRepeatTransient(1) As Integer

    Private mvarDataOrigin(24) As String
    Private mvarDataOriginDisplay(24) As String


    ''' <summary>
    ''' Walks the junction data fields in slot order 1 to 72, reading one field from ScenarioString
    ''' and one from ParentString per slot and appending the compared result to the returned string.
    ''' The read order must match the stored field layout, because IPos and ParentPos only move
    ''' forward.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As GlobalDeclarations.datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String

        'vA.7.2a distinguished transient exe mode from development transient
        If EXE_Mode Then On Error Resume Next 'vA.7.2a

        Dim TempString As String = ""
        ' A negative ScenarioAppNum means no explicit data versions were passed, so both scenario
        ' and parent are treated as the current junction type version.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        Dim ScenarioData As String
        Dim ParentData As String
        Dim ScStrPos As Integer
        Dim PaStrPos As Integer
        Dim ScStrCountPos As Integer
        Dim PaStrCountPos As Integer
        Dim ScStrCountVal As Integer
        Dim PaStrCountVal As Integer
        Dim CurDataSource As GlobalDeclarations.datasourceEnum
        Dim DataCount As Integer
        'vA.4.5 - added data to allow for scenario min/max variable data count
        Dim CurNumParentPipes As Integer
        Dim CurNumScenarioPipes As Integer
        Dim CheckVariableData As Boolean
        Dim CtrVal As Integer
        Dim I As Integer


        ' The flag set by field 3 forces the count field at slot 9 to a zero count, so no repeated
        ' data is expected for it.
        CheckVariableData = False
        For I = 1 To 9

            GetStringData(ScenarioString, IPos, SepType, _
                ScenarioData, ScStrCountPos, True)
            GetStringData(ParentString, ParentPos, SepType, _
                ParentData, PaStrCountPos, True)


            ' Slot 9 is the count field for the variable data read by CompareVariableDataString
            ' after this loop, so it goes through SetCounterFieldInfo instead of a plain compare.
            If I = 9 Then
                'get the NumPipes and manage the count variable strings
                SetCounterFieldInfo(ActionType, 1, ScStrCountVal, _
                    IPos, ScenarioString, PaStrCountVal, ParentPos, _
                    ParentString, SepType, ScenarioData, ParentData, _
                    ScStrCountPos, DataCount)
                ' Field 3 was zero, so the scenario count is written as "0" with no count
                ' position, whatever count was read.
                If CheckVariableData = True Then
                    ScStrCountPos = 0
                    ScenarioData = "0"
                End If
            Else
                ' The scenario value decides when present; the parent value is used only when the
                ' scenario field is empty. A zero in either one marks the variable data as absent.
                If I = 3 Then
                    If Not String.IsNullOrEmpty(ScenarioData) Then
                        If CInteger(ScenarioData) = 0 Then
                            CheckVariableData = True
                        End If
                    Else
                        If Not String.IsNullOrEmpty(ParentData) Then
                            If CInteger(ParentData) = 0 Then
                                CheckVariableData = True
                            End If
                        End If
                    End If
                Else
                    ' Slots without a count field pass a zero data count to the compare.
                    DataCount = 0
                End If
            End If

            Call CompareDataString(ActionType, TempString, _
                ScenarioData, ParentData, CurDataSource, _
                JctTypeDataSource, _
                ScStrCountPos, PaStrCountPos, DataCount)

            ' Origin is recorded only for action type 4, and only when the compare chose the
            ' scenario value.
            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(I, ScenarioName)
                End If
            End If
        Next I

        ' 2110 is passed as the counter value for the first variable data block.
        CtrVal = 2110
        Call CompareVariableDataString(ActionType, 1, CtrVal, 1, TempString, _
            ScStrCountVal, IPos, ScenarioString, PaStrCountVal, _
            ParentPos, ParentString, SepType, JctTypeDataSource, _
            ScenarioName, DataCount, CheckVariableData)

        ' The flag is reset so that the pipe group tests only its own field 12.
        CheckVariableData = False
        '-------------------- BEGIN PIPE GROUP -----------
        For I = 11 To 22
            GetStringData(ScenarioString, IPos, SepType, _
                ScenarioData, ScStrCountPos, True)
            GetStringData(ParentString, ParentPos, SepType, _
                ParentData, PaStrCountPos, True)

            ' Field 12 decides whether the pipe exists, using the same scenario-then-parent rule
            ' as field 3. A zero clears the pipe's type, class, type name and connection at slots
            ' 13 to 16.
            If I = 12 Then
                If Not String.IsNullOrEmpty(ScenarioData) Then
                    'check for pipe
                    If CInteger(ScenarioData) = 0 Then
                        CheckVariableData = True
                    End If
                Else
                    If Not String.IsNullOrEmpty(ParentData) Then
                        If CInteger(ParentData) = 0 Then
                            CheckVariableData = True
                        End If
                    End If
                End If
            Else
                'v7.4 - corrected default stringcounter value of 2
                'the number of repeated data is zero because this is a DEFAULT value!!
                If I = 13 And CheckVariableData = True And Not String.IsNullOrEmpty(ScenarioData) Then
                    'Pipe 1 VALVETYPE
                    ScStrCountPos = 0
                    ' Fields 13 to 16 are replaced only when the scenario field is non-empty, so
                    ' an empty field stays empty and still inherits from the parent.
                    ScenarioData = "0"
                ElseIf I = 14 And CheckVariableData = True And Not String.IsNullOrEmpty(ScenarioData) Then
                    'Pipe 1 CLASS
                    ScStrCountPos = 0
                    ScenarioData = "None"
                ElseIf I = 15 And CheckVariableData = True And Not String.IsNullOrEmpty(ScenarioData) Then
                    'Pipe 1 PIPETYPENAME
                    ScStrCountPos = 0
                    ScenarioData = "0"
                ElseIf I = 16 And CheckVariableData = True And Not String.IsNullOrEmpty(ScenarioData) Then
                    'Pipe 1 Connection
                    ScStrCountPos = 0
                    ScenarioData = "None"
                End If
            End If
            'check for the Pipe changing from a pipe to none
            Call CompareDataString(ActionType, TempString, _
                ScenarioData, ParentData, CurDataSource, _
                JctTypeDataSource, _
                ScStrCountPos, PaStrCountPos, 0)


            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(I, ScenarioName)
                End If
            End If
        Next

        '--------------------- END PIPE GROUP ------------------------

        CtrVal = 23
        ' Slot 23 is a whole raw data block that the scenario manager reads and compares,
        ' advancing IPos and ParentPos past it.
        ScenarioData = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, _
            IPos, ScenarioString, ParentPos, _
            ParentString, SepType, CurDataSource, _
            JctTypeDataSource, ScenarioName)
        TempString = TempString & ScenarioData
        If ActionType = 4 Then
            If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                SetDataOrigin(CtrVal, ScenarioName)
            End If
        End If


        ' Action type 3 skips slots 24 to 27, 32 to 35, 48 to 50 and 55 to 60. The fields that
        ' remain must still be read in the same relative order.
        If Not ActionType = 3 Then
            '----------------- BEGIN EPSAD GROUP ----------------
            For I = 24 To 25
                GetStringData(ScenarioString, IPos, SepType, _
                    ScenarioData, ScStrCountPos, True)
                GetStringData(ParentString, ParentPos, SepType, _
                    ParentData, PaStrCountPos, True)

                ' Slot 25 holds the count for the block that CompareVariableDataString reads next
                ' with counter value 2126.
                If I = 25 Then
                    'only the first field of the pipe group has a count value
                    SetCounterFieldInfo(ActionType, 1, ScStrCountVal, _
                        IPos, ScenarioString, PaStrCountVal, ParentPos, _
                        ParentString, SepType, ScenarioData, ParentData, _
                        ScStrCountPos, DataCount)
                Else
                    DataCount = 0
                End If

                Call CompareDataString(ActionType, TempString, _
                    ScenarioData, ParentData, CurDataSource, _
                    JctTypeDataSource, _
                    ScStrCountPos, PaStrCountPos, DataCount)

                If ActionType = 4 Then
                    If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                        SetDataOrigin(I, ScenarioName)
                    End If
                End If
            Next I
            '-------------------- END EPSAD GROUP ---------------

            CtrVal = 2126
            Call CompareVariableDataString(ActionType, 1, CtrVal, _
                1, TempString, _
                ScStrCountVal, IPos, ScenarioString, _
                PaStrCountVal, ParentPos, ParentString, SepType, _
                JctTypeDataSource, ScenarioName, DataCount, False)

            For I = 27 To 27
                GetStringData(ScenarioString, IPos, SepType, _
                    ScenarioData, ScStrCountPos, True)
                GetStringData(ParentString, ParentPos, SepType, _
                    ParentData, PaStrCountPos, True)
                'comp method manages the count arguments IDENTICALLY
                'and will do some processing according to the action type
                Call CompareDataString(ActionType, TempString, _
                    ScenarioData, ParentData, CurDataSource, _
                    JctTypeDataSource, _
                    ScStrCountPos, PaStrCountPos, 0)

                If ActionType = 4 Then
                    If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                        SetDataOrigin(I, ScenarioName)
                    End If
                End If
            Next I
        End If

        For I = 28 To 31
            GetStringData(ScenarioString, IPos, SepType, _
                ScenarioData, ScStrCountPos, True)
            GetStringData(ParentString, ParentPos, SepType, _
                ParentData, PaStrCountPos, True)
            'comp method manages the count arguments IDENTICALLY
            'and will do some processing according to the action type
            Call CompareDataString(ActionType, TempString, _
                ScenarioData, ParentData, CurDataSource, _
                JctTypeDataSource, _
                ScStrCountPos, PaStrCountPos, 0)

            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(I, ScenarioName)
                End If
            End If
        Next I

        ' Slots 34 and 35 are raw data blocks, like slot 23, and are handled by the scenario
        ' manager.
        If Not ActionType = 3 Then
            '-------------------- added to fix sub-logic data bug 3/2/2004
            For I = 32 To 33
                GetStringData(ScenarioString, IPos, SepType, _
                    ScenarioData, ScStrCountPos, True)
                GetStringData(ParentString, ParentPos, SepType, _
                    ParentData, PaStrCountPos, True)
                'comp method manages the count arguments IDENTICALLY
                'and will do some processing according to the action type
                Call CompareDataString(ActionType, TempString, _
                    ScenarioData, ParentData, CurDataSource, _
                    JctTypeDataSource, _
                    ScStrCountPos, PaStrCountPos, 0)

                If ActionType = 4 Then
                    If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                        SetDataOrigin(I, ScenarioName)
                    End If
                End If
            Next I
            CtrVal = 34
            ScenarioData = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, _
                IPos, ScenarioString, ParentPos, _
                ParentString, SepType, CurDataSource, _
                JctTypeDataSource, ScenarioName)
            TempString = TempString & ScenarioData
            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(CtrVal, ScenarioName)
                End If
            End If
            CtrVal = 35
            ScenarioData = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, _
                IPos, ScenarioString, ParentPos, _
                ParentString, SepType, CurDataSource, _
                JctTypeDataSource, ScenarioName)
            TempString = TempString & ScenarioData
            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(CtrVal, ScenarioName)
                End If
            End If
        End If

        '--------------------------------------------------

        For I = 36 To 38
            GetStringData(ScenarioString, IPos, SepType, _
                ScenarioData, ScStrCountPos, True)
            GetStringData(ParentString, ParentPos, SepType, _
                ParentData, PaStrCountPos, True)
            'comp method manages the count arguments IDENTICALLY
            'and will do some processing according to the action type
            Call CompareDataString(ActionType, TempString, _
                ScenarioData, ParentData, CurDataSource, _
                JctTypeDataSource, _
                ScStrCountPos, PaStrCountPos, 0)

            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(I, ScenarioName)
                End If
            End If
        Next I

        For I = 39 To 47
            GetStringData(ScenarioString, IPos, SepType, _
                ScenarioData, ScStrCountPos, True)
            GetStringData(ParentString, ParentPos, SepType, _
                ParentData, PaStrCountPos, True)
            'comp method manages the count arguments IDENTICALLY
            'and will do some processing according to the action type
            Call CompareDataString(ActionType, TempString, _
                ScenarioData, ParentData, CurDataSource, _
                JctTypeDataSource, _
                ScStrCountPos, PaStrCountPos, 0)

            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(I, ScenarioName)
                End If
            End If
        Next I

        If Not ActionType = 3 Then
            For I = 48 To 50
                GetStringData(ScenarioString, IPos, SepType, _
                    ScenarioData, ScStrCountPos, True)
                GetStringData(ParentString, ParentPos, SepType, _
                    ParentData, PaStrCountPos, True)
                Call CompareDataString(ActionType, TempString, _
                    ScenarioData, ParentData, CurDataSource, _
                    JctTypeDataSource, _
                    ScStrCountPos, PaStrCountPos, 0)

                If ActionType = 4 Then
                    If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                        SetDataOrigin(I, ScenarioName)
                    End If
                End If
            Next I
        End If

        For I = 51 To 53
            GetStringData(ScenarioString, IPos, SepType, _
                ScenarioData, ScStrCountPos, True)
            GetStringData(ParentString, ParentPos, SepType, _
                ParentData, PaStrCountPos, True)
            ' Slot 53 is the count field for the four-field variable block read after this loop.
            ' That is why SetCounterFieldInfo is passed 4 here instead of 1.
            If I = 53 Then
                'only the first field of the pipe group has a count value
                SetCounterFieldInfo(ActionType, 4, ScStrCountVal, _
                    IPos, ScenarioString, PaStrCountVal, ParentPos, _
                    ParentString, SepType, ScenarioData, ParentData, _
                    ScStrCountPos, DataCount)
            Else
                DataCount = 0
            End If
            'comp method manages the count arguments IDENTICALLY
            'and will do some processing according to the action type
            Call CompareDataString(ActionType, TempString, _
                ScenarioData, ParentData, CurDataSource, _
                JctTypeDataSource, _
                ScStrCountPos, PaStrCountPos, DataCount)

            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(I, ScenarioName)
                End If
            End If
        Next I

        'Following get the Pipe Class data
        'PIPESTRUCSCHEDULE
        'PIPESTRUCROUGHNESS
        CtrVal = 2154
        Call CompareVariableDataString(ActionType, 1, CtrVal, 4, TempString, _
                ScStrCountVal, IPos, ScenarioString, PaStrCountVal, _
                ParentPos, ParentString, SepType, JctTypeDataSource, _
                ScenarioName, DataCount, False)

        If Not ActionType = 3 Then
            For I = 55 To 60
                GetStringData(ScenarioString, IPos, SepType, _
                    ScenarioData, ScStrCountPos, True)
                GetStringData(ParentString, ParentPos, SepType, _
                    ParentData, PaStrCountPos, True)

                'comp method manages the count arguments IDENTICALLY
                'and will do some processing according to the action type
                Call CompareDataString(ActionType, TempString, _
                    ScenarioData, ParentData, CurDataSource, _
                    JctTypeDataSource, _
                    ScStrCountPos, PaStrCountPos, 0)


                If ActionType = 4 Then
                    If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                        SetDataOrigin(I, ScenarioName)
                    End If
                End If
            Next I
        End If

        'there is no repeated senstring data for this object
        'just get and compare
        For I = 61 To 64
            GetStringData(ScenarioString, IPos, SepType, _
                ScenarioData, ScStrCountPos, True)
            GetStringData(ParentString, ParentPos, SepType, _
                ParentData, PaStrCountPos, True)
            'comp method manages the count arguments IDENTICALLY
            'and will do some processing according to the action type
            Call CompareDataString(ActionType, TempString, _
                ScenarioData, ParentData, CurDataSource, _
                JctTypeDataSource, _
                ScStrCountPos, PaStrCountPos, 0)

            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(I, ScenarioName)
                End If
            End If
        Next I

        ' Slot 65 is another raw data block and is appended whole.
        CtrVal = 65


        ScenarioData = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, _
            IPos, ScenarioString, ParentPos, _
            ParentString, SepType, CurDataSource, _
            JctTypeDataSource, ScenarioName)
        TempString = TempString & ScenarioData
        If ActionType = 4 Then
            If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                SetDataOrigin(CtrVal, ScenarioName)
            End If
        End If

        'removed repeated transient data

        '-------------
        For I = 66 To 67
            GetStringData(ScenarioString, IPos, SepType, _
                ScenarioData, ScStrCountPos, True)
            GetStringData(ParentString, ParentPos, SepType, _
                ParentData, PaStrCountPos, True)

            Call CompareDataString(ActionType, TempString, _
                ScenarioData, ParentData, CurDataSource, _
                JctTypeDataSource, _
                ScStrCountPos, PaStrCountPos, 0)

            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(I, ScenarioName)
                End If
            End If
        Next I

        For I = 68 To 72
            GetStringData(ScenarioString, IPos, SepType, _
                ScenarioData, ScStrCountPos, True)
            GetStringData(ParentString, ParentPos, SepType, _
                ParentData, PaStrCountPos, True)

            Call CompareDataString(ActionType, TempString, _
                ScenarioData, ParentData, CurDataSource, _
                JctTypeDataSource, _
                ScStrCountPos, PaStrCountPos, 0)

            If ActionType = 4 Then
                If CurDataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then
                    SetDataOrigin(I, ScenarioName)
                End If
            End If
        Next I
        '-------------

        BuildJctTypeScenarioData = TempString

    End Function

    ''' <summary>
    ''' Slot numbers passed in range from 1 to 72, taken from the loop counters and CtrVal.
    ''' </summary>
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)


        If EXE_Mode Then On Error Resume Next

    End Sub


    Private Sub Class_Initialize_Renamed()

        ' Index 21 selects this junction type's name in the shared text table.
        JctTypeName = ComponentData.JunctionTypeText(21)
        mvarMaxNumPipes = 2
        mvarNumMDParameters = 0
        ' This becomes the default scenario and parent data version when BuildJctTypeScenarioData
        ' is called without a ScenarioAppNum.
        JctTypeVerNum = 10

        '22-----------------
        'gets the ordinates array dimensioned at initialization:
        RawDataSetCv = New RawDataSet
        ' Both curve sets are created here, so SetupInitialSolverData can clear them without a
        ' null check.
        RawDataSetCvXt = New RawDataSet


    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Builds the driver parameter list as the NumBefore common entries, then 9 relief valve
    ''' entries, then the NumAfter remaining common entries. For example, NumBefore = 3 and NumAfter
    ''' = 2 give 14 parameters. The valve codes go in at 4 through 12, and CommonArray(4) and
    ''' CommonArray(5) move to 13 and 14.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        ' This must equal the number of codes assigned below, or the entries from CommonArray
        ' after them land in the wrong slots.
        Dim NumAdded As Integer = 9

        mvarNumMDParameters = NumBefore + NumAdded + NumAfter

        ' The array is used from index 1, and index 0 is left unused. CommonArray must hold at
        ' least NumBefore + NumAfter entries from index 1.
        ReDim mvarMDParameters(mvarNumMDParameters)
        '

        For I = 1 To NumBefore
            mvarMDParameters(I) = CommonArray(I)
        Next I
        '
        'add new driver args

        mvarMDParameters(NumBefore + 1) = 101
        ' The order of these codes is the order in which the driver parameters are listed.
        mvarMDParameters(NumBefore + 2) = 106
        mvarMDParameters(NumBefore + 3) = 107
        mvarMDParameters(NumBefore + 4) = 108
        mvarMDParameters(NumBefore + 5) = 109
        mvarMDParameters(NumBefore + 6) = 102
        mvarMDParameters(NumBefore + 7) = 103
        mvarMDParameters(NumBefore + 8) = 104
        mvarMDParameters(NumBefore + 9) = 105

        For I = 1 To NumAfter 'add back the last args
            ' The entries after NumBefore are shifted up by NumAdded to leave room for the valve
            ' codes.
            mvarMDParameters(NumBefore + NumAdded + I) _
                 = CommonArray(NumBefore + I)
        Next I

    End Sub

    ''' <summary>
    ''' Converts user inputs to solver units before an analysis. This covers the reference density
    ''' on the parent junction, the crack, back, overpressure and blowdown pressures, the orifice
    ''' flow area and loss value, and the Cv/Kv and XT curves.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As GlobalDeclarations.analysisTypeEnum)


        Dim I As Integer
        Dim CheckVarMaxFlow As Single
        Dim CheckVarLoss As Single
        Dim CheckVarPres As Single
        Dim CheckCurrDP As Single
        Dim SpClFlow As Single

        Dim Datasource As Integer
        Dim numPoints As Integer

        ' Only the reference density is pushed to a parent junction, and only when one is set.
        If ParentJctIndex > 0 Then
            'SetPartialData - only set the ref density
            'pipes' refdensity type is set from the parent selection. If the parent is going to use
            'the latest version STDAirOnly model, its refdensity type will be 2. Then the user
            'can override that selection in the boundary pressure section. If the user selects
            'the pipe type model for the 'original' refdensity type then the parent junction
            'will be of refdensity type 1.
            With GlobalDeclarations.JctObj(ParentJctIndex)
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        ' -1 tells the solver to apply no density correction to the curve.
                        .CurveRefDensitySolver = -1
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        ' Water reference density in lbm/ft3, the solver's density unit.
                        .CurveRefDensitySolver = 62.375
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        ' Unknown user units fall back to -1, meaning no correction, instead of
                        ' converting with undefined units. Ref density types not listed here leave
                        ' the parent's value unchanged.
                        If UnitsExist(RefDensityUserUnits) Then
                            .CurveRefDensitySolver = _
                                RefDensityUserValue * Convert_To_lbm_ft3(RefDensityUserUnits)
                        Else
                            .CurveRefDensitySolver = -1
                        End If
                End Select
            End With
        End If

        '24-----------
        OpenedOnLowPressure = False
        OpenedOnHighPressure = False

        'this converts the user units to solver units
        'it also updates the graph data and graph
        '0: box1 - none; 1: box 2 - crack pressure defined
        'crack pressure is required for 2nd and 3rd crack pres types


        Select Case CrackPressureType
            ' With no crack pressure defined, the solver pressures keep whatever values they
            ' already hold.
            Case 0 'box 1 - no crack pressure defined
            Case 1 'box 2 - crack pressure defined
                If UnitsExist(BackPressureUnits) Then
                    BackPressureSolver = _
                        ConvertPressure(BackPressure, BackPressureUnits, "psia")
                End If
                ' With remote sensing, the crack pressure comes from the high remote setpoint
                ' instead of CrackPressure.
                If UseRemoteSensing Then
                    CrackPressureSolver = ConvertPressure(RemoteSetpointHigh, RemoteSetpointHighUnits, "psid")
                    If UseSurgeAnticipation Then
                        CrackPressureLowSolver = ConvertPressure(RemoteSetpointLow, RemoteSetpointLowUnits, "psid")
                    Else
                        ' The low crack pressure is zero unless surge anticipation is on.
                        CrackPressureLowSolver = 0
                    End If
                Else
                    CrackPressureSolver = ConvertPressure(CrackPressure, CrackPressureUnits, "psid")
                End If
                If UnitsExist(OverPressureUnits) Then
                    OverpressureSolver = ConvertPressure(OverPressure, OverPressureUnits, "psid")
                End If
                If UnitsExist(BlowdownPressureUnits) Then
                    BlowdownPressureSolver = _
                        ConvertPressure(BlowdownPressure, BlowdownPressureUnits, "psid")
                End If
        End Select


        'this is the assumed pressure drop across the relief valve. Should be
        'the difference between the crack pressure and the outlet pressure.
        'this presently can be used to set the relief valve thickness
        DPValve = 0

        '25-----------------------------------------This method updates the areas
        UpdateOrificeFlowArea()
        ' UpdateOrificeFlowArea must run before this copy, or the solver gets the previous area.
        FlowAreaSolver = OrificeFlowAreaSqFt

        'handles the case of MD LossValue; converted from variable in ComputeMultiDiaCoeff
        SetSolverLossValue(LossValueUser)

        '23---CV/KV/XT DATA INITIALIZATIONS
        'this is used to scale the user data for each dia setting

        If LossType = 5 Or LossType = 8 Then
            'clear the solver x-y pair arrays
            RawDataSetCv.ClearAllXYData()
            ' Loss types 5 and 8 use a curve. Type 8 values are Kv and are converted so the solver
            ' curves always hold Cv.
            Datasource = ComponentData.RawDataManager.GetDataSetIndex(GlobalDeclarations.JctObj(ParentJctIndex).RawDataFileName)

            ' The running maxima and last values are reset on every setup, so a previous analysis
            ' cannot carry over.
            MaxCv = 0
            MaxFlow = 0
            LastCv = 0
            ' Relaxation starts at 1 for each analysis.
            InternalBalancedRelaxation = 1
            LastCVSolver = 0

            'CHECKVARLOSS
            If VariableDataType = 0 Then
                'the XT values are always Cv/kV values NOT divided by rootd
                MaxCv = LossValue(GlobalDeclarations.diaChangeEnum.diaInput)

                ' The single loss value is converted the same way as the curve points, so MaxCv is
                ' always in Cv.
                If LossType = 8 Then
                    MaxCv = Kv_To_Cv(MaxCv)
                End If

                ' A balanced valve's curve is against absolute pressure and an unbalanced one
                ' against differential, so the X units follow Balanced.
                If Balanced Then
                    RawDataSetCv.XUnits = "psia"
                Else
                    RawDataSetCv.XUnits = "psid"
                End If

            Else 'data is available from a previous edit session
                'these values are fixed for a given diameter or rootdiameter

                'KV is REPLACED WITH CV, KV, REFDENSITY; OR XT
                If Datasource > 0 Then

                    'reset the graph X axis units and number of YAxis for this
                    'temporary work dataset - it is from the Raw Data manager
                    RawDataSetCv.ResetNumYGroups(1)

                    ' The raw data set's X units are set to PressureUnits first, because the
                    ' XValue conversions below read .XUnits.
                    With ComponentData.RawDataManager(Datasource)

                        'this raw data does not need to be sorted - always input in ascending order
                        .XUnits = PressureUnits

                        numPoints = .NumDataPoints
                        For I = 1 To numPoints

                            'convert the variable fields to SOLVER UNITS
                            CheckCurrDP = .YValue(I, 1)

                            If LossType = 8 Then
                                'kv
                                CheckCurrDP = Kv_To_Cv(CheckCurrDP)
                            End If

                            ' Pressure type 1 X values are pressures. Balanced uses absolute
                            ' conversion because psia carries an offset, while psid uses a pure
                            ' scale factor.
                            If PressureType = 1 Then
                                'CheckVarPres is now DeltaP values in solver units
                                If Balanced Then
                                    'convert to solver flow units of PSIA
                                    CheckVarPres = ConvertPressure(.XValue(I), .XUnits, "psia")
                                Else
                                    'PSID
                                    CheckVarPres = .XValue(I) * Convert_To_psid(.XUnits)
                                End If
                            ElseIf PressureType = 0 Then
                                'convert to feet first then to solver flow units
                                CheckVarPres = _
                                    .XValue(I) * Convert_To_Feet(.XUnits) * SpClFlow * 0.0069444438888889


                            End If

                            'add the values to the x,y arrays
                            RawDataSetCv.AddXYData(CheckVarPres, CheckCurrDP, 1, 0)
                            'this MaxFlow value is used to determine the maximum range of the flow regulator
                            MaxFlow = CommonNumbers.Maximum(MaxFlow, CheckVarMaxFlow)
                            ' MaxCv becomes the largest Cv on the curve. If every point is zero or
                            ' negative, it stays 0.
                            MaxCv = CommonNumbers.Maximum(MaxCv, CheckCurrDP)


                        Next I

                        'OK - set the units back to the constant units
                        If Balanced Then
                            ' The X values are already converted, so the units are reset to the
                            ' solver's constant units. Otherwise SetupArraysInSolverUnits would
                            ' convert them a second time.
                            RawDataSetCv.XUnits = "psia"
                        Else
                            RawDataSetCv.XUnits = "psid"
                        End If
                        'these are cvs for now
                        RawDataSetCv.YUnits(1) = "None"

                        ' This runs after the units are reset, so the arrays are built from values
                        ' already in solver units.
                        RawDataSetCv.SetupArraysInSolverUnits(-1, -1, -1, False)
                    End With

                End If

            End If

            ' The XT set is cleared even when there is no user XT data, so an empty curve replaces
            ' the one from a previous run.
            RawDataSetCvXt.ClearAllXYData()
            ' Any nonzero point count counts as true here.
            If UserCvKv_XtInfo.NumDataPoints Then
                'copy the user info and convert to solver units
                'reset the graph X axis units and number of YAxis for this
                'work dataset. NOTE: can NOT use the CopyWorkDataSet method because the
                'user data is in GUI native units.
                With RawDataSetCvXt
                    ' Units "None" on both axes keep the setup below from rescaling Cv or XT.
                    .ResetNumYGroups(1)

                    .XUnits = "None"
                    .YUnits(1) = "None"

                    numPoints = UserCvKv_XtInfo.NumDataPoints
                    For I = 1 To numPoints
                        ' The user's X axis holds the Cv or Kv, which is stored as X in Cv after
                        ' conversion.
                        CheckCurrDP = UserCvKv_XtInfo.XValue(I)
                        If LossType = 8 Then
                            'kv
                            CheckCurrDP = Kv_To_Cv(CheckCurrDP)
                        End If

                        ' The XT value is stored as Y unchanged.
                        CheckVarPres = UserCvKv_XtInfo.YValue(I, 1)

                        'add the values to the x,y arrays
                        .AddXYData(CheckCurrDP, CheckVarPres, 1, 0)


                    Next I

                    ' The set is marked as solver data after all points have been added.
                    .SetupArraysInSolverUnits(-1, -1, -1, False)
                End With
            End If

        End If


    End Sub

    Public Sub TransientUpdate()


    End Sub

    Public Sub ClearAllJctTypeMDParams()

        If EXE_Mode Then On Error Resume Next
        mvarNumMDParameters = 0
        ' The count is zero, but a small array is kept allocated, so later code indexing element 1
        ' does not fail.
        ReDim mvarMDParameters(1)

    End Sub

    ' the old code insured that old driver parameters
    ' are rendered appropriately. So there is a need to convert
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        ' Maps driver parameter codes from older data to their current values. Codes not listed
        ' pass through unchanged, so applying the map to an already-current code such as 118
        ' leaves it alone.
        Select Case OldI4Param
            Case 109 'new 4/4/13
                Return 110
            Case 110 'new 4/4/13
                Return 118
            Case 111 'new 4/4/13
                Return 119
            Case 112 'new 4/4/13
                Return 120
            Case 113 'new 4/4/13
                Return 121
            Case Else
                Return OldI4Param
        End Select
    End Function

End Class
