' Merges a heat exchanger's scenario data with its parent scenario's data and records which
' scenario set each displayed property. It also sets the class's default identity and its list of
' extra model parameters, keeps raw data references in step with the heat rate curve fit type, and
' checks that transient and steady data agree. BuildJctTypeScenarioData walks the scenario and
' parent strings side by side. GetStringData takes one field from each, CompareDataString appends
' the chosen value to the result, and when ActionType is 4 and the value came from the scenario,
' SetDataOrigin writes the scenario name into mvarDataOrigin. Fields are consumed strictly in
' order, so both cursors must pass every field the same way. SetMDDefaults and
' ClearAllJctTypeMDParams both rebuild mvarMDParameters together with its count.
Option Strict Off
Option Explicit On

Partial Class HeatExchanger

    '************************************************
    '******* CONSTANT DECLARATIONS FOR MODULE *******
    '................................................

    Private Enum jctheatexchlistItems
        jctheatexchSpecialCondition = 101
        jctheatexchLossType
        jctheatexchLossValue
        jctheatexchCurveParams
        jctheatexchLossConstants
        jctheatexchHexType
        jctheatexchHeatRate
        jctheatexchExitTemp
        jctheatexchSecondFlow
        jctheatexchSecondSpecHeat
        jctheatexchSecondTemp
        jctheatexchSecondArea
        jctheatexchSecondConvCoeff
        jctheatexchDesignFactorHeatTransfer
        jctheatexchBaseArea
        jctheatexchOptFlag
        jctheatexchlistLossMultipliers
        jctheatexchCostDBDesc
        jctheatexchTubeType
        jctheatexchTubeRoughness
        jctheatexchTubeScaleFactor
        jctheatexchTubeTotalNum
        jctheatexchTubeNumPasses
        jctheatexchTubePctBlocked
        jctheatexchTubeLength
        jctheatexchTubeAddLoss
        jctheatexchTempRise
        jctheatexchEnthRise
        jctheatexchHeatCurveParams
        jctheatexchThermalLink
        jctheatexchNumThermSections
        jctheatexchRefDensity
        jctheatexchlistFirstTransientData
        jctheatexchlistSecondTransientData
        jctheatexchlistPctValues
        jctheatexchlistTransientSpecialCondition
        jctheatexchlistRepeatTransient
        jctheatexchlistAbsoluteTime
        jctheatexchlistFirstEvent
        jctheatexchlistSecondEvent
        jctheatexchOverallUCalcMode
        jctheatexchMetalConductivity
        jctheatexchMetalThickness
        jctheatexchConvectionCoeff_Ref
        jctheatexchMassFlow_Ref
        jctheatexchDynamicViscosity_Ref
        jctheatexchReynoldsRatioExponent
        jctheatexchSecondConvectionCoefficient
    End Enum

    ''' <summary>
    ''' Constant is 0, VaryWithFlow is 1 and Estimated is 2. LastMode is an alias of Estimated, so a
    ''' range check against LastMode covers all three modes.
    ''' </summary>
    Public Enum OverallUMode
        Constant = 0
        VaryWithFlow
        Estimated
        LastMode = OverallUMode.Estimated
    End Enum

    ''' <summary>
    ''' A declared upper bound of 1 gives each of these arrays two slots, indices 0 and 1.
    ''' </summary>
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
    ''' <summary>
    ''' Indices run 0 to 21. SetDataOrigin maps several field numbers onto one slot, so the latest
    ''' scenario to set any of those fields is the one recorded.
    ''' </summary>
    Private mvarDataOrigin(21) As String
    Private mvarDataOriginDisplay(21) As String

    ''' <summary>
    ''' Builds the merged string one field at a time. IPos and ParentPos are cursors into
    ''' ScenarioString and ParentString, and the readers advance them, so the caller sees where each
    ''' string ended. The result is everything CompareDataString and the raw data builders appended.
    ''' Which field groups are read depends on ActionType and on the data versions.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String

        ' Only in EXE_Mode does a failing step get skipped, and the loop then carries on with the
        ' next field.
        If EXE_Mode Then On Error Resume Next

        Dim i, VarSize, varptr As Integer
        Dim BuildString As String
        Dim DataType, ParentDataType As Integer
        Dim VarString, ParentVarString As String
        Dim VarDataSource As datasourceEnum
        Dim EntryPos, VarLength, VarType As Integer
        Dim VarExists1 As Boolean

        BuildString = ""

        ' A negative ScenarioAppNum, the default of -1, means no version was supplied, so both
        ' sides take JctTypeVerNum (9 after construction). Because these parameters are ByRef, the
        ' caller's variables change too. This also makes field 56 be read from both strings.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        VarExists1 = False

        ' Fields 1 to 9 form the common block. Field 3 acts as a flag for the counted list, and
        ' field 9 holds that list's length.
        For i = 1 To 9
            Call GetStringData(ScenarioString, IPos, SepType, VarString, DataType, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentDataType, True)
            If (i = 9) Then
                ' get next length
                Call SetCounterFieldInfo(ActionType, 1, VarSize, IPos, ScenarioString, varptr, ParentPos, ParentString, SepType, VarString, ParentVarString, DataType, VarLength, 0)
                ' When field 3 was zero, the count is forced to zero so no list entries are
                ' carried forward.
                If VarExists1 = True Then
                    DataType = 0
                    VarString = "0"
                End If
            ElseIf (i = 3) Then
                ' The scenario's field 3 is used when present, otherwise the parent's. For
                ' example, a scenario value of 0 with ScenarioAppNum 6 and ScenarioDataVer 0 is
                ' rewritten to "1" and VarExists1 stays False; the same 0 from any other
                ' application or version sets VarExists1.
                If Not (String.IsNullOrEmpty(VarString)) Then
                    If CInteger(VarString, False) = 0 Then
                        If (ScenarioAppNum = 6 And ScenarioDataVer = 0) Then
                            VarString = ToSTR(1)
                        Else
                            VarExists1 = True
                        End If
                    End If
                ElseIf Not (String.IsNullOrEmpty(ParentVarString)) Then
                    If CInteger(ParentVarString, False) = 0 Then VarExists1 = True
                End If
            Else
                ' Resetting here means only the field 9 call hands CompareDataString a nonzero
                ' length.
                VarLength = 0
            End If
            Call CompareDataString(ActionType, BuildString, VarString, ParentVarString, VarDataSource, JctTypeDataSource, DataType, ParentDataType, VarLength)

            'Set the property data origin if the current property value was set by the scenario
            If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                Call SetDataOrigin(i, ScenarioName)
            End If
        Next i

        ' Reads the variable-length list sized from field 9, starting at entry position 1510.
        ' VarExists1 goes with it so a zero field 3 can suppress the list.
        EntryPos = 1510
        Call CompareVariableDataString(ActionType, 1, EntryPos, 1, BuildString, VarSize, IPos, ScenarioString, varptr, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, VarLength, VarExists1, -999)

        '
        ' Heat Exchanger specific properties
        '
        For i = 11 To 27

            Call GetStringData(ScenarioString, IPos, SepType, VarString, DataType, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentDataType, True)

            Call CompareDataString(ActionType, BuildString, VarString, ParentVarString, VarDataSource, JctTypeDataSource, DataType, ParentDataType, 0)

            'Set the property data origin if the current property value was set by the scenario

            If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                Call SetDataOrigin(i, ScenarioName)
            End If

        Next i

        '
        ' get the raw data key for heat rate curve fit
        '
        EntryPos = 28
        ' Field 28 is a raw data block. The scenario manager reads it from both strings itself,
        ' moves both cursors, sets VarDataSource and returns the text to append.
        VarString = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, VarDataSource, JctTypeDataSource, ScenarioName)
        BuildString = BuildString & VarString
        If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
            Call SetDataOrigin(EntryPos, ScenarioName)
        End If

        ' With ActionType 3, fields 29 and 30 are not read at all, so neither cursor moves past
        ' them.
        If (ActionType <> 3) Then
            For i = 29 To 30
                Call GetStringData(ScenarioString, IPos, SepType, VarString, DataType, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentDataType, True)
                Call CompareDataString(ActionType, BuildString, VarString, ParentVarString, VarDataSource, JctTypeDataSource, DataType, ParentDataType, 0)

                'Set the property data origin if the current property value was set by the scenario
                If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                    Call SetDataOrigin(i, ScenarioName)
                End If
            Next i
        End If

        If (VarType = 4) Then

            For i = 31 To 47
                Call GetStringData(ScenarioString, IPos, SepType, VarString, DataType, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentDataType, True)

                Call CompareDataString(ActionType, BuildString, VarString, ParentVarString, VarDataSource, JctTypeDataSource, DataType, ParentDataType, 0)

                'Set the property data origin if the current property value was set by the scenario
                If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                    Call SetDataOrigin(i, ScenarioName)
                End If
            Next i

        End If

        ' Reset so the second counted list, flagged by field 50 and counted by field 54, is judged
        ' only on its own flag.
        VarExists1 = False

        For i = 48 To 54
            Call GetStringData(ScenarioString, IPos, SepType, VarString, DataType, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentDataType, True)

            ' Field 54 is the count for the list read at entry 1555, handled the same way as field
            ' 9.
            If (i = 54) Then
                ' get next length
                Call SetCounterFieldInfo(ActionType, 1, VarSize, IPos, ScenarioString, varptr, ParentPos, ParentString, SepType, VarString, ParentVarString, DataType, VarLength, 0)
                If VarExists1 = True Then
                    DataType = 0
                    VarString = "0"
                End If
            ElseIf (i = 50) Then
                If Not (String.IsNullOrEmpty(VarString)) Then
                    If CInteger(VarString, False) = 0 Then VarExists1 = True
                ElseIf Not (String.IsNullOrEmpty(ParentVarString)) Then
                    If CInteger(ParentVarString, False) = 0 Then VarExists1 = True
                End If
            Else
                VarLength = 0
            End If

            Call CompareDataString(ActionType, BuildString, VarString, ParentVarString, VarDataSource, JctTypeDataSource, DataType, ParentDataType, 0)

            'Set the property data origin if the current property value was set by the scenario

            If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                Call SetDataOrigin(i, ScenarioName)
            End If

        Next i

        ' Second variable-length list, sized from field 54 and suppressed when field 50 was zero.
        EntryPos = 1555
        Call CompareVariableDataString(ActionType, 1, EntryPos, 1, BuildString, VarSize, IPos, ScenarioString, varptr, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, VarLength, VarExists1, -999)

        ' Next property

        If (ActionType <> 3) Then
            For i = 56 To 56
                If (ScenarioDataVer >= 2) Then
                    Call GetStringData(ScenarioString, IPos, SepType, VarString, DataType, True)
                Else
                    DataType = 1
                    VarString = ""
                End If

                If (ParentDataVer >= 2) Then
                    Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentDataType, True)
                Else
                    ParentDataType = 1
                    ParentVarString = ""
                End If
                Call CompareDataString(ActionType, BuildString, VarString, ParentVarString, VarDataSource, JctTypeDataSource, DataType, ParentDataType, 0)

                'Set the property data origin if the current property value was set by the scenario
                If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                    Call SetDataOrigin(i, ScenarioName)
                End If
            Next i
        End If

        ' Next property

        For i = 57 To 60
            Call GetStringData(ScenarioString, IPos, SepType, VarString, DataType, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentDataType, True)

            Call CompareDataString(ActionType, BuildString, VarString, ParentVarString, VarDataSource, JctTypeDataSource, DataType, ParentDataType, 0)

            'Set the property data origin if the current property value was set by the scenario

            If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                Call SetDataOrigin(i, ScenarioName)
            End If

        Next i

        ' Fields 61 to 81 are skipped entirely for ActionType 3, so the cursors stay where they
        ' are.
        If (ActionType <> 3) Then
            For i = 61 To 81
                Call GetStringData(ScenarioString, IPos, SepType, VarString, DataType, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentDataType, True)


                Call CompareDataString(ActionType, BuildString, VarString, ParentVarString, VarDataSource, JctTypeDataSource, DataType, ParentDataType, 0)

                'Set the property data origin if the current property value was set by the scenario

                If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                    Call SetDataOrigin(i, ScenarioName)
                End If

            Next i
        End If

        ' Fields 82 and 83 are further raw data blocks handled like field 28, and they are also
        ' skipped for ActionType 3.
        If (ActionType <> 3) Then
            EntryPos = 82
            VarString = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, VarDataSource, JctTypeDataSource, ScenarioName)
            BuildString = BuildString & VarString
            If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                Call SetDataOrigin(EntryPos, ScenarioName)
            End If
        End If

        If (ActionType <> 3) Then
            EntryPos = 83
            VarString = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, VarDataSource, JctTypeDataSource, ScenarioName)
            BuildString = BuildString & VarString
            If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                Call SetDataOrigin(EntryPos, ScenarioName)
            End If
        End If

        ' Fields 84 to 97 are the final group and are read for every ActionType.
        For i = 84 To 97

            Call GetStringData(ScenarioString, IPos, SepType, VarString, DataType, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentDataType, True)

            Call CompareDataString(ActionType, BuildString, VarString, ParentVarString, VarDataSource, JctTypeDataSource, DataType, ParentDataType, 0)

            'Set the property data origin if the current property value was set by the scenario
            If ((ActionType = 4) And (VarDataSource = datasourceEnum.datasourceScenario)) Then
                Call SetDataOrigin(i, ScenarioName)
            End If

        Next i

        BuildJctTypeScenarioData = BuildString

    End Function

    ''' <summary>
    ''' Maps a field number to its origin slot. Field numbers not listed, such as 7 and 41 onward,
    ''' record nothing. Several fields share a slot: fields 25, 26 and 27 all write slot 15, and
    ''' fields 2 and 24 both write slot 2.
    ''' </summary>
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error Resume Next


        'set the array holding the scenario that was used to set the slot for the field
        Select Case SlotNumber
            Case 1
                mvarDataOrigin(6) = ScenarioName
            Case 2, 24
                mvarDataOrigin(2) = ScenarioName
            Case 3 To 6
                mvarDataOrigin(4) = ScenarioName
            Case 8 To 10
                mvarDataOrigin(5) = ScenarioName
            Case 11, 12
                mvarDataOrigin(7) = ScenarioName
            Case 13, 14
                mvarDataOrigin(9) = ScenarioName
            Case 15, 16
                mvarDataOrigin(10) = ScenarioName
            Case 17, 18
                mvarDataOrigin(11) = ScenarioName
            Case 19, 20
                mvarDataOrigin(12) = ScenarioName
            Case 21, 22
                mvarDataOrigin(13) = ScenarioName
            Case 23
                mvarDataOrigin(14) = ScenarioName
            Case 25 To 27
                mvarDataOrigin(15) = ScenarioName
            Case 28
                mvarDataOrigin(17) = ScenarioName
            Case 29
                mvarDataOrigin(16) = ScenarioName
            Case 30
                mvarDataOrigin(18) = ScenarioName
            Case 31
                mvarDataOrigin(27) = ScenarioName
            Case 32
                mvarDataOrigin(28) = ScenarioName
            Case 33 To 40
                mvarDataOrigin(29) = ScenarioName
        End Select

    End Sub

    ''' <summary>
    ''' Version 9 set here is the value BuildJctTypeScenarioData falls back to when no scenario
    ''' application number is given.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        JctTypeName = JunctionTypeText(15)
        mvarMaxNumPipes = 2
        mvarNumMDParameters = 0
        JctTypeVerNum = 9
    End Sub
    ''' <summary>
    ''' Runs the initialize routine so every new instance starts with the type name, the pipe limit,
    ''' an empty parameter list and version 9.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Builds a 1-based parameter list with six identifiers inserted between the first NumBefore
    ''' and the remaining NumAfter entries of CommonArray. For example, NumBefore 3 and NumAfter 2
    ''' give a count of 11. Entries 1 to 3 come from CommonArray(1 to 3), entries 4 to 9 are 101,
    ''' 106, 102, 103, 104 and 105, and entries 10 and 11 come from CommonArray(4 to 5). Index 0 is
    ''' left unused.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        If EXE_Mode Then On Error Resume Next


        Dim i, NumNew As Integer

        NumNew = 6

        mvarNumMDParameters = NumBefore + NumNew + NumAfter

        'UPGRADE_WARNING: Lower bound of array mvarMDParameters was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F874A98-D6BA-4D11-8268-6DA3FA5154A4"'
        ReDim mvarMDParameters(mvarNumMDParameters)

        'Copy the array elements preceeding the new parameters
        For i = 1 To NumBefore
            mvarMDParameters(i) = CommonArray(i)
        Next i
        ' add the new parameters
        mvarMDParameters(NumBefore + 1) = 101
        ' 106 goes second, ahead of 102 to 105, so the list is not in numeric order.
        mvarMDParameters(NumBefore + 2) = 106
        mvarMDParameters(NumBefore + 3) = 102
        mvarMDParameters(NumBefore + 4) = 103
        mvarMDParameters(NumBefore + 5) = 104
        mvarMDParameters(NumBefore + 6) = 105


        ' now copy the array elements following the new parameters
        For i = 1 To NumAfter
            ' CommonArray is read from NumBefore + 1 onward, so the trailing entries shift up by
            ' six positions in the new array.
            mvarMDParameters(NumBefore + NumNew + i) = CommonArray(NumBefore + i)
        Next i


    End Sub

    ''' <summary>
    ''' Sets the count to zero and replaces the array with a fresh two-slot one, dropping its old
    ''' contents.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()
        If EXE_Mode Then On Error Resume Next


        mvarNumMDParameters = 0

        ReDim mvarMDParameters(1)
    End Sub

    ''' <summary>
    ''' Returns the parameter unchanged.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        ConvertI4MDParam = OldI4Param
    End Function

    ''' <summary>
    ''' Drops the references held in mvarMDStore and mvarHexTubeObj.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
        mvarHexTubeObj = Nothing
    End Sub
    ''' <summary>
    ''' Keeps the raw data manager's reference for this junction in the current scenario in step
    ''' with the curve fit type. Types 1 and 2 add the reference, and if the manager returns 0 the
    ''' caller's key becomes "None". Any other type removes the reference and sets the key to
    ''' "None". An empty key does nothing.
    ''' </summary>
    Public Sub UpdateHeatRateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)
        If EXE_Mode Then On Error Resume Next

        If Not EmptyString(RawDataKey) Then

            Dim Success As Integer

            If HeatRateCurveFitType = 1 Then
                Success = ComponentData.RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ComponentData.ScenarioMgr.CurrentNumber, DeviceTypeEnum.JunctionDeviceType)
                If Success = 0 Then
                    RawDataKey = "None"
                End If
            ElseIf HeatRateCurveFitType = 2 Then
                Success = ComponentData.RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ComponentData.ScenarioMgr.CurrentNumber, DeviceTypeEnum.JunctionDeviceType)
                If Success = 0 Then
                    RawDataKey = "None"
                End If
            Else
                ComponentData.RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ComponentData.ScenarioMgr.CurrentNumber)
                RawDataKey = "None"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Built on the first read and then reused, so every later read returns the same two-entry
    ''' dictionary.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions() As Dictionary(Of GlobalDeclarations.SpecCondEnum, String)

        Get

            If mvarSpecialConditionOptions Is Nothing Then

                mvarSpecialConditionOptions = New Dictionary(Of GlobalDeclarations.SpecCondEnum, String)

                mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_NONE, "None")
                mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_OPEN, "No Heat Transfer")

            End If

            Return mvarSpecialConditionOptions

        End Get

    End Property

    ''' <summary>
    ''' Rejects the data only when transient data exists, steady and transient data disagree, and
    ''' the system curve is not fixed-flow. The returned value reflects only that check. Every
    ''' message in ErrorList, including any the caller passed in, is also stored as a property
    ''' definition with status 0. If an exception occurs, the function leaves the Try block without
    ''' reaching a Return and so yields False.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean

        Dim DataAccepted As Boolean
        Dim PropData, Errors() As String
        Dim i As Integer

        DataAccepted = True

        Try

            If Parent.TransientDataExists() Then
                If (Not SteadyTransientConsistent(Parent, PropData, True)) AndAlso
                    (Not Parent.SystemCurveIsFixedFlow) Then
                    'send the error message back to the calling routine
                    DataAccepted = False
                    ' The message from SteadyTransientConsistent begins with a two-character
                    ' separator, which is dropped before it is appended.
                    PropData = PropData.Substring(2)            'Get rid of the separator
                    ErrorList = ErrorList & PropData
                End If
            End If

            If ErrorList.Length > 0 Then
                ' For example, "xxA" & vbCrLf & "xxB" & vbCrLf splits into "xxA", "xxB" and an
                ' empty last piece. The loop runs for indices 0 and 1 and stores "A" and "B".
                Errors = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
                ' Each message is taken to end in vbCrLf, so the last piece of the split is
                ' skipped.
                For i = 0 To Errors.Count - 2
                    'Store the - property not defined message 
                    mvarNumPropDefs += 1
                    ' Each message grows both arrays by one, keeping earlier entries. Index
                    ' mvarNumPropDefs is 1-based, so slot 0 stays unused.
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    ' Mid from position 3 drops each message's first two characters.
                    mvarPropDefString(mvarNumPropDefs) = Mid(Errors(i), 3)          'Remove the bullet and space
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next i
            End If

            Return DataAccepted

        Catch ex As Exception
            Exit Try
        End Try


    End Function


End Class
