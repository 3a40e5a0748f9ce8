Partial Friend Class CheckValve

#Region "Variables and Constants"

#Region " Flow Loss and Reverse Torque Data "

#End Region

  ''' <summary>
  ''' Both arrays run from index 0 to 1, so a transient index outside that range fails.
  ''' </summary>
  Private mvarRepeatTransient(1) As Integer
  Private mvarTransientData(1) As RawDataSet
  Public ValveTypeSupportsOpenPct As Boolean = False 'The Full Open Loss is used when this is true
  Private mvarDataOrigin(16) As String
  Private mvarDataOriginDisplay(16) As String

  ' ActionType of BuildJctTypeScenarioData. CompareData is 4, the action under which the other
  ' junction types save the scenario data and record its origin. No caller passes MoveScenData:
  ' its number is a guess that matches no other action.
  Private Enum actionEnum
    CompareData = 4
    MoveScenData = 5
  End Enum

#End Region

#Region "Input File String Reading and Getting Methods"

  Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, _
                                           ByRef IPos As Integer, _
                                           ByRef ScenarioString As String, _
                                           ByRef NumScenarioPipes As Integer, _
                                           ByRef ParentPos As Integer, _
                                           ByRef ParentString As String, _
                                           ByRef NumParentPipes As Integer, _
                                           ByRef SepType As Integer, _
                                           ByRef JctTypeDataSource As datasourceEnum, _
                               Optional ByRef ScenarioName As String = "", _
                               Optional ByRef ScenarioAppNum As Integer = -1, _
                               Optional ByRef ScenarioDataVer As Integer = 0, _
                               Optional ByRef ParentAppNum As Integer = 0, _
                               Optional ByRef ParentDataVer As Integer = 0) As String

    'For this object the GUI string is built from left to right and all fields
    'are considered data for comparison at the appropriate Slot value

    'This function simulates all of the RevGetData events for the model fields in this object
    '    and builds a string of combined data

    If EXE_Mode Then
      ' In EXE_Mode a failing step does not stop the build; execution goes on at the next
      ' statement.
      On Error Resume Next
    End If

    Dim AnswerString As String
    Dim NumCounters As Integer
    Dim LastNumCounterFields As Integer
    Dim ScenarioDataSource As Integer
    Dim ParentDataSource As Integer
    Dim LocalDataSource As datasourceEnum
    Dim SlotNumber As Integer
    Dim StringValue As String
    Dim ParentStringValue As String
    Dim LastArraySize As Integer
    Dim HasCounterField As Boolean
    Dim GetFirstValue As Boolean

    '---These values are extremely important to get correct

    AnswerString = ""

    ' When no application number is passed (default -1), both data versions are taken as this
    ' type's current JctTypeVerNum (9).
    If ScenarioAppNum < 0 Then
      ScenarioDataVer = JctTypeVerNum
      ParentDataVer = JctTypeVerNum
    End If

    GetFirstValue = False

    ' Wave or PreWave files at data version 0, and Surge or PreSurge files at data version 1 or
    ' lower, carry one extra leading field in the scenario string. It is read and discarded at the
    ' next step so that slot 1 lines up. Only the scenario position moves; the parent string is
    ' always read in the current layout.
    If ScenarioAppNum = appEnum.Wave Or ScenarioAppNum = appEnum.PreWave Then
      If ScenarioDataVer = 0 Then
        GetFirstValue = True
      End If
    ElseIf ScenarioAppNum = appEnum.Surge Or ScenarioAppNum = appEnum.PreSurge Then
      If ScenarioDataVer <= 1 Then
        GetFirstValue = True
      End If
    End If

    If GetFirstValue = True Then
      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
    End If

    HasCounterField = False

    For SlotNumber = 1 To 8

      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)

      ' Slot 8 is the last pass of this loop. The LastNumCounterFields and LastArraySize set by
      ' SetCounterFieldInfo here carry straight into the slot 1009 comparison below. Moving this
      ' slot or adding one after it would break that hand-off.
      If SlotNumber = 8 Then
        SetCounterFieldInfo(ActionType, 1, LastNumCounterFields, IPos, ScenarioString, _
        NumCounters, ParentPos, ParentString, SepType, StringValue, ParentStringValue, _
        ScenarioDataSource, LastArraySize, 0)
        ' The counter info above is taken from the real value before it is overridden. When slot 2
        ' held 0, only the compared text becomes "0".
        If HasCounterField = True Then
          ScenarioDataSource = 0
          StringValue = "0"
        End If
      ElseIf SlotNumber = 2 Then
        'Get NumSpringTorqueData for Swing Check and
        '    NumValveTranslationData for the Translating Disk check at slot #2

        If StringValue <> vbNullString Then
          If CInteger(StringValue, False) = 0 Then
            HasCounterField = True
          End If
        ElseIf ParentStringValue <> vbNullString Then
          If CInteger(ParentStringValue, False) = 0 Then
            HasCounterField = True
          End If
        End If
      Else
        'current version does not support counters
        LastArraySize = 0
      End If

      ' CompareDataString appends this slot's result to AnswerString and sets LocalDataSource. The
      ' data-origin check below depends on that value.
      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                        JctTypeDataSource, ScenarioDataSource, ParentDataSource, LastArraySize)

      'Store the data origin
      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    Next SlotNumber

    'Compare the transient tests - NOT UNIQUE to this object
    SlotNumber = 1009
    CompareVariableDataString(ActionType, 1, SlotNumber, 1, AnswerString, _
                              LastNumCounterFields, IPos, ScenarioString, _
                              NumCounters, ParentPos, ParentString, _
                              SepType, JctTypeDataSource, ScenarioName, _
                              LastArraySize, HasCounterField, -999)

    'For Slot 10 verify if this is the first slot of the transient

    For SlotNumber = 10 To 16
      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      ' Slots 10 to 16 never use counters, so a size of 0 is passed.
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)
      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                        JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)
      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If
      ' For the same older files, five more scenario fields follow slot 10 and are skipped here.
      ' ParentPos is not advanced, so the parent must already be in the current layout.
      If SlotNumber = 10 And GetFirstValue = True Then
        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      End If
    Next SlotNumber

    SlotNumber = 17

    'raw data is not general it is unique to this junction
    StringValue = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, _
                                  ScenarioString, ParentPos, ParentString, _
                                  SepType, LocalDataSource, JctTypeDataSource, ScenarioName)

    ' Raw data sets return their own text, which is appended as is without passing through
    ' CompareDataString.
    AnswerString = AnswerString & StringValue

    If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
      Call SetDataOrigin(SlotNumber, ScenarioName)
    End If

    ' For MoveScenData these slots are never read, so IPos and ParentPos stay where they are. The
    ' next slot that is read takes the next field in each string, so the string layout for that
    ' action must leave these fields out.
    If ActionType <> actionEnum.MoveScenData Then

      For SlotNumber = 18 To 19

        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
        GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)

        ' As with slot 8, slot 19 is the last pass. Its counter info carries into the slot 1026
        ' comparison, which is always given False for HasCounterField.
        If SlotNumber = 19 Then
          SetCounterFieldInfo(ActionType, 1, LastNumCounterFields, IPos, ScenarioString, _
          NumCounters, ParentPos, ParentString, SepType, StringValue, ParentStringValue, _
          ScenarioDataSource, LastArraySize, 0)
        Else
          'current version does not support counters
          LastArraySize = 0
        End If

        CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                          JctTypeDataSource, ScenarioDataSource, ParentDataSource, LastArraySize)

        'Store the data origin
        If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
          Call SetDataOrigin(SlotNumber, ScenarioName)
        End If

      Next SlotNumber

      'Compare the multiplier data - NOT UNIQUE to this object
      SlotNumber = 1026
      CompareVariableDataString(ActionType, 1, SlotNumber, 1, AnswerString, _
                                LastNumCounterFields, IPos, ScenarioString, _
                                NumCounters, ParentPos, ParentString, _
                                SepType, JctTypeDataSource, ScenarioName, _
                                LastArraySize, False, -999)

      For SlotNumber = 21 To 21
        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
        GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)
        CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                          JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

        If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
          Call SetDataOrigin(SlotNumber, ScenarioName)
        End If
      Next SlotNumber

    End If 'If ActionType <> MoveScenData

    ' Cleared so that the slot 2 result does not leak into the slot 22 to 24 checks.
    HasCounterField = False

    For SlotNumber = 22 To 28

      'slot 24 checks the flag for no reverse rotation so to avoid the first check of the first criteria of
      '    angular velocity we reset all values to 0 as the data being compared at slot 23
      '    this forces the program to look at the second criteria

      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)

      ' Same rule as slot 2: the scenario value wins, and the parent value is used only when the
      ' scenario slot is empty. A zero here drives the overrides of slots 23 and 24.
      If SlotNumber = 22 Then
        If StringValue <> vbNullString Then
          If CInteger(StringValue, False) = 0 Then
            HasCounterField = True
          End If
        ElseIf ParentStringValue <> vbNullString Then
          If CInteger(ParentStringValue, False) = 0 Then
            HasCounterField = True
          End If
        End If
      ElseIf SlotNumber = 23 And HasCounterField = True Then
        ' The override applies only when the scenario slot holds a value. An empty scenario slot
        ' is left for CompareDataString to settle against the parent.
        If StringValue <> vbNullString Then
          'reset data next two slots data is not stored in the string
          ' but a flag for using zero speed in the calculation outside this fcn. call
          ScenarioDataSource = 0
          StringValue = "0"
        End If
      ElseIf SlotNumber = 24 And HasCounterField = True Then
        If StringValue <> vbNullString Then
          'reset data next two slots data is not stored in the string
          ' but a flag for using zero speed in the calculation outside this fcn. call
          ScenarioDataSource = 0
          StringValue = "None"
        End If
      End If

      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                        JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    Next SlotNumber

    If ActionType <> actionEnum.MoveScenData Then

      For SlotNumber = 29 To 30
        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
        GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)
        CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                          JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

        If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
          Call SetDataOrigin(SlotNumber, ScenarioName)
        End If
      Next SlotNumber

    End If 'If ActionType <> MoveScenData

    'raw data is not general it is unique to this junction
    If ActionType <> actionEnum.MoveScenData Then

      SlotNumber = 31
      StringValue = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, _
                                    ScenarioString, ParentPos, ParentString, _
                                    SepType, LocalDataSource, JctTypeDataSource, ScenarioName)

      AnswerString = AnswerString & StringValue

      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    End If 'If ActionType <> MoveScenData

    'raw data is not general it is unique to this junction
    If ActionType <> actionEnum.MoveScenData Then

      SlotNumber = 32
      StringValue = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, _
                                    ScenarioString, ParentPos, ParentString, _
                                    SepType, LocalDataSource, JctTypeDataSource, ScenarioName)

      AnswerString = AnswerString & StringValue

      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    End If 'If ActionType <> MoveScenData

    If ActionType <> actionEnum.MoveScenData Then

      For SlotNumber = 33 To 34

        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
        GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)
        CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                          JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

        If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
          Call SetDataOrigin(SlotNumber, ScenarioName)
        End If
      Next SlotNumber

    End If 'If ActionType <> MoveScenData

    ' Slots 35 to 37 are read for every action, including MoveScenData.
    For SlotNumber = 35 To 37

      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)

      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                        JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    Next SlotNumber

    If ActionType <> actionEnum.MoveScenData Then

      For SlotNumber = 38 To 38
        GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
        GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)
        CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                          JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

        If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
          Call SetDataOrigin(SlotNumber, ScenarioName)
        End If
      Next SlotNumber

    End If 'If ActionType <> MoveScenData

    For SlotNumber = 39 To 53

      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)

      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                        JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    Next SlotNumber

    'raw data is not general it is unique to this junction
    '    accessories signal data
    SlotNumber = 54
    StringValue = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, _
                                  ScenarioString, ParentPos, ParentString, _
                                  SepType, LocalDataSource, JctTypeDataSource, ScenarioName)

    AnswerString = AnswerString & StringValue

    If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
      Call SetDataOrigin(SlotNumber, ScenarioName)
    End If

    For SlotNumber = 55 To 57

      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)
      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                        JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    Next SlotNumber

    For SlotNumber = 58 To 67

      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)

      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                        JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    Next SlotNumber

    'raw data is not general it is unique to this junction
    '    XY plot data
    SlotNumber = 68
    StringValue = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, _
                                  ScenarioString, ParentPos, ParentString, _
                                  SepType, LocalDataSource, JctTypeDataSource, ScenarioName)

    AnswerString = AnswerString & StringValue

    If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
      Call SetDataOrigin(SlotNumber, ScenarioName)
    End If

    For SlotNumber = 69 To 77

      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)

      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                        JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

      ' Slot 77 is the last pass. Its counter info feeds the slot 1078 comparison of the full
      ' valve loss thetas.
      If SlotNumber = 77 Then
        SetCounterFieldInfo(ActionType, 1, LastNumCounterFields, IPos, ScenarioString, _
        NumCounters, ParentPos, ParentString, SepType, StringValue, ParentStringValue, _
        ScenarioDataSource, LastArraySize, 0)
      Else
        'current version does not support counters
        LastArraySize = 0
      End If
      'Store the data origin
      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    Next SlotNumber

    ' Reset so that the zero-count flag from slot 22 does not carry into the slot 1078 comparison.
    HasCounterField = False
    'Compare the full valve loss thetas
    SlotNumber = 1078
    CompareVariableDataString(ActionType, 1, SlotNumber, 1, AnswerString, _
                              LastNumCounterFields, IPos, ScenarioString, _
                              NumCounters, ParentPos, ParentString, _
                              SepType, JctTypeDataSource, ScenarioName, _
                              LastArraySize, HasCounterField, -999)

    ' the app is the loss data from the steady state test page
    SlotNumber = 79
    StringValue = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, _
                                  ScenarioString, ParentPos, ParentString, _
                                  SepType, LocalDataSource, JctTypeDataSource, ScenarioName)

    AnswerString = AnswerString & StringValue

    If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
      Call SetDataOrigin(SlotNumber, ScenarioName)
    End If

    For SlotNumber = 80 To 80

      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)

      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
                     JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    Next SlotNumber

    For SlotNumber = 81 To 87

      GetStringData(ScenarioString, IPos, SepType, StringValue, ScenarioDataSource, True)
      GetStringData(ParentString, ParentPos, SepType, ParentStringValue, ParentDataSource, True)

      CompareDataString(ActionType, AnswerString, StringValue, ParentStringValue, LocalDataSource, _
               JctTypeDataSource, ScenarioDataSource, ParentDataSource, 0)

      If ActionType = actionEnum.CompareData And LocalDataSource = datasourceEnum.datasourceScenario Then
        Call SetDataOrigin(SlotNumber, ScenarioName)
      End If

    Next SlotNumber

    ' The result is the concatenation of every compared slot in slot order. It is an empty string
    ' if nothing was appended.
    BuildJctTypeScenarioData = AnswerString

  End Function

  Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
    If EXE_Mode Then
      On Error Resume Next
    End If

  End Sub

#End Region

  Private Sub Class_Initialize_Renamed()

    'set the intial setting for the max number of pipes
    JctTypeName = JunctionTypeText(componentJunctionType.checkValve)
    ' The check valve connects at most two pipes.
    mvarMaxNumPipes = 2
    mvarNumMDParameters = 0
    ' This is also the data version assumed for both scenario and parent when no application
    ' number is given.
    JctTypeVerNum = 9

  End Sub

  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub

  Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
    If EXE_Mode Then
      On Error Resume Next
    End If

    Dim NumNew As Integer
    Dim Cntr As Integer

    NumNew = 6

    ' Worked example: NumBefore = 3 and NumAfter = 2 give 11 parameters. Entries 1 to 3 are copied
    ' from CommonArray(1..3), entries 4 to 9 are the six valve parameters, and entries 10 and 11
    ' come from CommonArray(4..5). Index 0 is left unused.
    mvarNumMDParameters = NumBefore + NumNew + NumAfter
    ReDim mvarMDParameters(mvarNumMDParameters)

    ' CommonArray must hold at least NumBefore + NumAfter entries starting at index 1.
    For Cntr = 1 To NumBefore
      mvarMDParameters(Cntr) = CommonArray(Cntr)
    Next Cntr

    'then the new parameters in the order listed in the MD equations
    mvarMDParameters(NumBefore + 1) = MFCustomData.mdParameterEnum.GeneralValveType_I
    mvarMDParameters(NumBefore + 2) = MFCustomData.mdParameterEnum.MaxValveOpen_R
    mvarMDParameters(NumBefore + 3) = MFCustomData.mdParameterEnum.CoefficientOfRestitution_R
    mvarMDParameters(NumBefore + 4) = MFCustomData.mdParameterEnum.InitialValveTheta_R
    mvarMDParameters(NumBefore + 5) = MFCustomData.mdParameterEnum.TorqueValveLossCoeffOpen_R
    mvarMDParameters(NumBefore + 6) = MFCustomData.mdParameterEnum.TorqueValveLossCoeffClose_R

    For Cntr = 1 To NumAfter
      mvarMDParameters(NumBefore + NumNew + Cntr) = CommonArray(NumBefore + Cntr)
    Next Cntr

  End Sub

  Public Sub ClearAllJctTypeMDParams()
    'Synopsis: This subroutine resets the mdParameters array.

    If EXE_Mode Then
      On Error Resume Next
    End If

    mvarNumMDParameters = 0
    ' This leaves two zeroed entries (0 and 1) while the count is 0, so callers must go by
    ' mvarNumMDParameters, not by the array bounds.
    ReDim mvarMDParameters(1)

  End Sub

#Region "Data Objects Instance Handling"

  Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False)

    'Synopsis: This subroutine clears all data stored in the mvarTransientData array

    If TerminateObject Then
      ' After this the entry is Nothing, and the clearing path below needs the entry to exist
      ' again before it is called.
      mvarTransientData(Index) = Nothing
    Else

      With mvarTransientData(Index)
        .ClearAllXYData()
        ' Left with one Y group. The X units follow the preferred Efficiency_RTT units and the Y
        ' units are set to "None".
        .ResetNumYGroups(1)

        .XUnits = ParameterData.PreferredUnits(verifyParamEnum.Efficiency_RTT)
        .YUnits(1) = "None"

      End With

    End If

  End Sub

#End Region

#Region "File Compatability"

  Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer

    ' The input must be in the old numbering. Old codes 106 and 108 to 112 are remapped, and any
    ' code not listed passes through unchanged.
    Select Case OldI4Param
      Case MFCustomData.mdParameterEnum.TorqueWithNoReverseRotation_I 'this is still 107
        ConvertI4MDParam = MFCustomData.mdParameterEnum.TorqueWithNoReverseRotation_I
      Case 106 'Formerly reverse torque with reverse rotation, this is now 112
        ConvertI4MDParam = MFCustomData.mdParameterEnum.TorqueWithReverseRotation_I
      Case 108 'Formerly this was the spring null Theta and is now 116
        ConvertI4MDParam = MFCustomData.mdParameterEnum.SpringNullTheta_I
      Case 109 'Formerly this was the reverse spring torque and is now 117
        ConvertI4MDParam = MFCustomData.mdParameterEnum.ReverseSpringTorque_I
      Case 110 'Formerly this was the forward spring torque and is now 118
        ConvertI4MDParam = MFCustomData.mdParameterEnum.ForwardSpringTorque_I
      Case 111 'Formerly this was the max spring torque and is not used before
        '   this is now 119
        ConvertI4MDParam = MFCustomData.mdParameterEnum.MaxSpringTorque_I
      Case 112 'Formerly this was the spring number of points and is not used before
        '   this is now 120
        ConvertI4MDParam = MFCustomData.mdParameterEnum.NumberSpringPoints_I
      Case Else
        ConvertI4MDParam = OldI4Param
    End Select

  End Function

#End Region

  Private Sub Class_Terminate_Renamed()
    ' Only the MD store is released here; the raw data sets are released through the clearing
    ' routines with TerminateObject set.
    mvarMDStore = Nothing
  End Sub

#Region "Preferred Units Dialog"

  ''' <summary>
  ''' An index other than the three listed leaves the result as Nothing.
  ''' </summary>
  Public Function GetSpringConstantUnitsValue(ByVal UnitIndex As checkvalveTorqueUnits) As String

    'Units for data

    Select Case UnitIndex
      Case checkvalveTorqueUnits.NoUnits
        GetSpringConstantUnitsValue = "None"
      Case checkvalveTorqueUnits.FtLbf
        GetSpringConstantUnitsValue = "lbf-ft/deg"
      Case checkvalveTorqueUnits.NewtonMeters
        GetSpringConstantUnitsValue = "N-m/deg"
    End Select

  End Function

  ''' <summary>
  ''' An index other than the three listed leaves the result as Nothing.
  ''' </summary>
  Public Function GetTorqueUnitsValue(ByVal UnitIndex As checkvalveTorqueUnits) As String

    'Units for data

    Select Case UnitIndex
      Case checkvalveTorqueUnits.NoUnits
        GetTorqueUnitsValue = "None"
      Case checkvalveTorqueUnits.FtLbf
        GetTorqueUnitsValue = "lbf-ft"
      Case checkvalveTorqueUnits.NewtonMeters
        GetTorqueUnitsValue = "N-m"
    End Select

  End Function

#End Region

#Region "Data Clearing"

  Public Sub ClearAllValveCvData(Optional ByRef TerminateObject As Boolean = False)

    'Synopsis: This subroutine clears all Cv data
    'stored in the valve loss objects'
    'xy group collection.

    If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
      If TerminateObject Then
        mvarValveLossVsTheta = Nothing
      Else
        With mvarValveLossVsTheta
          .ClearAllXYData()
          ' The swing check loss data keeps two Y groups, while the translating disk data keeps
          ' one.
          .ResetNumYGroups(2)
          .XUnits = "None"
          .YUnits(1) = "None"
          .YUnits(2) = "None"
        End With
      End If

    ElseIf ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
      If TerminateObject Then
        mvarValveLossVsTranslation = Nothing
      Else
        With mvarValveLossVsTranslation
          .ClearAllXYData()
          .ResetNumYGroups(1)
          .XUnits = "None"
          .YUnits(1) = "None"
        End With
      End If
    End If

  End Sub
#End Region

End Class
