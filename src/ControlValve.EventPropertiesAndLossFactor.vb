' Supplies control-valve behaviour that depends on the parent junction and its pipes, reached
' through ParentJctIndex into the shared JctObj and PipeObj arrays. Setting ID or IDUnits rebuilds
' IDSolver and calls UpdateLossFactor, which writes ZetaSum, FP, XtSolver and XtpSolver from the
' valve bore, the adjoining pipe diameters and the full-open loss inputs. Transient event settings
' are stored in parallel arrays indexed by event slot, and GetTransientTextData reads them back as
' a tab-indented text report. ChangeJctSpecificParams validates a requested change against the
' current value before storing it, GetFullOpenDP estimates the full-open pressure drop for a given
' mass flow, and ReviewValveCondition latches failure flags during a run.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class ControlValve

    'Current states of control valve
    '0 - Normal Control State
    '1 - Added then deleted control valve previously existed - use same inputs
    '2 - Control valve failed - valve position is no longer controllable - set parent junction to fully closed

    'Event First/Second Object indexes (updated when model is created)
    'Runtime variables used to determine changes in control valve operating conditions

    Public Function getDensity(Optional ByRef Location As Integer = 0) As Single
        ' Location 0 combines both sides of the valve, 1 uses the pipe in junction slot 1, and 2
        ' uses the pipe in slot 2. Any other Location matches no Case below, so the function
        ' returns the default 0.
        Dim p1 As Integer
        Dim p2 As Integer
        Dim Rho1 As Single
        Dim Rho2 As Single
        Rho1 = 0
        Rho2 = 0

        ' The slot 1 pipe's density is read from its end index 2, and the slot 2 pipe's density
        ' from its end index 1.
        If Location = 0 Or Location = 1 Then
            If JctObj(ParentJctIndex).NumberOfPipes > 0 Then
                p1 = 0
                ' The stored pipe index is used only when it is nonzero and not above
                ' MaxPipeIndex. Otherwise the pipe is looked up by its tag number, and if both are
                ' zero p1 stays 0 and no density is read.
                If JctObj(ParentJctIndex).PipeIndex(1) <> 0 And MaxPipeIndex >= JctObj(ParentJctIndex).PipeIndex(1) Then
                    p1 = JctObj(ParentJctIndex).PipeIndex(1)
                ElseIf JctObj(ParentJctIndex).PipeNumber(1) <> 0 Then
                    p1 = PipeIndexFromTag(JctObj(ParentJctIndex).PipeNumber(1))
                End If
                If p1 <> 0 Then Rho1 = PipeObj(p1).OutputRhoStatic(2)
            End If
            ' A missing pipe, a junction with no pipes, or a nonpositive density all fall back to
            ' 0.07, so callers never receive zero or a negative value for a side they asked for.
            If Rho1 <= 0 Then Rho1 = 0.07
        End If

        If Location = 0 Or Location = 2 Then
            If JctObj(ParentJctIndex).NumberOfPipes > 0 Then
                p2 = 0
                If JctObj(ParentJctIndex).PipeIndex(2) <> 0 And MaxPipeIndex >= JctObj(ParentJctIndex).PipeIndex(2) Then
                    p2 = JctObj(ParentJctIndex).PipeIndex(2)
                ElseIf JctObj(ParentJctIndex).PipeNumber(2) <> 0 Then
                    p2 = PipeIndexFromTag(JctObj(ParentJctIndex).PipeNumber(2))
                End If
                If p2 <> 0 Then Rho2 = PipeObj(p2).OutputRhoStatic(1)
            End If
            If Rho2 <= 0 Then Rho2 = 0.07
        End If


        ' Example: Rho1 = 0.08 and the slot 2 pipe is missing, so Rho2 becomes 0.07. Location 0
        ' then returns Avg_S(0.08, 0.07), and Location 1 returns 0.08.
        Select Case Location
            Case 0
                getDensity = Avg_S(Rho1, Rho2)
            Case 1
                getDensity = Rho1
            Case 2
                getDensity = Rho2
        End Select

    End Function

    ''' <summary>
    ''' Slots are indexed by event number. GetTransientTextData reads slots 0, 1 and 2, and only
    ''' slots 0 and 1 carry event data.
    ''' </summary>
    Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            TransientData = mvarTransientData(Index)
        End Get
        Set(ByVal Value As RawDataSet)
            mvarTransientData(Index) = Value
        End Set
    End Property

    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            ' The value is mirrored onto the parent junction so both objects report the same
            ' special condition. With no parent (index 0 or less), only the valve keeps it.
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property

    Public Property OpenPctInfo() As RawDataSet
        Get
            OpenPctInfo = mvarOpenPctInfo
        End Get
        Set(ByVal Value As RawDataSet)
            mvarOpenPctInfo = Value
        End Set
    End Property

    'Get the constraint index for a specified constraint (search key is the base name only)
    Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            ' Runs a linear search over 1..mvarNumConstraints using exact string equality. The
            ' first match wins, so the lowest index is returned for duplicate names, and 0 is
            ' returned when nothing matches or there are no constraints.
            Dim i As Integer

            If EXE_Mode Then On Error Resume Next
            GetConstraintIndexForJunction = 0
            For i = 1 To mvarNumConstraints
                If mvarConstraintName(i) = ConstraintName Then
                    GetConstraintIndexForJunction = i
                    Exit Property
                End If
            Next i
        End Get
    End Property

    ''' <summary>
    ''' The ID and IDUnits setters do the same work, so the result does not depend on which one is
    ''' assigned last. Example: ID 6 with a units factor of 1/12 gives IDSolver 0.5 ft, and the loss
    ''' factor is then recomputed from that bore.
    ''' </summary>
    Public Property ID() As Single
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Single)
            mvarID = Value
            'Units and ID are set - determine if solver id is to be set -0 or the value
            If UnitsExist(IDUnits) Then
                IDSolver = mvarID * Convert_To_Feet(IDUnits)
                UpdateLossFactor(diaChangeEnum.diaInput)
            Else
                ' UpdateLossFactor is not called on this path, so ZetaSum, FP and XtpSolver keep
                ' whatever values they held before the units became invalid.
                IDSolver = 0
            End If
        End Set
    End Property

    Public Property IDUnits() As String
        Get
            IDUnits = mvarIDUnits
        End Get
        Set(ByVal Value As String)
            mvarIDUnits = Value

            'Units and ID are set - determine if solver id is to be set -0 or the value
            If UnitsExist(mvarIDUnits) Then
                ' Reading the IDUnits property here returns the mvarIDUnits value just assigned
                ' above.
                IDSolver = mvarID * Convert_To_Feet(IDUnits)
                UpdateLossFactor(diaChangeEnum.diaInput)
            Else
                IDSolver = 0
            End If
        End Set
    End Property

    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    ''' <summary>
    ''' An out-of-range Index skips the assignment, so the property returns the Integer default 0.
    ''' </summary>
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next

            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property

    Public Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then On Error Resume Next
            mvarOptimizeFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' Each event property below reads or writes the event slot given by Index, with no bounds
    ''' check of its own. GetTransientTextData uses slot 0 for the first event and slot 1 for the
    ''' second.
    ''' </summary>
    Public Property EventFirstLocation(ByVal Index As Integer) As Integer
        Get
            EventFirstLocation = mvarEventFirstLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstLocation(Index) = Value
        End Set
    End Property

    Public Property EventFirstObject(ByVal Index As Integer) As Integer
        Get
            EventFirstObject = mvarEventFirstObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObject(Index) = Value
        End Set
    End Property

    Public Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventFirstObjectIndex = mvarEventFirstObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObjectIndex(Index) = Value
        End Set
    End Property

    Public Property EventOperator(ByVal Index As Integer) As Integer
        Get
            EventOperator = mvarEventOperator(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventOperator(Index) = Value
        End Set
    End Property

    Public Property EventParameter(ByVal Index As Integer) As Integer
        Get
            EventParameter = mvarEventParameter(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventParameter(Index) = Value
        End Set
    End Property

    Public Property EventSecondLocation(ByVal Index As Integer) As Integer
        Get
            EventSecondLocation = mvarEventSecondLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondLocation(Index) = Value
        End Set
    End Property

    Public Property EventSecondObject(ByVal Index As Integer) As Integer
        Get
            EventSecondObject = mvarEventSecondObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObject(Index) = Value
        End Set
    End Property

    Public Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventSecondObjectIndex = mvarEventSecondObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObjectIndex(Index) = Value
        End Set
    End Property

    Public Property EventValue(ByVal Index As Integer) As Single
        Get
            EventValue = mvarEventValue(Index)
        End Get
        Set(ByVal Value As Single)
            mvarEventValue(Index) = Value
        End Set
    End Property

    Public Property EventValueUnits(ByVal Index As Integer) As String
        Get
            EventValueUnits = mvarEventValueUnits(Index)
        End Get
        Set(ByVal Value As String)
            mvarEventValueUnits(Index) = Value
        End Set
    End Property

    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            RepeatTransient = mvarRepeatTransient(Index)
        End Get
        Set(ByVal Value As Boolean)
            mvarRepeatTransient(Index) = Value
        End Set
    End Property

    Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next
            ' An index outside 1..mvarNumConstraints returns a blank name instead of touching the
            ' array.
            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If

        End Get
    End Property
    Public ReadOnly Property NumConstraints() As Integer
        Get
            NumConstraints = mvarNumConstraints
        End Get
    End Property

    Sub TransientUpdate()
        'Do nothing - data was loaded into temporary data set array and will be transfered to CV info structure
        'at end of replace data function
    End Sub
    ''' <summary>
    ''' Builds a report in which each line starts with CR/LF and a tab. The header is written if any
    ''' of the three transient slots has varying Y data, but the body is written only when slot 0
    ''' varies. AbsoluteTime chooses the mode: 0 is time data, 1 is a single event, and 2 and 3 are
    ''' dual-event modes that walk slots 0 and 1. For each slot the report gives the event
    ''' description, the column headings, the units and the data points.
    ''' </summary>
    Public Function GetTransientTextData() As String
        Dim bolValue As Boolean
        Dim Separation1 As String
        Dim TextOut As StringBuilder
        Dim StartEvent As Integer
        Dim EndEvent As Integer
        Dim Index As Integer
        Dim Value As Integer
        Dim i As Integer

        TextOut = New StringBuilder

        ' bolValue collects the slot 0 and slot 1 variation flags so the header test can also
        ' include slot 2.
        bolValue = mvarTransientData(0).YDataVaries(1)
        bolValue = bolValue Or mvarTransientData(1).YDataVaries(1)
        If bolValue Or mvarTransientData(2).YDataVaries(1) Then
            TextOut.Append(JctObj(ParentJctIndex).NumberAndName(True, 1, False)).Append(" Transient Data:")
        End If

        ' If only slot 1 or slot 2 varies, the report holds just the header line.
        If mvarTransientData(0).YDataVaries(1) = True Then
            'Check for special condition
            If TransientSpecialCondition = 1 Then TextOut.Append(vbCrLf).Append(vbTab).Append("Transient Special Condition set - transient data will be ignored")

            'Check for type of transient data
            If PctDependentValues = 1 Then TextOut.Append(vbCrLf).Append(vbTab).Append("Dependent values are a percent of steady-state values")

            'Check for time/event
            StartEvent = 0
            ' Only the dual-event modes (2 and 3) raise EndEvent to 1. Modes 0 and 1 and any
            ' unlisted value process slot 0 only.
            EndEvent = 0
            Select Case (AbsoluteTime)
                Case 0
                    TextOut.Append(vbCrLf).Append(vbTab).Append("Time Data")
                Case 1
                    TextOut.Append(vbCrLf).Append(vbTab).Append("Single Event Transient Data")
                Case 2
                    TextOut.Append(vbCrLf).Append(vbTab).Append("First Event of Cyclic Dual Event Transient Data")
                    EndEvent = 1
                Case 3
                    TextOut.Append(vbCrLf).Append(vbTab).Append("First Event of Sequential Dual Event Transient Data")
                    EndEvent = 1
            End Select

            'Loop through each event scheduled
            For Index = StartEvent To EndEvent
                ' A slot whose Y data does not vary is skipped entirely, including its column
                ' headings and points.
                If mvarTransientData(Index).YDataVaries(1) Then 'this is a valid set
                    If Index = 1 Then
                        'output second data parameters
                        TextOut.Append(vbCrLf)
                        Select Case (AbsoluteTime)
                            Case 2
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Second Event of Cyclic Dual Event Transient Data")
                            Case 3
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Second Event of Sequential Dual Event Transient Data")
                        End Select
                    End If

                    If AbsoluteTime >= 1 Then  'single or dual event condition - single or dual parameter
                        TextOut.Append(vbCrLf).Append(vbTab).Append("Event Parameter: ").Append(GetEventText(mvarEventParameter(Index), False))
                        'Secondary conditions
                        Value = EventParameterType(mvarEventParameter(Index))
                        ' EventParameterType returns a negative code for pipe-based parameters (-1
                        ' for one pipe end, -2 for two) and a positive code for junction-based
                        ' ones. Codes 1 to 3 all print the same junction location line. For pipe
                        ' locations, a location value of 1 prints inlet and any other value prints
                        ' outlet.
                        Select Case Value
                            Case -1 'single pipe - inlet/outlet
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Event Location: Pipe ").Append(ToSTR(mvarEventFirstObject(Index)))
                                If mvarEventFirstLocation(Index) = 1 Then
                                    TextOut.Append(" inlet")
                                Else
                                    TextOut.Append(" outlet")
                                End If
                            Case -2 'two pipes - inlet/outlet
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Event First Location: Pipe ").Append(ToSTR(mvarEventFirstObject(Index)))
                                If mvarEventFirstLocation(Index) = 1 Then
                                    TextOut.Append(" inlet")
                                Else
                                    TextOut.Append(" outlet")
                                End If
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Event Second Location: Pipe ").Append(ToSTR(mvarEventSecondObject(Index)))
                                If mvarEventSecondLocation(Index) = 1 Then
                                    TextOut.Append(" inlet")
                                Else
                                    TextOut.Append(" outlet")
                                End If
                            Case 1 'junction specific
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Event Location: Junction ").Append(ToSTR(mvarEventFirstObject(Index)))
                            Case 2 'hydraulic specific
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Event Location: Junction ").Append(ToSTR(mvarEventFirstObject(Index)))
                            Case 3 'tank junction specific
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Event Location: Junction ").Append(ToSTR(mvarEventFirstObject(Index)))
                        End Select

                        'Get event operator text - does not apply to multi event condition
                        If mvarEventParameter(Index) <> 31 Then
                            TextOut.Append(vbCrLf).Append(vbTab).Append("Event Criteria: ")
                            ' Parameters 0–7 and 11–34 print the operator, the value and the
                            ' units. Parameters 8 and 9 print valve-state text with the flag
                            ' False, and 10 prints it with the flag True. Any other parameter
                            ' leaves only the "Event Criteria: " label. Parameter 31 never reaches
                            ' this Select because it takes the Else branch.
                            Select Case (mvarEventParameter(Index))
                                Case 0 To 7, 11 To 34
                                    TextOut.Append(GetOperatorText(mvarEventOperator(Index))).Append(" ").Append(ToSTR(mvarEventValue(Index))).Append(" ").Append(mvarEventValueUnits(Index))
                                Case 8, 9
                                    TextOut.Append(GetValveStateText(mvarEventOperator(Index), False))
                                Case 10
                                    TextOut.Append(GetValveStateText(mvarEventOperator(Index), True))
                            End Select
                        Else    'multi event condition
                            ' For multi-condition events, the operator field holds a list number.
                            ' It is turned into a key with an "M" prefix and three digits, so
                            ' operator 7 looks up "M007".
                            TextOut.Append(GetMultiConditionEventInfo(TransientEventMultiConditionList("M" & Format(mvarEventOperator(Index), "000")), 5, TransientEventSimpleList, TransientEventMultiConditionList))
                        End If
                    End If  'endif AbsoluteTime >= 1
                    ' The heading depends on valve type. Type 2 shows volume or mass flow
                    ' depending on ControlType. Types 0 and 1 show downstream or upstream EGL/HGL
                    ' or pressure, where Stagnation 0 chooses the EGL and stagnation labels. Type
                    ' 3 shows head or pressure loss. An unlisted ControlType adds no heading line.
                    Select Case ValveType
                        Case 2
                            If ControlType = 0 Then
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("Vol. Flow Rate ")
                            ElseIf ControlType = 1 Then
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("Mass Flow Rate ")
                            End If
                        Case 0, 1
                            If ValveType = 0 Then
                                Separation1 = "Downstream"
                            Else
                                Separation1 = "Upstream"
                            End If
                            If Stagnation = 0 Then
                                If ControlType = 0 Then
                                    TextOut.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append(Separation1).Append(" EGL ")
                                ElseIf ControlType = 1 Then
                                    TextOut.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append(Separation1).Append(" Stagnation Pressure ")
                                End If
                            Else
                                If ControlType = 0 Then
                                    TextOut.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append(Separation1).Append(" HGL ")
                                ElseIf ControlType = 1 Then
                                    TextOut.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append(Separation1).Append(" Static Pressure ")
                                End If
                            End If
                        Case 3
                            If ControlType = 0 Then
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("Head Loss ")
                            ElseIf ControlType = 1 Then
                                TextOut.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("Pressure Loss ")
                            End If
                    End Select

                    ' The units label follows the heading on the same line. When dependent values
                    ' are percentages, a fixed percent label replaces ControlUnits.
                    If PctDependentValues = 0 Then
                        TextOut.Append(AddParen(ControlUnits, False))
                    Else
                        TextOut.Append(AddParen("Percent of Steady Value", False))
                    End If

                    ' Each row is the X value (time) and column 1 of the Y data, for points 1
                    ' through NumDataPoints.
                    For i = 1 To mvarTransientData(Index).NumDataPoints
                        TextOut.Append(vbCrLf).Append(vbTab).Append(ToSTR(mvarTransientData(Index).XValue(i))).Append(vbTab).Append(ToSTR(mvarTransientData(Index).YValue(i, 1)))
                    Next i

                    'add repeat transient for event
                    If mvarRepeatTransient(Index) = -1 Then
                        ' The Boolean flag is compared with -1, which is the numeric value of True
                        ' in VB, so this line appears only when repeat is set for the slot.
                        TextOut.Append(vbCrLf).Append(vbTab).Append("Repeat data at end")
                    End If
                End If
            Next Index
        End If
        Return TextOut.ToString
    End Function

    ''' <summary>
    ''' Each case copies the current value, lets ChangeIntegerValue or ChangeSingleValue apply
    ''' ChangeCode and set Result, and stores the new value only when Result is still chngerrNone
    ''' and the value passes the case's own check. A parameter ID not handled here returns
    ''' chngerrInvalidParamID.
    ''' </summary>
    Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        Dim sngParam As Single
        Dim intParam As Integer

        Dim Result As ChangeObjErrorEnum

        If EXE_Mode Then On Error Resume Next

        Result = ChangeObjErrorEnum.chngerrNone

        Select Case PrameterID
            Case ChangeParamsEnum.prmPipeSpecialCond
                intParam = NewIntParam
                ' For the special-condition parameter, only the range 0 to 2 is checked here,
                ' producing either chngerrNone or chngerrParamValueInvalid.
                Select Case intParam
                    Case 0 To 2
                        Result = ChangeObjErrorEnum.chngerrNone
                    Case Else
                        Result = ChangeObjErrorEnum.chngerrParamValueInvalid
                End Select
            Case ChangeParamsEnum.prmPipeOptLevel
                ' An OptimizeFlag of -1 refuses any change. Otherwise only 0, 2 and 3 are
                ' accepted, so a request that lands on 1 is rejected and the old flag is kept.
                If Not (OptimizeFlag = -1) Then
                    intParam = OptimizeFlag
                    ChangeIntegerValue(ChangeCode, NewIntParam, intParam, Result)
                    If Result = ChangeObjErrorEnum.chngerrNone Then
                        Select Case intParam
                            Case 0, 2, 3
                                OptimizeFlag = intParam
                            Case Else
                                Result = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    Result = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If
            Case ChangeParamsEnum.prmJctCtrlValveSetting 'Pressure/Velocity/Headloss/Pressure Loss
                sngParam = ControlValue
                ChangeSingleValue(ChangeCode, NewSingleParam, sngParam, Result)
                If Result = ChangeObjErrorEnum.chngerrNone Then
                    ' Positive settings are stored directly. For pressure valves (types 0 and 1),
                    ' a zero or negative value is accepted only if it is still above zero once
                    ' converted to absolute pressure. For example, if ControlUnits is a gauge
                    ' unit, -5 psig becomes about 9.7 psia and is accepted.
                    If sngParam > 0 Then
                        ControlValue = sngParam
                    Else   'pressure is valid but less than zero - must use special convert to check validity of converted value
                        If ValveType = 0 Or ValveType = 1 Then    'pressure convert to absolute before checking validity
                            Dim tempPressure As Single
                            tempPressure = ConvertPressure(sngParam, ControlUnits, "psia", -1)
                            If tempPressure > 0 Then    'valid
                                ControlValue = sngParam
                            Else
                                Result = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        Else    'velocity - just check value
                            ' Valve types other than 0 and 1, which control flow or loss, reject
                            ' any setting of zero or below.
                            Result = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                End If
            Case ChangeParamsEnum.prmJctCtrlValveFullOpenLoss
                ' The full-open loss can be changed only when LossType is 0, 1 or 7. Other loss
                ' types return chngerrParamConflict without checking the value, and the new value
                ' must be above zero.
                Select Case LossType
                    Case 0, 1, 7 'Use one of three user loss specifications
                        sngParam = FullOpenLoss
                        ChangeSingleValue(ChangeCode, NewSingleParam, sngParam, Result)
                        If Result = ChangeObjErrorEnum.chngerrNone Then
                            If sngParam > 0 Then
                                FullOpenLoss = sngParam
                            Else
                                Result = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If

                    Case Else
                        Result = ChangeObjErrorEnum.chngerrParamConflict
                End Select
            Case ChangeParamsEnum.prmJctCtrlValveXt
                ' Xt can be changed only for LossType 0 or 7. Other loss types return a conflict,
                ' and the new Xt must be above zero.
                Select Case LossType
                    Case 0, 7
                        sngParam = FullOpenXt
                        ChangeSingleValue(ChangeCode, NewSingleParam, sngParam, Result)
                        If Result = ChangeObjErrorEnum.chngerrNone Then
                            If sngParam > 0 Then
                                FullOpenXt = sngParam
                            Else
                                Result = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    Case Else
                        Result = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case Else
                Result = ChangeObjErrorEnum.chngerrInvalidParamID

        End Select

        ChangeJctSpecificParams = Result

    End Function
    ''' <summary>
    ''' Computes the piping geometry factor FP and the piping-adjusted Xt (XtpSolver) that the
    ''' solver uses when reducers surround the valve. ZetaSum and FP are reset first, so any exit
    ''' below leaves ZetaSum 0 and FP 1. For loss types other than 0 and 7, XtSolver and XtpSolver
    ''' are left unchanged.
    ''' </summary>
    Public Sub UpdateLossFactor(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)  'UOMData = diaInput, IGBData = diaIGB, OverrideTable = diaNone
        Dim Lossin1 As Single 'Contraction loss factor
        Dim LossOut1 As Single 'Expansion loss factor
        Dim Lossin2 As Single 'Contraction loss factor
        Dim LossOut2 As Single 'Expansion loss factor
        Dim NewPipe1 As Integer 'New Pipe1 index (diameter smaller than pipe2)
        Dim NewPipe2 As Integer 'New Pipe2 index
        Dim Dia1 As Single
        Dim Dia2 As Single
        Dim g As Single
        Dim gc As Single
        Dim K1 As Single
        Dim K2 As Single
        Dim p1 As Integer
        Dim p2 As Integer

        Dim ParentIndex As Integer
        ' A negative parent index is treated the same as its positive value. A parent index of 0
        ' leaves every solver value untouched.
        ParentIndex = System.Math.Abs(ParentJctIndex)
        If ParentIndex = 0 Then Exit Sub

        'Compute full open valve loss (XtX)
        ZetaSum = 0
        FP = 1

        ' XtpSolver starts equal to XtSolver and keeps that value unless a positive ZetaSum is
        ' computed below.
        If LossType = 0 Or LossType = 7 Then
            XtSolver = FullOpenXt
            XtpSolver = XtSolver
            LossOut1 = 0
            LossOut2 = 0
            Lossin1 = 0
            Lossin2 = 0

            'Zetas can be computed if ID is set

            If IDSolver > 0 Then 'Compute and set solver values
                Dia1 = IDSolver
                Dia2 = IDSolver
                ' Both pipes must resolve by tag. A one-pipe junction leaves p2 at 0 and exits,
                ' leaving ZetaSum 0, FP 1 and XtpSolver equal to FullOpenXt.
                If JctObj(ParentIndex).NumberOfPipes >= 1 Then p1 = PipeIndexFromTag(JctObj(ParentIndex).PipeNumber(1))
                If JctObj(ParentIndex).NumberOfPipes = 2 Then p2 = PipeIndexFromTag(JctObj(ParentIndex).PipeNumber(2))
                If p1 = 0 Or p2 = 0 Then
                    'One of the two pipes is missing - return without changing the lossfactor
                    Exit Sub
                End If

                If JctObj(ParentIndex).NumberOfPipes = 2 Then 'two pipes make junction - must check and marry entrance pipe property to inlet
                    'index and exit pipe property to outlet index
                    If PipeObj(p1).OutputFlowPipe >= 0 Then 'p1 entrance
                        NewPipe1 = p1
                        NewPipe2 = p2
                    Else 'p2 entrance
                        NewPipe2 = p1
                        NewPipe1 = p2
                    End If

                    ' Dia1 gets the diameter of a pipe whose OutputFlowPipe is zero or above
                    ' (checking p1 first, then p2), and Dia2 gets the other pipe's diameter. If
                    ' both values are negative, Dia1 is p1's diameter and Dia2 is p2's.
                    With PipeObj(NewPipe1)
                        If .OutputFlowPipe >= 0 Then 'pipe 1 is entrance
                            Dia1 = .IDFeet(diaChangeEnum.diaSolverReduced)
                            If NewPipe2 > 0 Then Dia2 = PipeObj(NewPipe2).IDFeet(diaChangeEnum.diaSolverReduced)
                        Else
                            Dia2 = .IDFeet(diaChangeEnum.diaSolverReduced)
                            If NewPipe2 > 0 Then Dia1 = PipeObj(NewPipe2).IDFeet(diaChangeEnum.diaSolverReduced)
                        End If
                    End With
                End If

                ' With beta = IDSolver/Dia1, the inlet terms are 0.5(1-beta²)² and 1-beta⁴.
                ' Example: a 0.5 ft bore in a 1 ft pipe gives beta² = 0.25 and beta⁴ = 0.0625, so
                ' Lossin1 = 0.28125 and Lossin2 = 0.9375.
                If Dia1 > 0 Then
                    Lossin1 = 0.5 * ((1 - ((IDSolver / Dia1) ^ 2)) ^ 2)
                    Lossin2 = 1 - ((IDSolver / Dia1) ^ 4)
                Else 'use default values
                    ' Falls back to default inlet coefficients when the inlet pipe diameter is
                    ' zero or less.
                    Lossin1 = 0.5
                    Lossin2 = 1
                End If


                ' The outlet terms are (1-beta²)² and 1-beta⁴ using Dia2. With the same 0.5 ft
                ' bore in a 1 ft pipe, LossOut1 = 0.5625 and LossOut2 = 0.9375.
                If Dia2 > 0 Then
                    LossOut1 = (1 - ((IDSolver / Dia2) ^ 2)) ^ 2
                    LossOut2 = 1 - ((IDSolver / Dia2) ^ 4)
                Else
                    LossOut1 = 1
                    LossOut2 = 1
                End If

                ' The two beta⁴ terms cancel when both pipes have the same diameter. For the
                ' example, ZetaSum = 0.28125 + 0.5625 + 0.9375 - 0.9375 = 0.84375. When the bore
                ' equals both pipe diameters, ZetaSum is 0.
                ZetaSum = Lossin1 + LossOut1 + Lossin2 - LossOut2

                'Initialize Zfactor
                'Necessary to reset as pipe can be deleted that conntains valve during RTS

                FP = 1

                ' When ZetaSum is not positive, FP stays 1 and XtpSolver stays equal to XtSolver.
                If ZetaSum > 0 Then 'VALVE 870
                    'Alternate to future orifice FP computation
                    g = 890 '890 ft/s ^2
                    K1 = FullOpenLoss
                    ' For LossType 7, the full-open value is converted with Kv_To_Cv before use.
                    ' K2 divides the bore in feet by 1/12 to give inches, so 0.5 ft becomes 6.
                    If LossType = 7 Then K1 = Kv_To_Cv(K1)
                    K2 = IDSolver / 0.08333333

                    ' FP = 1/sqrt(1 + ZetaSum/890·(Cv/d²)²). Example: Cv 100 and d 6 give Cv/d² =
                    ' 2.778, whose square is 7.716. Then 0.84375/890 × 7.716 = 0.00731, so FP =
                    ' 1/sqrt(1.00731), which is about 0.9964.
                    FP = 1 / ((1 + ZetaSum / g * (K1 / (K2 ^ 2)) ^ 2) ^ 0.5)

                    '(X/T)'c = [(X/T)c/(F2^2)]/[1+((X/T)c*SigmaK1/1000)*(CV/D1^2)^2]
                    gc = 1000
                    ' Example continued with Xt 0.7: Xt/FP² = 0.7/0.99273 = 0.7051. The divisor is
                    ' 1 + 0.7 × 1.21875/1000 × 7.716 = 1.00658, so XtpSolver is about 0.7005.
                    XtpSolver = XtSolver / FP ^ 2 / (1 + XtSolver * (Lossin1 + Lossin2) / gc * (K1 / (K2 ^ 2)) ^ 2)
                End If
            End If
        End If
    End Sub

    'Determine if the control valve should be removed from the network
    Sub ReviewValveCondition(Optional ByRef CurrentTime As Single = 0)
        'Already failed or added pressure - return as no further analysis possible
        If ValveFailed Or ValveAddedPressure Then Exit Sub
        'May have failed
        If JctObj(ParentJctIndex).SpecialCondition = 0 Then
            ' The check runs only while the parent junction has no special condition. Once
            ' ValveFailed or ValveAddedPressure is set, the early return keeps the first recorded
            ' time for the rest of the run.
            If JctObj(ParentJctIndex).GetJctState <> JunctionStateEnum.jctstOpen Then
                ValveFailed = True
                ' A junction that is no longer open marks the valve failed, with the time taken
                ' from the caller. CurrentTime defaults to 0 when omitted.
                ValveFailureTime = CurrentTime
            ElseIf JctObj(ParentJctIndex).JControlValve.AlwaysControl And JctObj(ParentJctIndex).ModelStatus = 11 Then
                'Test for normal control condition
                ValveAddedPressure = True
                ' An always-control valve whose junction reports model status 11 is marked as
                ' adding pressure instead of failed, and its time is recorded in the same field.
                ValveFailureTime = CurrentTime

            End If
        End If
    End Sub

    ''' <summary>
    ''' Estimates the pressure drop for the given mass flow as K·rho/2·v² multiplied by a fixed
    ''' constant, or returns the control value as the drop for loss-type valves. When K, velocity or
    ''' density cannot be found, it returns 0.
    ''' </summary>
    Public Function GetFullOpenDP(Optional ByRef mdot As Double = 0, Optional ByVal KCorrection As Single = 1) As Double
        'Computes the DP through the valve at the current flow

        Dim valveVNew As Double
        Dim valveAreaNew As Double
        Dim valveK As Double
        Dim FocKV As Single
        Dim FOXt As Single
        Dim FocCV As Single
        Dim valveRho As Double
        Dim valveDiameter As Integer

        valveDiameter = 0
        ' Despite its name, valveDiameter holds the slot 1 pipe index. It is used for both density
        ' and flow area and stays 0 when the junction has no pipes.
        If JctObj(ParentJctIndex).NumberOfPipes > 0 Then valveDiameter = JctObj(ParentJctIndex).PipeIndex(1)

        If ValveType = 3 Then 'Pressure loss
            ' A pressure-loss valve (type 3) with valid units returns its setpoint converted to
            ' psid without using mdot. With invalid units it falls through to the K-factor
            ' calculation.
            If UnitsExist(ControlUnits) Then
                GetFullOpenDP = ConvertPressure(ControlValue, ControlUnits, "psid", -1)
                Exit Function
            End If
        End If

        ' LossOpt.None, and a K factor of zero, return 0 at once. For Cv and Kv inputs, a
        ' full-open value that is not positive leaves valveK at 0, which makes the final product
        ' 0.
        Select Case LossType
            Case LossOpt.None 'None
                GetFullOpenDP = 0
                Exit Function
            Case LossOpt.Kfac 'K Factor
                If FullOpenLoss = 0 Then
                    GetFullOpenDP = 0
                    Exit Function
                Else
                    valveK = FullOpenLoss
                End If
            Case LossOpt.CvKv
                If CvKvFromTable = 0 Then
                    FocCV = FullOpenLoss
                    FOXt = FullOpenXt
                Else

                    If mvarOpenPctInfo.NumDataPoints > 0 Then
                        ' Table-driven Cv reads column 1 at 100 percent open. An empty table sets
                        ' FocCV to -1, so K is not computed.
                        FocCV = mvarOpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)
                        FOXt = mvarOpenPctInfo.GetInterpolatedValue(100, 3, True, False, 0)
                        If FOXt <= 0 Then FOXt = 1
                    Else
                        FocCV = -1
                    End If
                End If
                If FocCV > 0 Then
                    valveK = K_From_Cv_Or_Kv_Arrow(ParentJctIndex, mdot)
                End If
            Case LossOpt.Kv
                If CvKvFromTable = 0 Then
                    FocKV = FullOpenLoss
                    FOXt = FullOpenXt
                Else
                    If mvarOpenPctInfo.NumDataPoints > 0 Then
                        FocKV = mvarOpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)
                        FOXt = mvarOpenPctInfo.GetInterpolatedValue(100, 3, True, False, 0)
                        If FOXt <= 0 Then FOXt = 1
                    Else
                        FocKV = -1
                    End If
                End If
                If FocKV > 0 Then
                    valveK = K_From_Cv_Or_Kv_Arrow(ParentJctIndex, mdot)
                End If
        End Select

        ' KCorrection scales K linearly, so a correction of 2 doubles the computed drop.
        valveK = valveK * KCorrection

        valveRho = PipeObj(valveDiameter).OutputRhoStatic(2)
        'Take valveVNew from the control info and determine the velocity-new
        Select Case ValveType
            Case 2
                If ControlType = 0 Then
                    If UnitsExist(ControlUnits) Then
                        valveVNew = ControlValue * Convert_To_CFS(ControlUnits)
                    End If
                ElseIf ControlType = 1 Then
                    If UnitsExist(ControlUnits) And valveRho > 0 Then
                        valveVNew = ControlValue * Convert_To_lbm_s(ControlUnits, -1, ParentJctIndex) / valveRho
                    End If
                End If
            Case Else
                If valveRho > 0 Then valveVNew = mdot / valveRho
        End Select

        'Compute new velocity from volume flow
        If valveVNew > 0 And valveDiameter > 0 Then
            ' Dividing the volume flow by the pipe's solver area gives velocity, despite the name
            ' valveAreaNew. Example: 0.160 cfs in a 0.7854 ft² pipe gives about 0.204 ft/s. Zero
            ' or negative flow skips this step.
            valveAreaNew = valveVNew / PipeObj(valveDiameter).Area(diaChangeEnum.diaSolver)
        End If


        ' A negative mdot gives a negative flow, which leaves the velocity at 0 and makes the drop
        ' 0 instead of negative.
        If valveAreaNew > 0 And valveRho > 0 Then
            'this is the constant K1 as computed in KODE
            GetFullOpenDP = valveK * valveRho / 2 * (valveAreaNew ^ 2) * 0.0002158399718807119#
        Else
            GetFullOpenDP = 0
        End If

    End Function

    ''' <summary>
    ''' Blanks comma-separated fields of a copy of InString, and the blanked copy is returned. Field
    ''' 4 is blanked only for valve types 0 and 1, and fields 5, 6 and 9 always.
    ''' </summary>
    Function RemoveNonCustomData(ByRef InString As String) As String
        Dim strValue As String
        Dim strDataSet As String
        Dim CommaCount As Integer
        Dim SeparatorCount As Integer

        If EXE_Mode Then On Error Resume Next

        strValue = InString

        If ValveType <= 1 Then
            strValue = NullFieldInString(strValue, 4, sepTypeEnum.SepTypeComma)
        End If

        strValue = NullFieldInString(strValue, 5, sepTypeEnum.SepTypeComma)
        strValue = NullFieldInString(strValue, 6, sepTypeEnum.SepTypeComma)
        strValue = NullFieldInString(strValue, 9, sepTypeEnum.SepTypeComma)

        strDataSet = mvarOpenPctInfo.BuildDataSetData(True)
        ' The later fields sit after the open-percent data set, so their positions shift by the
        ' number of commas that data set writes.
        CommaCount = CountCharacterOccurence(strDataSet, ",")

        SeparatorCount = 26 + CommaCount + 1
        SeparatorCount = SeparatorCount - 6 - 7
        ' The first blanked position works out to 14 plus CommaCount. With 5 commas it is field
        ' 19.
        strValue = NullFieldInString(strValue, SeparatorCount, sepTypeEnum.SepTypeComma)

        SeparatorCount = 27 + CommaCount + 1
        SeparatorCount = SeparatorCount - 6 - 7
        ' The next positions are 15, 16 and 17 plus CommaCount, so with 5 commas, fields 20, 21
        ' and 22 are blanked.
        strValue = NullFieldInString(strValue, SeparatorCount, sepTypeEnum.SepTypeComma)

        strValue = NullFieldInString(strValue, SeparatorCount + 1, sepTypeEnum.SepTypeComma)
        strValue = NullFieldInString(strValue, SeparatorCount + 2, sepTypeEnum.SepTypeComma)

        RemoveNonCustomData = strValue

    End Function


End Class
