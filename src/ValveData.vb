' Checks a valve junction's input before simulation and builds or compares its scenario data
' string. JctPropertiesOK appends one name to mvarPropDefString and one 0/1 status to
' mvarPropDefStatus for each property it checks, and returns False once any required item fails.
' It only increments mvarNumPropDefs, so the caller sets the starting count and its new entries
' follow any earlier ones. BuildJctTypeScenarioData walks a fixed sequence of numbered slots,
' reading matching fields from the scenario string and the parent string and handing each pair to
' CommonStrings.CompareDataString, so its slot order must match the saved layout.
' Class_Initialize_Renamed sets the type name, the pipe limit and the version number that
' BuildJctTypeScenarioData falls back to.
Partial Friend Class Valve
	' AbsoluteTime counts the events: 1 = one event (X1), 2 = two events (X2), as in AssignedFlow.
    Private Const AbsoluteTimeAtX1Time As Integer = 1
    Private Const AbsoluteTimeAtX2Time As Integer = 2

    ''' <summary>
    ''' Returns the accumulated ControlData flag: it starts True and each failing required check
    ''' sets it False, while later checks keep running so every applicable property still gets a
    ''' status entry. A status of 0 marks a bad entry even when the failure is tolerated. Parent is
    ''' read only for its RawDataFileName in the curve-fit check.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        Dim ControlData As Boolean
        Dim OKToSimulate As Boolean
        Dim CheckOK As Boolean
        Dim ii As Integer
        Dim jj As Integer
        Dim LocalAllowExtendedResults As Boolean
        Dim DataPtr As Integer
        Dim TempSingle As Single
        Dim SavedEventParameter As TransientEventCodes

        ' Works on a copy, so the caller's AllowExtendedResults is read but never changed here.
        LocalAllowExtendedResults = AllowExtendedResults

        OKToSimulate = True
        ControlData = True
        ' A pressure exit requires back pressure units to exist, and also back temperature units
        ' when heat transfer is modeled.
        If ExitType = PipeExitType.exitPressure Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Back Pressure"
            If Not CommonStrings.UnitsExist((BackPressureUnits)) Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

            If IsHeatTransferModeled() Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Back Temperature"
                If Not CommonStrings.UnitsExist((BackTemperatureUnits)) Then
                    ControlData = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            End If
        End If

        ' For Darby 3K only the user-entered variant has entries checked here; other Darby 3K
        ' variants add no entry.
        If LossType = GlobalDeclarations.lossModelEnum.lossModelDarby3K Then
            'for the original code this was never needed

            If Darby3KLossType = GlobalDeclarations.darby3KLossTypeValveEnum.darby3KLossTypeValveUser Then  'needed since the cases below were range Select Cases
                ' Each of K1, Ki and Kd must be zero or more. A negative value always sets status
                ' 0, but it fails the whole check only when extended results are not allowed; for
                ' example K1 = -1 with AllowExtendedResults True gives status 0 and ControlData
                ' stays True.
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "K1"
                If (mvarUserLossValue < 0.0!) Then
                    If LocalAllowExtendedResults = False Then
                        ControlData = False
                    End If
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If

                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Ki"
                If (mvarUserLossValue2 < 0.0!) Then
                    If LocalAllowExtendedResults = False Then
                        ControlData = False
                    End If
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If

                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Kd"
                If (mvarUserLossValue3 < 0.0!) Then
                    If LocalAllowExtendedResults = False Then
                        ControlData = False
                    End If
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If

            End If 'special case for Variable K coefficient valve

        ElseIf LossType = GlobalDeclarations.lossModelEnum.lossModelEquivLength Then  'use jct data as length
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Equivalent Length"
            ' The equivalent length fails when negative or when its units read "None"; as with
            ' Darby 3K, extended results let the failure through with status 0.
            If mvarUserLossValue < 0.0! Or EquivLengthUnits = "None" Then
                If LocalAllowExtendedResults = False Then
                    ControlData = False
                End If
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        Else    'all other loss types
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Loss Value"
            Select Case LossType

                Case GlobalDeclarations.lossModelEnum.lossModelKv_metric, GlobalDeclarations.lossModelEnum.lossModelSpecific
                    If CvKvFromTable = 0 Then
                        ' Zero is accepted only when the valve source is characteristic, and a
                        ' negative value always fails. For example a loss value of 0 with a
                        ' characteristic source gives status 1, while the same 0 with any other
                        ' source gives status 0 and fails.
                        If (mvarUserLossValue <= 0.0! And ValveSource <> GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic) Or mvarUserLossValue < 0.0! Then
                            ControlData = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Else    'use table %
                        ' When CvKvFromTable is nonzero the percent open is checked instead, with
                        ' the same zero and negative rule as the loss value.
                        If (PctOpen <= 0.0! And ValveSource <> GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic) Or PctOpen < 0.0! Then
                            ControlData = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    End If
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "xT"
                    ' xT must be positive, and a characteristic valve source also needs at least
                    ' two valid points on XAxisIndex of the open percentage data; both cases share
                    ' the single xT status slot.
                    If mvarXTUser <= 0.0! Then
                        ControlData = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        If (ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic AndAlso OpenPctInfo.GetNumValidPoints((XAxisIndex)) < 2) Then
                            ControlData = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    End If

                    ' Kv adds nothing more here; only Cv adds a reference density entry.
                    If LossType = GlobalDeclarations.lossModelEnum.lossModelKv_metric Then 'Kv only
                    ElseIf LossType = GlobalDeclarations.lossModelEnum.lossModelSpecific Then
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "Reference Density"
                        ' NoCorrection and WaterAtSTP always pass; a user value needs a positive
                        ' number and known units. Any other RefDensityType matches no case and
                        ' leaves this status slot without a value from this call.
                        Select Case RefDensityType
                            Case GlobalDeclarations.refdensityEnum.NoCorrection
                                mvarPropDefStatus(mvarNumPropDefs) = 1
                            Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                                mvarPropDefStatus(mvarNumPropDefs) = 1
                            Case GlobalDeclarations.refdensityEnum.UserSpecified
                                If RefDensityUserValue <= 0.0! Or Not CommonStrings.UnitsExist((RefDensityUserUnits)) Then
                                    ControlData = False
                                    mvarPropDefStatus(mvarNumPropDefs) = 0
                                Else
                                    mvarPropDefStatus(mvarNumPropDefs) = 1
                                End If
                        End Select '2nd RefDensityType
                    End If '1st LossType

                Case GlobalDeclarations.lossModelEnum.lossModelKConstant
                    ' A negative constant K always gets status 0, but fails the whole check only
                    ' for a user valve source or when extended results are not allowed.
                    If mvarUserLossValue < 0.0! Then
                        If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceUser Or LocalAllowExtendedResults = False Then
                            ControlData = False
                        End If
                        mvarPropDefStatus(mvarNumPropDefs) = 0

                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If

                Case GlobalDeclarations.lossModelEnum.lossModelPolynomial, GlobalDeclarations.lossModelEnum.lossModelCvPolynomial

                    ' XY interpolation passes when the parent's raw data file resolves to a data
                    ' set index above 0 holding more than one point. Other fit types pass when any
                    ' of the first NumCurveFitConsts constants is nonzero, so all zeros (for
                    ' example 0, 0, 0) fails.
                    CheckOK = False
                    If CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation Then
                        DataPtr = ComponentData.RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
                        If DataPtr > 0 Then
                            If ComponentData.RawDataManager(DataPtr).NumDataPoints > 1 Then CheckOK = True
                        End If
                    Else
                        For ii = 0 To NumCurveFitConsts - 1
                            If Not mvarCurveFitConstant(ii) = 0.0! Then
                                CheckOK = True
                                Exit For
                            End If
                        Next ii
                    End If

                    If CheckOK = False Then
                        ControlData = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If

            End Select '2nd LossType

        End If
    
        ' Reduced port data needs a positive diameter and inlet angle. The Not form also rejects a
        ' NaN value, since NaN compares False to 0.
        If UseRedPortLoss Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Reduced Port Diamater"
            If Not PortDia > 0.0! Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Reduced Port Inlet Angle"
            If Not InletAngle > 0.0! Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Reduced Port Outlet Angle"
            ' The outlet angle may be zero or negative only when AngleSame is set.
            If Not OutletAngle > 0.0! And Not AngleSame Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

        End If

        ' Only a user-entered area or diameter needs a positive base value with known units; other
        ' base area types add no entry.
        If mvarBaseAreaType = GlobalDeclarations.BaseAreaTypeEnum.baseareaUserArea Or mvarBaseAreaType = GlobalDeclarations.BaseAreaTypeEnum.baseareaUserDiameter Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Base Area"
            If (mvarBaseAreaValue <= 0.0! Or Not CommonStrings.UnitsExist((mvarBaseAreaUnits))) Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        ' The first event's value units are checked only when its parameter is a time or absolute
        ' time type. The entry label depends on whether one event or two events are defined.
        If (AbsoluteTime >= AbsoluteTimeAtX1Time And (Pipe_Mod.EventParameterType(EventParameter(0)) = ParameterTypeEnum.ParameterTime Or Pipe_Mod.EventParameterType(EventParameter(0)) = ParameterTypeEnum.ParameterAbsoluteTime)) Then
            If AbsoluteTime = AbsoluteTimeAtX1Time Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Value"
            Else    'two events
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Value"
            End If

            If Not CommonStrings.UnitsExist(EventValueUnits(0)) Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        ' Same unit check for the second event, reached only when AbsoluteTime marks two events.
        If AbsoluteTime >= AbsoluteTimeAtX2Time And (Pipe_Mod.EventParameterType(EventParameter(1)) = ParameterTypeEnum.ParameterTime Or Pipe_Mod.EventParameterType(EventParameter(1)) = ParameterTypeEnum.ParameterAbsoluteTime) Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Value"
            If Not CommonStrings.UnitsExist(EventValueUnits(1)) Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        ' An event operator of OperatorNone or below zero fails unless the event is a
        ' multi-condition, whose operator field holds a list number instead of a comparison.
        If AbsoluteTime >= AbsoluteTimeAtX1Time Then
            If AbsoluteTime = AbsoluteTimeAtX1Time Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Operator"
            Else    'two events
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
            End If
            If (EventOperator(0) = TransientEventOperator.OperatorNone Or EventOperator(0) < 0) And EventParameter(0) <> TransientEventCodes.MultiConditionCode Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= AbsoluteTimeAtX2Time Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
            If (EventOperator(1) = TransientEventOperator.OperatorNone Or EventOperator(1) < 0) And EventParameter(1) <> TransientEventCodes.MultiConditionCode Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        Dim TempSimple As TransientEventSimple
        ' For a multi-condition first event, a positive EventOperator(0) selects the list entry
        ' keyed "M" plus the number padded to three digits, for example 7 gives "M007". If the
        ' number is not above 0 or the key is absent, this status slot gets no value from this
        ' call.
        If AbsoluteTime >= AbsoluteTimeAtX1Time AndAlso EventParameter(0) = TransientEventCodes.MultiConditionCode Then
            If AbsoluteTime = AbsoluteTimeAtX1Time Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"

            Else    'two events
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
            End If
            If EventOperator(0) > 0 Then    'must check after all other events are defined
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(0), "000")) Then
                    Dim TempMulti As TransientEventMultiCondition = TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(0), "000"))
                    For Each CurrentKey As String In TempMulti.Events
                        ' Each key in the multi-condition's Events is looked up in the simple
                        ' event list. Status is set to 1 for each passing event, so it stays 1
                        ' only if the loop ends without an equal-to event.
                        TempSimple = TransientEventMod.TransientEventSimpleList(CurrentKey)
                        ' A multi-condition may not contain a simple event that uses equal-to.
                        ' The first such event marks the status slot and ends the check.
                        If TempSimple.Data.EventOperator = GlobalDeclarations.operatorEnum.operatorEqualTo Then
                            ControlData = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next
                End If
            End If
        End If

        ' Same multi-condition check for the second event, using EventOperator(1) and its own
        ' status slot.
        If AbsoluteTime >= AbsoluteTimeAtX2Time AndAlso EventParameter(1) = TransientEventCodes.MultiConditionCode Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"
            If EventOperator(1) > 0 Then    'must check after all other events are defined
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(1), "000")) Then
                    Dim TempMulti As TransientEventMultiCondition = TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(1), "000"))
                    For Each CurrentKey As String In TempMulti.Events
                        TempSimple = TransientEventMod.TransientEventSimpleList(CurrentKey)
                        ' As for the first event, the first simple event using equal-to sets
                        ' status 0, fails the check and stops the loop.
                        If TempSimple.Data.EventOperator = GlobalDeclarations.operatorEnum.operatorEqualTo Then
                            ControlData = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next
                End If
            End If
        End If

        ' When xT comes from the table, the open percentage table must hold at least one data
        ' point.
        If XtSource = 1 Then    'xT from table
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Open Percentage Table"
            If Not mvarOpenPctInfo.NumDataPoints > 0 Then
                ControlData = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        ' True only if no required check set ControlData to False.
        Return ControlData

    End Function

    ''' <summary>
    ''' Builds the result by reading the scenario and parent strings field by field in slot order
    ''' and appending each comparison to the result. ActionType selects how CommonStrings treats
    ''' each pair, and 3 skips the blocks guarded by Not ActionType = 3. IPos and ParentPos are
    ''' passed ByRef to every reader, so each step reads fields in order and any added or removed
    ''' slot would misalign every later field.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, _
                                    ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, _
                                    ByRef JctTypeDataSource As GlobalDeclarations.datasourceEnum, Optional ByRef ScenarioName As String = "", _
                                    Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, _
                                    Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        'this routine builds all of the model input data and control parameters to be saved as scenario data
        'it searches the Junction and Junction variable for all model data
        Dim ModelIOData As String
        Dim ModelParentData As String
        Dim ScenarioItemCount As Integer
        Dim ParentItemCount As Integer
        Dim ModelIOInteger As Integer
        Dim ModelParentInteger As Integer
        Dim ModelParentString As String
        Dim ModelIOSingle As Single
        Dim ModelParentSingle As Single
        Dim ModelIOYesNo As Boolean
        Dim ModelParentYesNo As Boolean
        Dim FileDataArrayPos As Integer
        Dim TempString2 As String

        Dim DataSource As GlobalDeclarations.datasourceEnum
        Dim SaveActionType As Integer
        Dim Index As Integer
        Dim slotnumber As Integer
        Dim VariableVersionHasChanged As Boolean

        ' In EXE mode a failing statement is skipped and the build continues with whatever the
        ' result holds at that point.
        If EXE_Mode Then On Error Resume Next
        'note that this assumes the data have already been validated

        BuildJctTypeScenarioData = ""
        ' With the default ScenarioAppNum of -1 both data versions take the current JctTypeVerNum;
        ' after Class_Initialize_Renamed that is 11, so the ScenarioDataVer < 2 block below is
        ' skipped.
        If ScenarioAppNum < 0 Then  'called from routine other than save scenario
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        VariableVersionHasChanged = False

        ' First block: slots 1 to 9, with slot 9 holding the size of the variable-length array
        ' that follows.
        slotnumber = 1
        Do
            GetStringData(ScenarioString, IPos, SepType, ModelIOData, ModelIOInteger)
            GetStringData(ParentString, ParentPos, SepType, ModelParentData, ModelParentInteger)
            ' SetCounterFieldInfo handles the count field. If slot 3 flagged a version change, the
            ' scenario count is forced to 0 so no array items are taken from it.
            If slotnumber = 9 Then  'write the array size
                CommonStrings.SetCounterFieldInfo(ActionType, 1, ScenarioItemCount, IPos, ScenarioString, ParentItemCount, ParentPos, ParentString, SepType, ModelIOData, ModelParentData, ModelIOInteger, SaveActionType, 0)
                If VariableVersionHasChanged Then   'this combination may drop out as difference in file versions is resolved
                    ModelIOInteger = 0
                    ModelIOData = "0"
                End If

            ElseIf slotnumber = 3 Then

                ' Slot 3 holds the valve type. A scenario value of 0 is rewritten to 1 when
                ' ScenarioAppNum is 6 and ScenarioDataVer is 0, and otherwise flags a version
                ' change. When the scenario field is empty, a parent value of 0 flags the change
                ' instead.
                If Not String.IsNullOrEmpty(ModelIOData) Then
                    If CommonNumbers.CInteger((ModelIOData)) = 0 Then  'Valve Type
                        If ScenarioAppNum = 6 And ScenarioDataVer = 0 Then
                            ModelIOData = CommonStrings.ToSTR(1)
                        Else
                            VariableVersionHasChanged = True
                        End If
                    End If
                ElseIf Not String.IsNullOrEmpty(ModelParentData) Then
                    If CommonNumbers.CInteger((ModelParentData)) = 0 Then   'Valve Type
                        VariableVersionHasChanged = True
                    End If
                End If

            Else
                ' Only the counter slot passes a nonzero SaveActionType, so it is cleared for
                ' every other slot.
                SaveActionType = 0
            End If

            ' Compares the scenario field with the parent field and appends the outcome to the
            ' result built so far; DataSource reports where the value came from.
            CommonStrings.CompareDataString(ActionType, BuildJctTypeScenarioData, ModelIOData, ModelParentData, DataSource, JctTypeDataSource, ModelIOInteger, ModelParentInteger, SaveActionType)
            ' With ActionType 4, a value taken from the scenario records its slot and the scenario
            ' name through SetDataOrigin.
            If ActionType = 4 Then
                If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(slotnumber, ScenarioName)
            End If
            slotnumber = slotnumber + 1
        Loop Until slotnumber > 9

        FileDataArrayPos = 810  'this should be handled differently

        ' Handles the variable-length array sized at slot 9 at FileDataArrayPos 810, passing the
        ' version flag so it can react to the changed layout.
        CommonStrings.CompareVariableDataString(ActionType, 1, FileDataArrayPos, 1, BuildJctTypeScenarioData, ScenarioItemCount, IPos, ScenarioString, ParentItemCount, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, SaveActionType, VariableVersionHasChanged)

        ' Slot numbering resumes at 11 after the variable-length array.
        slotnumber = 11

        'need special handling for this loop.  Data may not be in same order as it was saved, so need to find one of the missing data values
        Do
            GetStringData(ScenarioString, IPos, SepType, ModelIOData, ModelIOInteger)
            GetStringData(ParentString, ParentPos, SepType, ModelParentData, ModelParentInteger)
            ' Slot 11 holds the pressure input type and follows the same rule as slot 3: 0 becomes
            ' 1 for ScenarioAppNum 6 and version 0, and otherwise sets the version-change flag.
            If slotnumber = 11 Then
                'this is for both versions of the file
                If Not String.IsNullOrEmpty(ModelIOData) Then
                    If CommonNumbers.CInteger((ModelIOData)) = 0 Then   'pressure input type
                        If ScenarioAppNum = 6 And ScenarioDataVer = 0 Then
                            ModelIOData = CommonStrings.ToSTR(1)
                        Else
                            VariableVersionHasChanged = True
                        End If
                    End If
                ElseIf Not String.IsNullOrEmpty(ModelParentData) Then
                    If CommonNumbers.CInteger((ModelParentData)) = 0 Then   'back pressure input type
                        VariableVersionHasChanged = True
                    End If
                End If
                'this is only for older versions of file (if mvarJctTypeVerNum < 2), ignore extra fields if possible
            ElseIf slotnumber = 12 And VariableVersionHasChanged = True And Not String.IsNullOrEmpty(ModelIOData) Then 'old equiv length
                ' After a version change, a non-empty scenario value in slot 12 becomes "0" and
                ' one in slot 13 becomes "None", so the older fields carry no value into the
                ' comparison.
                ModelIOInteger = 0
                ModelIOData = "0"
            ElseIf slotnumber = 13 And VariableVersionHasChanged = True And Not String.IsNullOrEmpty(ModelIOData) Then
                ModelIOInteger = 0
                ModelIOData = "None"
            End If
            CommonStrings.CompareDataString(ActionType, BuildJctTypeScenarioData, ModelIOData, ModelParentData, DataSource, JctTypeDataSource, ModelIOInteger, ModelParentInteger, 0)
            If ActionType = 4 Then
                If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(slotnumber, ScenarioName)
            End If
            slotnumber = slotnumber + 1
        Loop Until slotnumber > 24
        ' Position 25 is the slot just after the 11 to 24 loop and stands for the raw data block
        ' read next.
        FileDataArrayPos = 25

        ' The raw data block is built by ScenarioMgr from the same strings and positions, and its
        ' text is appended to the result.
        ModelIOData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioData = BuildJctTypeScenarioData & ModelIOData

        If ActionType = 4 Then
            If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(FileDataArrayPos, ScenarioName)
        End If

        ' ActionType 3 skips slots 26 to 52, so its field sequence goes straight from the raw data
        ' block at 25 to slot 53.
        If Not ActionType = 3 Then  'these need to be handled for old scenario file types

            slotnumber = 26
            Do
                GetStringData(ScenarioString, IPos, SepType, ModelIOData, ModelIOInteger)
                GetStringData(ParentString, ParentPos, SepType, ModelParentData, ModelParentInteger)
                ' Slot 27 is the count field for the second variable-length array, which is
                ' handled at FileDataArrayPos 828 with no version-change flag.
                If slotnumber = 27 Then
                    CommonStrings.SetCounterFieldInfo(ActionType, 1, ScenarioItemCount, IPos, ScenarioString, ParentItemCount, ParentPos, ParentString, SepType, ModelIOData, ModelParentData, ModelIOInteger, SaveActionType, 0)
                Else
                    SaveActionType = 0
                End If
                CommonStrings.CompareDataString(ActionType, BuildJctTypeScenarioData, ModelIOData, ModelParentData, DataSource, JctTypeDataSource, ModelIOInteger, ModelParentInteger, SaveActionType)
                If ActionType = 4 Then
                    If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(slotnumber, ScenarioName)
                End If
                slotnumber = slotnumber + 1
            Loop Until slotnumber > 27

            FileDataArrayPos = 828  'this should be handled differently
            CommonStrings.CompareVariableDataString(ActionType, 1, FileDataArrayPos, 1, BuildJctTypeScenarioData, ScenarioItemCount, IPos, ScenarioString, ParentItemCount, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, SaveActionType, False)

            slotnumber = 29
            Do
                GetStringData(ScenarioString, IPos, SepType, ModelIOData, ModelIOInteger)
                GetStringData(ParentString, ParentPos, SepType, ModelParentData, ModelParentInteger)
                CommonStrings.CompareDataString(ActionType, BuildJctTypeScenarioData, ModelIOData, ModelParentData, DataSource, JctTypeDataSource, ModelIOInteger, ModelParentInteger, 0)
                If ActionType = 4 Then
                    If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(slotnumber, ScenarioName)
                End If
                slotnumber = slotnumber + 1
            Loop Until slotnumber > 29
        End If

        '30 to 33 not read by older version of the software
        If ScenarioDataVer < 2 Then
            ' For scenario data versions below 2, four fields under slot numbers 30 to 33 are read
            ' here, before the 30 to 50 loop reads its own fields.
            If Not ActionType = 3 Then  'these need to be handled for old scenario file types
                slotnumber = 30
                Do
                    GetStringData(ScenarioString, IPos, SepType, ModelIOData, ModelIOInteger)
                    GetStringData(ParentString, ParentPos, SepType, ModelParentData, ModelParentInteger)
                    CommonStrings.CompareDataString(ActionType, BuildJctTypeScenarioData, ModelIOData, ModelParentData, DataSource, JctTypeDataSource, ModelIOInteger, ModelParentInteger, 0)
                    If ActionType = 4 Then
                        If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(slotnumber, ScenarioName)
                    End If
                    slotnumber = slotnumber + 1
                Loop Until slotnumber > 33
            End If
        End If

        If Not ActionType = 3 Then  'these need to be handled for old scenario file types
            ' Reads 21 fields, one for each slot from 30 through 50.
            slotnumber = 30
            Do
                GetStringData(ScenarioString, IPos, SepType, ModelIOData, ModelIOInteger)
                GetStringData(ParentString, ParentPos, SepType, ModelParentData, ModelParentInteger)
                CommonStrings.CompareDataString(ActionType, BuildJctTypeScenarioData, ModelIOData, ModelParentData, DataSource, JctTypeDataSource, ModelIOInteger, ModelParentInteger, 0)
                If ActionType = 4 Then
                    If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(slotnumber, ScenarioName)
                End If
                slotnumber = slotnumber + 1
            Loop Until slotnumber > 50
        End If

        If Not ActionType = 3 Then
            ' Slots 51 and 52 are each a raw data block built by ScenarioMgr, again skipped for
            ' ActionType 3.
            FileDataArrayPos = 51
            ModelIOData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
            BuildJctTypeScenarioData = BuildJctTypeScenarioData & ModelIOData
            If ActionType = 4 Then
                If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(FileDataArrayPos, ScenarioName)
            End If

        End If

        If Not ActionType = 3 Then
            FileDataArrayPos = 52
            ModelIOData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
            BuildJctTypeScenarioData = BuildJctTypeScenarioData & ModelIOData
            If ActionType = 4 Then
                If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(FileDataArrayPos, ScenarioName)
            End If

        End If

        ' Slots 53 and onward are read for every ActionType.
        slotnumber = 53
        Do
            GetStringData(ScenarioString, IPos, SepType, ModelIOData, ModelIOInteger)
            GetStringData(ParentString, ParentPos, SepType, ModelParentData, ModelParentInteger)
            CommonStrings.CompareDataString(ActionType, BuildJctTypeScenarioData, ModelIOData, ModelParentData, DataSource, JctTypeDataSource, ModelIOInteger, ModelParentInteger, 0)
            If ActionType = 4 Then
                If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(slotnumber, ScenarioName)
            End If
            slotnumber = slotnumber + 1
        Loop Until slotnumber > 54

        ' The raw data block at slot 55 is read for every ActionType, unlike those at 51 and 52.
        FileDataArrayPos = 55
        ModelIOData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioData = BuildJctTypeScenarioData & ModelIOData
        If ActionType = 4 Then
            If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(FileDataArrayPos, ScenarioName)
        End If

        ' Slots 56 to 79 and then 80 to 84 each read one field from both strings, ending the
        ' sequence at slot 84.
        slotnumber = 56
        Do
            GetStringData(ScenarioString, IPos, SepType, ModelIOData, ModelIOInteger)
            GetStringData(ParentString, ParentPos, SepType, ModelParentData, ModelParentInteger)
            CommonStrings.CompareDataString(ActionType, BuildJctTypeScenarioData, ModelIOData, ModelParentData, DataSource, JctTypeDataSource, ModelIOInteger, ModelParentInteger, 0)
            If ActionType = 4 Then
                If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(slotnumber, ScenarioName)
            End If
            slotnumber = slotnumber + 1
        Loop Until slotnumber > 79

        slotnumber = 80
        Do
            GetStringData(ScenarioString, IPos, SepType, ModelIOData, ModelIOInteger)
            GetStringData(ParentString, ParentPos, SepType, ModelParentData, ModelParentInteger)
            CommonStrings.CompareDataString(ActionType, BuildJctTypeScenarioData, ModelIOData, ModelParentData, DataSource, JctTypeDataSource, ModelIOInteger, ModelParentInteger, 0)
            If ActionType = 4 Then
                If DataSource = GlobalDeclarations.datasourceEnum.datasourceScenario Then SetDataOrigin(slotnumber, ScenarioName)
            End If
            slotnumber = slotnumber + 1
        Loop Until slotnumber > 84

    End Function

    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)

        If EXE_Mode Then On Error Resume Next
        Exit Sub    'replace this routine since it is never really used

    End Sub

    ''' <summary>
    ''' Sets the junction type name from entry 8 of JunctionTypeText and allows at most two pipes.
    ''' JctTypeVerNum of 11 becomes the data version in BuildJctTypeScenarioData whenever no
    ''' ScenarioAppNum is given.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        'set the JctType to the corresponding object
        JctTypeName = JunctionTypeText(8)
        'code segment added here since this initialization equests the description of the junction including the max number of pipes.
        mvarMaxNumPipes = 2
        mvarNumMDParameters = 0 'this may be modified later
        JctTypeVerNum = 11
    End Sub


End Class
