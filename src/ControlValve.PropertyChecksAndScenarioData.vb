' Part of the control valve junction class. JctPropertiesOK checks the valve's required inputs and
' appends one label and one status per check to the shared property-definition arrays, numbered
' through mvarNumPropDefs. BuildJctTypeScenarioData walks a scenario record and its parent record
' together, one field at a time, and builds the merged record. Along the way it records which
' numbered fields came from the scenario. The other members set up the model development parameter
' list, remap older parameter codes, look up a valve's opening or closing rate from its rate-point
' table, and handle construction and teardown.
Option Strict Off
Option Explicit On

Imports System.Drawing

Partial Friend Class ControlValve


    ''' <summary>
    ''' Three RawDataSet slots, indexed 0 to 2.
    ''' </summary>
    Private mvarTransientData(2) As RawDataSet
    ''' <summary>
    ''' Two slots, 0 and 1, like the event arrays below.
    ''' </summary>
    Private mvarRepeatTransient(1) As Integer
    '***********************************************************
    ''' <summary>
    ''' Event arrays hold two slots, 0 for the first event and 1 for the second, matching
    ''' AbsoluteTime values of 1 and 2.
    ''' </summary>
    Private mvarEventParameter(1) As Integer
    Private mvarEventOperator(1) As Integer
    Private mvarEventValue(1) As Single
    Private mvarEventValueUnits(1) As String
    Private mvarEventFirstLocation(1) As Integer
    Private mvarEventFirstObject(1) As Integer
    Private mvarEventSecondLocation(1) As Integer
    Private mvarEventSecondObject(1) As Integer

    ' Model Development User Interface parameters
    Public ValveTypeSupportsOpenPct As Boolean = True

    ''' <summary>
    ''' Per-event indexes, with the same two-slot layout as the event arrays above.
    ''' </summary>
    Private mvarEventFirstObjectIndex(1) As Integer
    Private mvarEventSecondObjectIndex(1) As Integer
    '***********************************************************

    Private mvarDataOrigin(30) As String
    Private mvarDataOriginDisplay(30) As String
    '**************************************************************************

    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean

        '**************************************************************************
        JctPropertiesOK = True
        ' The result starts True, and each failing check sets it False without stopping the later
        ' checks. Each check appends after the current count, so the label and status for a check
        ' share the same index. A status of 1 means the value is defined and 0 means it is
        ' missing.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Control Setting"
        ' The doubled parentheses pass a copy of ControlUnits, so UnitsExist cannot change the
        ' field itself.
        If UnitsExist((ControlUnits)) = False Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If


        ' Constant K and constant KV check both the loss value and the full-open xT. Constant KVF
        ' checks only the loss value. Any other loss type adds no entries here.
        If LossType = lossconstK Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Loss Value"
            ' A zero loss value is accepted only when ValveType is pvTPRV.
            If FullOpenLoss = 0 And ValveType <> pvTPRV Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Full Open xT"
            If FullOpenXt = 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

        ElseIf LossType = lossconstKV Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Loss Value"
            If FullOpenLoss = 0 And ValveType <> pvTPRV Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Full Open xT"
            If FullOpenXt = 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

        ElseIf LossType = lossconstKVF Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Loss Value"
            If FullOpenLoss = 0 And ValveType <> pvTPRV Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        '******************************************************************
        If (AbsoluteTime >= 1) And (Pipe_Mod.EventParameterType(EventParameter(0)) <= 2) Then
            ' The value-units check runs only when the event parameter's type number is 2 or less.
            ' The label is "Event Value" when there is one event, and "First Event Value" when
            ' there are two or more.
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Value"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Value"
            End If


            If UnitsExist((EventValueUnits(0))) = False Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        ' The second event is checked only when AbsoluteTime is 2 or more, and it follows the same
        ' type rule as the first.
        If (AbsoluteTime >= 2) And (Pipe_Mod.EventParameterType(EventParameter(1)) <= 2) Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Value"

            If UnitsExist((EventValueUnits(1))) = False Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        '*******************************************************************
        '*************************************************************
        If AbsoluteTime >= 1 Then
            ' The first event fails when its operator is equal-to or numerically below
            ' operatorNoneDefined. Two parameters are exempt: scenario node input and global
            ' multi-condition. For example, an ordinary parameter with operatorEqualTo gets status
            ' 0.
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
            End If
            If (EventParameter(0) <> eventScenarioNodeInput AndAlso (EventOperator(0) = operatorEnum.operatorEqualTo Or EventOperator(0) < operatorNoneDefined)) And Not (EventParameter(0) = eventGlobalMultiCondition) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        If AbsoluteTime >= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
            ' Unlike the first event, the second event has no scenario node input exemption. Only
            ' a global multi-condition parameter is excused.
            If (EventOperator(1) = operatorEnum.operatorEqualTo Or EventOperator(1) < operatorNoneDefined) And Not (EventParameter(1) = eventGlobalMultiCondition) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        'Multi-condition event checking
        If AbsoluteTime >= 1 Then
            ' For a multi-condition event, the operator slot holds the condition number. That
            ' number is formatted into a key, so operator 7 gives "M007".
            If EventParameter(0) = eventGlobalMultiCondition Then
                If AbsoluteTime = 1 Then
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"
                Else
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
                End If
                'If any individual events have an operator of equal to, error
                If EventOperator(0) > operatorNoneDefined Then
                    ' The loop sets status 1 for each member event until one uses equal-to; that
                    ' one sets 0 and ends the loop. No status is written for this label when the
                    ' operator is not above operatorNoneDefined, the key is absent, or the event
                    ' list is empty.
                    If TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(0), "000")) Then
                        With TransientEventMultiConditionList.Item("M" & Format(EventOperator(0), "000"))
                            For Each eventname As String In .Events
                                If TransientEventSimpleList.Item(eventname).Data.EventOperator = operatorEnum.operatorEqualTo Then
                                    JctPropertiesOK = False
                                    mvarPropDefStatus(mvarNumPropDefs) = 0
                                    Exit For
                                Else
                                    mvarPropDefStatus(mvarNumPropDefs) = 1
                                End If
                            Next
                        End With
                    End If
                End If
            End If
        End If
        If AbsoluteTime >= 2 Then
            ' The second multi-condition event repeats the first one's member-event check, keyed
            ' by EventOperator(1).
            If EventParameter(1) = eventGlobalMultiCondition Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"
                'If any individual events have an operator of equal to, error
                If EventOperator(1) > operatorNoneDefined Then
                    If TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(1), "000")) Then
                        With TransientEventMultiConditionList.Item("M" & Format(EventOperator(1), "000"))
                            For Each eventname As String In .Events
                                If TransientEventSimpleList.Item(eventname).Data.EventOperator = operatorEnum.operatorEqualTo Then
                                    JctPropertiesOK = False
                                    mvarPropDefStatus(mvarNumPropDefs) = 0
                                    Exit For
                                Else
                                    mvarPropDefStatus(mvarNumPropDefs) = 1
                                End If
                            Next
                        End With
                    End If
                End If
            End If
        End If
        '************************************************************************
        If OverrideFunction <> cvoverrideFunctionEnum.cvoverrideFunctionNone Then
            ' The override label is appended only when the units are missing, and no status entry
            ' is written for it.
            If UnitsExist((OverrideUnits)) = False Then
                JctPropertiesOK = False
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Override Function Information"
            End If
        End If
        '*************************************************************************

    End Function

    ''' <summary>
    ''' The two strings are read in step. Each GetStringData call takes the next field and moves
    ''' IPos or ParentPos forward. CompareDataString then appends the chosen field to the return
    ''' value and reports its source in ScenData. The reads must follow the record layout exactly,
    ''' because one extra or missing read shifts every later field. When saving, each field taken
    ''' from the scenario is tagged with ScenarioName under its field number.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String

        Dim ScenarioData, ParentData As String
        Dim ScenarioCounter, ParentCounter As Integer
        Dim ScenarioFieldCount As Integer
        Dim CounterLimit As Integer
        Dim ScenData As datasourceEnum
        Dim DataFieldLen As Integer
        Dim Ctr, NumDataFields As Integer
        Dim NewRecord As Boolean
        Dim NumCtrlPts As Integer
        Dim FailedDataRead As Boolean = False

        ' In EXE_Mode, a failing statement is skipped and the merge carries on with the next one.
        If EXE_Mode Then On Error Resume Next

        BuildJctTypeScenarioData = ""

        ' The default ScenarioAppNum of -1 means no versions were given. Both versions then become
        ' JctTypeVerNum, which is 10 from Class_Initialize, so the old-format blocks for fields 19
        ' to 25 and 30 to 33 are skipped. Because these are ByRef parameters, a variable the
        ' caller passes is overwritten too.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        NewRecord = False
        ' Field 1 is the control point count, taken from the scenario if present and otherwise
        ' from the parent. If both are empty, the count stays 0.
        For NumDataFields = 1 To 11
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)
            If NumDataFields = 1 Then
                If Not String.IsNullOrEmpty(ScenarioData) Then
                    NumCtrlPts = CInteger(ScenarioData)
                Else
                    If Not String.IsNullOrEmpty(ParentData) Then NumCtrlPts = CInteger(ParentData)
                End If
            ElseIf NumDataFields = 2 And NumCtrlPts <> 2 Then
                'Special check just for the control and rate point data
                If Not String.IsNullOrEmpty(ScenarioData) Then
                    ' Example: with 3 control points, a scenario field 2 of "0" in an app 7 record
                    ' sets NewRecord. Fields 4 and 5 then become "0" and "None" with a counter of
                    ' 0. An app 6, version 0 record instead has field 2 replaced by "1".
                    If CInteger(ScenarioData) = 0 Then
                        If (ScenarioAppNum = 6) And (ScenarioDataVer = 0) Then  'V6 scenario
                            ScenarioData = ToSTR(1)
                        Else  'V7 scenario
                            NewRecord = True
                        End If
                    End If
                ElseIf Not String.IsNullOrEmpty(ParentData) Then
                    If CInteger(ParentData) = 0 Then NewRecord = True
                End If
            ElseIf NumDataFields = 4 And NewRecord And Not String.IsNullOrEmpty(ScenarioData) Then
                ScenarioCounter = 0
                ScenarioData = "0"
            ElseIf NumDataFields = 5 And NewRecord And Not String.IsNullOrEmpty(ScenarioData) Then
                ScenarioCounter = 0
                ScenarioData = "None"
            End If
            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
            If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
        Next NumDataFields
        ' Field 12 is a raw data block. BuildRawDataScenarioData reads it from both strings itself
        ' and returns its merged text, which is appended here. CounterLimit serves only as its
        ' field number for SetDataOrigin.
        CounterLimit = 12

        ScenarioData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, _
                        ParentPos, ParentString, SepType, ScenData, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioData = BuildJctTypeScenarioData & ScenarioData
        If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(CounterLimit, ScenarioName)

        ' Under cmfVerifyParent, fields 13 to 25 are not read at all, so neither position advances
        ' past them.
        If ActionType <> cmfVerifyParent Then  'save a few cycles
            For NumDataFields = 13 To 16
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)
                ' Field 16 goes through SetCounterFieldInfo with block 1, together with
                ' DataFieldLen, ScenarioFieldCount and Ctr, which CompareVariableDataString then
                ' receives. Fields 13 to 15 are compared with a Ctr of 0.
                If NumDataFields = 16 Then
                    SetCounterFieldInfo(ActionType, 1, DataFieldLen, IPos, ScenarioString, _
                            ScenarioFieldCount, ParentPos, ParentString, SepType, _
                            ScenarioData, ParentData, ScenarioCounter, Ctr)
                Else
                    Ctr = 0
                End If
                CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter, Ctr)
                If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
            Next NumDataFields

            CounterLimit = 917
            ' The variable-length block for count field 16 sits between fields 16 and 18, so no
            ' loop uses field number 17.
            CompareVariableDataString(ActionType, 1, CounterLimit, 1, BuildJctTypeScenarioData, DataFieldLen, _
                    IPos, ScenarioString, ScenarioFieldCount, _
                    ParentPos, ParentString, SepType, _
                    JctTypeDataSource, ScenarioName, Ctr, _
                    False)

            For NumDataFields = 18 To 18
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)

                CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
                If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
            Next NumDataFields

            ' Fields 19 to 25 exist only in data version 1 or below. A side whose version is above
            ' 1 contributes an empty field with counter 1 and its position does not move. The
            ' fields are compared only when both sides are old. For example, with scenario version
            ' 1 and parent version 10, seven scenario fields are read and then dropped.
            If ScenarioDataVer <= 1 Or ParentDataVer <= 1 Then
                For NumDataFields = 19 To 25
                    If ScenarioDataVer > 1 Then
                        ScenarioCounter = 1
                        ScenarioData = ""
                    Else
                        GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
                    End If
                    If ParentDataVer > 1 Then
                        ParentCounter = 1
                        ParentData = ""
                    Else
                        GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)
                    End If
                    If ScenarioDataVer <= 1 And ParentDataVer <= 1 Then
                        CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
                        If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
                    End If
                Next NumDataFields
            End If  'skip the rest of the string
        End If  'skip remainder of read
        For NumDataFields = 26 To 29
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)

            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
            If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
        Next NumDataFields
        ' An old scenario record carries four extra fields. They are compared under numbers 30 to
        ' 33 before the 30 to 50 run, so those origin numbers are used twice.
        If ScenarioDataVer < 2 Then
            If ActionType <> cmfVerifyParent Then  'save a few cycles
                For NumDataFields = 30 To 33
                    GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
                    GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)

                    CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
                    If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
                Next NumDataFields
            End If
        End If
        If ActionType <> cmfVerifyParent Then  'save a few cycles
            For NumDataFields = 30 To 50
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)

                CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
                If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
            Next NumDataFields
        End If

        If ActionType <> cmfVerifyParent Then  'save a few cycles
            ' Fields 51 and 52 are further raw data blocks, merged the same way as field 12.
            CounterLimit = 51
            ScenarioData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, _
                            ParentPos, ParentString, SepType, ScenData, JctTypeDataSource, ScenarioName)
            BuildJctTypeScenarioData = BuildJctTypeScenarioData & ScenarioData
            If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(CounterLimit, ScenarioName)
        End If

        If ActionType <> cmfVerifyParent Then  'save a few cycles
            CounterLimit = 52
            ScenarioData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, _
                            ParentPos, ParentString, SepType, ScenData, JctTypeDataSource, ScenarioName)
            BuildJctTypeScenarioData = BuildJctTypeScenarioData & ScenarioData
            If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(CounterLimit, ScenarioName)
        End If
        For NumDataFields = 53 To 57
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)

            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
            If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
        Next NumDataFields
        If ActionType <> cmfVerifyParent Then  'save a few cycles
            For NumDataFields = 58 To 58
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)

                CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
                If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
            Next NumDataFields

            ' Field 59 is another raw data block, read only outside cmfVerifyParent.
            CounterLimit = 59
            ScenarioData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, _
                            ParentPos, ParentString, SepType, ScenData, JctTypeDataSource, ScenarioName)
            BuildJctTypeScenarioData = BuildJctTypeScenarioData & ScenarioData
            If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(CounterLimit, ScenarioName)
        End If
        For NumDataFields = 60 To 66
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)

            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
            If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
        Next NumDataFields
        For NumDataFields = 67 To 69
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)
            ' Field 69 is the count field for the variable-length block 4 that follows. Fields 67
            ' and 68 use a Ctr of 0.
            If NumDataFields = 69 Then
                SetCounterFieldInfo(ActionType, 4, DataFieldLen, IPos, ScenarioString, _
                        ScenarioFieldCount, ParentPos, ParentString, SepType, _
                        ScenarioData, ParentData, ScenarioCounter, Ctr)
            Else
                Ctr = 0
            End If
            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter, Ctr)
            If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
        Next NumDataFields

        ' CounterLimit still holds the last value assigned: 59 in normal runs, or 12 under
        ' cmfVerifyParent. The block takes the place of field number 70.
        CompareVariableDataString(ActionType, 1, CounterLimit, 4, BuildJctTypeScenarioData, DataFieldLen, _
                IPos, ScenarioString, ScenarioFieldCount, _
                ParentPos, ParentString, SepType, _
                JctTypeDataSource, ScenarioName, Ctr, _
                False)
        ' Fields 71 and 72 end the record.
        For NumDataFields = 71 To 72
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioCounter)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounter)

            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, ScenData, JctTypeDataSource, ScenarioCounter, ParentCounter)
            If ActionType = cmfsaveScenarioData And ScenData = datasourceEnum.datasourceScenario Then SetDataOrigin(NumDataFields, ScenarioName)
        Next NumDataFields

    End Function

    Private Sub Class_Initialize_Renamed()

        ' JctTypeVerNum set here is the default data version that BuildJctTypeScenarioData uses
        ' when no version is given.
        JctTypeName = JunctionTypeText(pvControlValve)
        mvarMaxNumPipes = 2
        mvarNumMDParameters = 0
        JctTypeVerNum = 10

    End Sub

    Public Sub New()
        MyBase.New()
        ' The initializer runs right after the base constructor, so the type name, pipe limit and
        ' version are set before any other member is used.
        Class_Initialize_Renamed()
    End Sub

    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        Dim i As Integer
        Dim NumAdded As Integer

        If EXE_Mode Then On Error Resume Next

        ' The list is 1-based. The first NumBefore entries are copied from CommonArray, then the
        ' six entries below, then NumAfter more entries from CommonArray(NumBefore + 1) onward.
        ' Example: with NumBefore 3 and NumAfter 2 there are 11 entries, slots 4 to 9 hold the six
        ' added values, and slots 10 and 11 come from CommonArray(4) and CommonArray(5).
        NumAdded = 6
        mvarNumMDParameters = NumBefore + NumAdded + NumAfter
        ' ReDim without Preserve throws away the previous list, and slot 0 is left unused.
        ReDim mvarMDParameters(mvarNumMDParameters)

        For i = 1 To NumBefore
            mvarMDParameters(i) = CommonArray(i)
        Next i

        mvarMDParameters(NumBefore + 1) = EGCurrentX
        mvarMDParameters(NumBefore + 2) = EGCurrentY
        mvarMDParameters(NumBefore + 3) = EGCurrentHGL
        mvarMDParameters(NumBefore + 4) = EGStationDepth
        mvarMDParameters(NumBefore + 5) = EGLastUpdateSteady
        mvarMDParameters(NumBefore + 6) = EGPipeIsReal

        For i = 1 To NumAfter
            mvarMDParameters(NumBefore + NumAdded + i) = CommonArray(NumBefore + i)
        Next i

    End Sub

    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer

        ' Codes 106 to 119 map to new codes and every other code is returned unchanged. The
        ' mapping must be applied only once: 106 gives 107, and converting 107 again gives 126.
        Select Case OldI4Param
            Case 106
                Return 107
            Case 107
                Return 126
            Case 108
                Return 133
            Case 109
                Return 127
            Case 110
                Return 128
            Case 111
                Return 129
            Case 112
                Return 130
            Case 113
                Return 131
            Case 114
                Return 124
            Case 115
                Return 125
            Case 116
                Return 122
            Case 117
                Return 134
            Case 118
                Return 135
            Case 119
                Return 132
            Case Else
                Return OldI4Param
        End Select

    End Function

    Public Function GetMaxControlValveRate(ByRef Jct As Integer, ByRef OpeningOrClosing As Integer, ByRef PercentCv As Single) As Single
        'Returns Control Valve Rate without applying upper limit

        Dim i As Integer
        Dim Rate As Single
        Dim ControlValve As ControlValve

        ' PercentCv is ByRef, so clamping it to the range 0 to 100 also changes the caller's
        ' variable.
        If PercentCv > 100 Then PercentCv = 100
        If PercentCv < 0 Then PercentCv = 0

        ' The rate table is read from the valve held by junction Jct, not from this instance.
        With JctObj(Jct)
            'opening or closing
            ControlValve = .JControlValve
            GetMaxControlValveRate = 0
            Select Case OpeningOrClosing
                Case valveClosing
                    ' The first rate point whose band satisfies ToRatePercent <= PercentCv <=
                    ' FromRatePercent wins. With bands 100 to 50 and 50 to 0, a value of 50 takes
                    ' the first band's rate. If no band matches, Rate stays 0.
                    For i = 1 To ControlValve.NumberofRateDataPoints
                        If (PercentCv <= ControlValve.FromRatePercent(i)) And (PercentCv >= ControlValve.ToRatePercent(i)) Then
                            Rate = ControlValve.MaxUserClosingRate(i)
                            Exit For
                        End If
                    Next i
                    ' A constant KV rate is converted with Kv_To_Cv. Any loss type other than K or
                    ' KV returns 0, and so does any OpeningOrClosing value other than opening or
                    ' closing.
                    Select Case ControlValve.LossType
                        Case lossconstK
                            GetMaxControlValveRate = Rate
                        Case lossconstKV
                            GetMaxControlValveRate = Kv_To_Cv(Rate)
                    End Select
                Case valveOpening
                    For i = 1 To ControlValve.NumberofRateDataPoints
                        If (PercentCv <= ControlValve.FromRatePercent(i)) And (PercentCv >= ControlValve.ToRatePercent(i)) Then
                            Rate = ControlValve.MaxUserOpeningRate(i)
                            Exit For
                        End If
                    Next i
                    Select Case ControlValve.LossType
                        Case lossconstK
                            GetMaxControlValveRate = Rate
                        Case lossconstKV
                            GetMaxControlValveRate = Kv_To_Cv(Rate)
                    End Select
            End Select
        End With

    End Function

    Private Sub Class_Terminate_Renamed()

        ' Teardown releases the model development store and clears all open-percent data.
        mvarMDStore = Nothing
        ClearAllOpenPctData(True)
    End Sub

    Protected Overrides Sub Finalize()
        ' The class's own cleanup runs before the base class finalizer.
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
