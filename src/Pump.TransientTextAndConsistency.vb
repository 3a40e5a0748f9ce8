' Formats, pushes and validates a pump's transient input and GSC parameter values.
' TransferXTSAndGSCValuesToSolver writes a supplied value into the solver-side property chosen by
' the parameter type and by the pump's type or control type. TransferSolverValuesToUser copies the
' solver result back into the user-facing Speed, DesignFlowHead or ControlValue after saving the
' old value, so a later call with ResetFlag can restore it. GetTransientTextData walks the one or
' two transient curves in mvarTransientData and renders event settings, column headings and data
' points as tab-indented text. SteadyTransientConsistent classifies the transient the pump is set
' up for, checks it against the parent junction's special condition, the steady value, units and
' repeat settings, and folds every problem found into one message.
Imports CodeBase.ComponentData
Imports CodeBase.GlobalDeclarations
Imports CodeBase.Common_Mod

Partial Friend Class Pump

    '*** Public variables for automation use only:

    'Type of pump

    'Whether control and discharge pressures are stag or static

    'Speed

    'Time-varying flow data**********************

    'PctDependentValues=1 if the time-varying data defines the ratio of the
    '                     change divided by the steady-state value of the dependent parameter
    '                   =0 when data describe the absolute value of the parameter


    'AbsoluteTime=0 when data are time-varying
    '            =1 when data are single event
    '            =2 when data are first event of cyclic dual event
    '            =3 when data are first event of sequential dual event

    'End of Time-varying flow data

    'When not time-varying, speed/control variable

    'Name of control units (i.e. psig)

    'When not time-varying, 0=control pressure is stagnation
    '1 =control pressure is static or hydraulic grade line

    'Which set of BCs are applied

    'Used to avoid erasing before data is loaded

    'The junction index attaches a pump to a junction in global collections

    'Temporary speed value

    'Temporary control value

    'Temporary design flowhead Value

    Public Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)
        LoadFlag = LoadFlagValue
    End Sub

    ''' <summary>
    ''' Acts only when solverValueType is All or GSC; any other type returns without changing
    ''' anything. GSCParameter and ValueToSet both default to 0, and a parameter that matches none
    ''' of the cases below also leaves the solver untouched. The parameters are ByRef, but none is
    ''' assigned here, so the caller's variables are not altered.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)
        ' This routine sets transient, special condition, and GSC values in the solver to value stored in the respective UABase
        ' object properties. If solverValueType=GSC, the associated GSC parameter value is passed in as a paramter (this
        ' allows the calling routine to specifiy ValueToSet, and so that a SC (other than "GSC") reset can be performed).

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            ' The parameter type picks which solver property receives ValueToSet. The value is
            ' written as given, with no unit conversion in this routine.
            Select Case GSCParameter
                Case ParameterTypesEnum.ParameterTypeSpeed
                    SpeedSolver = ValueToSet

                Case ParameterTypesEnum.ParameterTypeFlowVol
                    ' Volumetric flow is routed by pump type. Centrifugal pumps go through
                    ' CompressorDesignFlowVolSet with the solver target, PD pumps set
                    ' PumpFlowSolver directly, and any other pump type ignores the value.
                    If mvarPumpType = PumpTypes.Centrifugal Then
                        CompressorDesignFlowVolSet(ValueToSet, diaChangeEnum.diaSolver)
                    ElseIf mvarPumpType = PumpTypes.PDPump Then
                        Me.PumpFlowSolver = ValueToSet
                    End If
                Case ParameterTypesEnum.ParameterTypeHeadRise
                    Me.HeadRiseSolver = ValueToSet

                Case ParameterTypesEnum.ParameterTypePressureRise
                    Me.PressureRiseSolver = ValueToSet

                Case ParameterTypesEnum.ParameterTypeCompressionRatio ' not possible

                Case ParameterTypesEnum.parameterTypeControlPressure
                    ' For control pressure, the meaning of ValueToSet follows ControlType. The EGL
                    ' control types take no action, so a value sent for them is dropped, and
                    ' ControlSpeed has no case here either.
                    Select Case ControlType
                        Case PumpControlTypes.ControlFlowVolume
                            ' Volumetric flow control goes through CompressorControlFlowVolSet,
                            ' whereas mass flow control writes ControlValueSolver directly.
                            CompressorControlFlowVolSet(ValueToSet)

                        Case PumpControlTypes.ControlFlowMass
                            ControlValueSolver = ValueToSet

                        Case PumpControlTypes.ControlDischargeEGL
                            ' no action

                        Case PumpControlTypes.ControlDischargePressureStagnation
                            ' The pressure is set first and then copied into ControlValueSolver,
                            ' which keeps the two solver values equal. The suction case below uses
                            ' the same pairing.
                            Me.DischargePressureSolver = ValueToSet
                            Me.ControlValueSolver = Me.DischargePressureSolver

                        Case PumpControlTypes.ControlSuctionEGL
                            ' no action

                        Case PumpControlTypes.ControlSuctionPressureStagnation
                            Me.SuctionPressureSolver = ValueToSet
                            Me.ControlValueSolver = Me.SuctionPressureSolver

                    End Select
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Acts only for All or GSC. With ResetFlag False it saves the current user value into a
    ''' mvarStored field and replaces it with the solver value in user units; with ResetFlag True it
    ''' puts the saved value back. Calls must pair up in that order: a second non-reset call before
    ''' a reset overwrites the saved value with the already-replaced one, and a reset with nothing
    ''' saved restores whatever the stored field already holds.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)
        ' This routine sets transient, special condition, and GSC values stored in the respective UABase
        ' object properties to solver value. If solverValueType=GSC, the associated GSC parameter value is passed in
        ' as a paramter (this allows the calling routine to specify specific GSC parameters)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case ParameterTypesEnum.ParameterTypeSpeed
                    If Not ResetFlag Then
                        mvarStoredSpeed = Me.Speed
                        ' The solver speed comes back in percent while Speed holds a fraction,
                        ' hence the division; for example 85 becomes 0.85. This is the inverse of
                        ' the Speed * 100 used in SteadyTransientConsistent.
                        Me.Speed = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0) / 100
                    Else
                        Me.Speed = mvarStoredSpeed
                    End If
                ' Flow volume and head rise share one user field, DesignFlowHead, and one saved
                ' slot, so both save and restore the same value. Pressure rise has no case here
                ' and is left unchanged.
                Case ParameterTypesEnum.ParameterTypeFlowVol, ParameterTypesEnum.ParameterTypeHeadRise
                    If Not ResetFlag Then
                        mvarStoredDesignFlowHead = Me.DesignFlowHead
                        Me.DesignFlowHead = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        Me.DesignFlowHead = mvarStoredDesignFlowHead
                    End If

                Case ParameterTypesEnum.parameterTypeControlPressure
                    If Not ResetFlag Then
                        mvarStoredControlValue = Me.ControlValue
                        ' Unlike speed, the control value is copied back without any scaling.
                        Me.ControlValue = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        Me.ControlValue = mvarStoredControlValue
                    End If
            End Select

        End If

    End Sub


    ''' <summary>
    ''' Returns an empty string when neither curve 0 nor curve 1 has varying Y data. Otherwise the
    ''' text opens with the parent junction's heading, adds notes and the mode heading, and then
    ''' lists each curve in range.
    ''' </summary>
    Public Function GetTransientTextData() As String


        'Returns a text string of the transient data for the pump

        Dim IFirstTr As Integer
        Dim ILastTr As Integer

        Dim messageBuilder As New Text.StringBuilder

        'Concatenate message

        If mvarTransientData(0).YDataVaries Or mvarTransientData(1).YDataVaries Then

            ' The heading uses the parent junction's number and name, so ParentJctIndex must point
            ' at a valid entry in JctObj before this is called.
            messageBuilder.Append(JctObj(ParentJctIndex).NumberAndName(True, 1, False)).Append(" Transient Data:")

            ' The special-condition note and the percent note are informational only; the data are
            ' still listed after them.
            If TransientSpecialCondition = 1 Then
                messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Transient Special Condition set - transient data will be ignored")
            End If

            If Me.PctDependentValues = 1 Then
                messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Dependent values are a percent of steady-state values")
            End If

            ' IFirstTr and ILastTr bound the curves that are listed. They run 0 to 0 for time data
            ' and single events, and are widened to 0 to 1 for the two dual-event modes.
            IFirstTr = 0
            ILastTr = 0

            ' AbsoluteTime values 0 to 3 follow the meanings given in the field comments above.
            ' Any other value adds no mode heading and keeps the range at curve 0 only.
            Select Case AbsoluteTime
                Case 0

                    messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time Data")

                Case 1

                    messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Single Event Transient Data")

                Case 2

                    messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("First Event of Cyclic Dual Event Transient Data")
                    ILastTr = 1

                Case 3

                    messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("First Event of Sequential Dual Event Transient Data")
                    ILastTr = 1
            End Select

            Dim I As Integer
            ' A curve in range is listed only if its own YDataVaries is set, so in a dual event a
            ' second curve that does not vary is skipped without any heading.
            For I = IFirstTr To ILastTr
                If mvarTransientData(I).YDataVaries Then

                    ' The second curve is separated from the first by a blank line before its own
                    ' event heading.
                    If I = 1 Then
                        messageBuilder.Append(ControlChars.NewLine)
                        Select Case AbsoluteTime
                            Case 2
                                messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Second Event of Cyclic Dual Event Transient Data")

                            Case 3
                                messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Second Event of Sequential Dual Event Transient Data")
                        End Select
                    End If

                    ' Event settings are shown only for event-driven data, AbsoluteTime 1 to 3.
                    ' Plain time data goes straight to the column heading.
                    If AbsoluteTime >= 1 Then
                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Event Parameter: ").Append(GetEventText(mvarEventParameter(I), False))
                        ' EventParameterType groups the event parameter by where it is measured:
                        ' one pipe end, a pair of pipe ends, or a junction. A location value of 1
                        ' prints inlet and anything else prints outlet. Parameters in any other
                        ' group print no location line.
                        Select Case EventParameterType(mvarEventParameter(I))
                            Case TypeEvent
                                messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Event Location: Pipe ").Append(CommonStrings.ToSTR(mvarEventFirstObject(I)))
                                If mvarEventFirstLocation(I) = 1 Then
                                    messageBuilder.Append(" inlet")
                                Else
                                    messageBuilder.Append(" outlet")
                                End If
                            Case TypeEventBetween
                                messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Event First Location: Pipe ").Append(CommonStrings.ToSTR(mvarEventFirstObject(I)))
                                If mvarEventFirstLocation(I) = 1 Then
                                    messageBuilder.Append(" inlet")

                                Else
                                    messageBuilder.Append(" outlet")

                                End If
                                messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Event Second Location: Pipe ").Append(CommonStrings.ToSTR(mvarEventSecondObject(I)))
                                If mvarEventSecondLocation(I) = 1 Then
                                    messageBuilder.Append(" inlet")

                                Else
                                    messageBuilder.Append(" outlet")

                                End If
                            Case TypeEventJunction, TypeEventJunctionHGL, TypeEventJunctionStag
                                messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Event Location: Junction ").Append(CommonStrings.ToSTR(mvarEventFirstObject(I)))
                        End Select 'EventParameterType
                        ' Any parameter other than 31 gets an operator and value criteria line.
                        ' For 31 the summary comes from the multi-condition list under the key "M"
                        ' plus the operator number padded to three digits, so operator 7 looks up
                        ' M007.
                        If mvarEventParameter(I) <> 31 Then
                            messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Event Criteria: ")
                            Select Case mvarEventParameter(I)
                                ' Numeric parameters print the operator, the value and its units.
                                ' Valve and check valve states print the operator as a state text,
                                ' and pump state reuses the same text with the flag set to True.
                                ' Parameters outside these cases leave the criteria label empty.
                                Case eventFlow To eventwsEL, eventRestart To eventRemainingBreachFlowArea
                                    messageBuilder.Append(GetOperatorText(mvarEventOperator(I)) & " " & CommonStrings.ToSTR(mvarEventValue(I)) & " " & mvarEventValueUnits(I))
                                Case eventValveState, eventCheckValveState
                                    messageBuilder.Append(GetValveStateText(mvarEventOperator(I), False))
                                Case eventPumpState
                                    messageBuilder.Append(GetValveStateText(mvarEventOperator(I), True)) ' same as valve state for now
                            End Select
                        Else 'Display if Multi condition event
                            messageBuilder.Append(TransientEventMod.GetMultiConditionEventInfo(TransientEventMod.TransientEventMultiConditionList("M" & Format(mvarEventOperator(I), "000")), 5, TransientEventMod.TransientEventSimpleList, TransientEventMod.TransientEventMultiConditionList))
                        End If
                    End If

                    ' The column heading names the quantity that varies: for DefaultPump it
                    ' follows ControlType, and for the fixed types it follows PumpType. Types with
                    ' no case here, such as Centrifugal or PDPump, get no heading line.
                    Select Case PumpType
                        Case PumpTypes.DefaultPump

                            Select Case ControlType
                                Case PumpControlTypes.ControlSpeed
                                    messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Speed ")
                                Case PumpControlTypes.ControlFlowVolume
                                    messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Vol. Flow Rate ")
                                Case PumpControlTypes.ControlFlowMass
                                    messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Mass Flow Rate ")
                                Case PumpControlTypes.ControlDischargeEGL
                                    Dim PumpEnd As String
                                    PumpEnd = "Discharge"
                                    ' ControlPressureStagnation 0 labels the control as EGL or
                                    ' stagnation pressure, and any other value labels it as HGL or
                                    ' static pressure. The four pressure cases differ only in the
                                    ' PumpEnd word.
                                    If ControlPressureStagnation = 0 Then
                                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append(PumpEnd).Append(" EGL ")
                                    Else
                                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append(PumpEnd).Append(" HGL ")
                                    End If
                                Case PumpControlTypes.ControlDischargePressureStagnation
                                    Dim PumpEnd As String
                                    PumpEnd = "Discharge"
                                    If ControlPressureStagnation = 0 Then
                                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append(PumpEnd).Append(" Stagnation Pressure ")
                                    Else
                                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append(PumpEnd).Append(" Static Pressure ")
                                    End If
                                Case PumpControlTypes.ControlSuctionEGL
                                    Dim PumpEnd As String
                                    PumpEnd = "Suction"
                                    If ControlPressureStagnation = 0 Then
                                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append(PumpEnd).Append(" EGL ")

                                    Else
                                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append(PumpEnd).Append(" HGL ")

                                    End If
                                Case PumpControlTypes.ControlSuctionPressureStagnation
                                    Dim PumpEnd As String
                                    PumpEnd = "Suction"
                                    If ControlPressureStagnation = 0 Then
                                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append(PumpEnd).Append(" Stagnation Pressure ")

                                    Else
                                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append(PumpEnd).Append(" Static Pressure ")

                                    End If
                            End Select
                        Case PumpTypes.FixedFlow
                            messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Vol. Flow Rate ")
                        Case PumpTypes.FixedFlowRate
                            messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Mass Flow Rate ")
                        Case PumpTypes.FixedHead
                            messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Head Rise ")
                        Case PumpTypes.FixedPressureRise
                            messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Pressure Rise ")
                        Case PumpTypes.FixedPRRatio
                            messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Compression Ratio ")
                    End Select

                    ' The units row shows the curve's own X and Y units. When PctDependentValues
                    ' is not 0, the Y units are replaced by a percent label.
                    If PctDependentValues = 0 Then
                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append(mvarTransientData(I).XUnits).Append(vbTab).Append(mvarTransientData(I).YUnits)
                    Else
                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append(mvarTransientData(I).XUnits).Append(vbTab).Append("Percent of Steady Value")
                    End If

                    Dim j As Integer
                    ' Points are 1-based, and only the first Y column is printed. A curve with
                    ' zero points prints its headings but no data rows.
                    For j = 1 To mvarTransientData(I).NumDataPoints
                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append(CommonStrings.ToSTR(mvarTransientData(I).XValue(j))).Append(vbTab).Append(CommonStrings.ToSTR(mvarTransientData(I).YValue(j, 1)))
                    Next j


                    ' Only a stored value of -1, which is how Visual Basic represents True, prints
                    ' the repeat note.
                    If mvarRepeatTransient(I) = -1 Then
                        messageBuilder.Append(ControlChars.NewLine).Append(vbTab).Append("Repeat data at end")
                    End If 'mvarRepeatTransient
                End If
            Next I

        End If

        ' With no varying data this is an empty string, since nothing was appended.
        Return messageBuilder.ToString

    End Function

    ''' <summary>
    ''' Returns True when the pump's transient input agrees with its steady-state setup and with the
    ''' parent junction's special condition. Otherwise it returns False and fills ErrorMessage.
    ''' ParentObj supplies only the special condition. ReturnIssuesOnly drops the header and the
    ''' closing question so the bullet list can be embedded in a larger message.
    ''' </summary>
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String, Optional ByVal ReturnIssuesOnly As Boolean = False) As Boolean

        Dim issueString As List(Of String)

        Dim PumpXtranOn As Boolean
        Dim PumpPDXtranOn As Boolean
        Dim PumpControlledXtranOn As Boolean
        Dim PumpStartupXtranOn As Boolean
        Dim PumpTripXtranOn As Boolean
        Dim TransientGiven As Boolean

        ' Both early exits return True before ErrorMessage is cleared, so the caller's string is
        ' left as it was passed in. Only transient analyses with transient features shown are
        ' checked.
        If Not ShowTransientFeatures() Then Return True
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then Return True

        ErrorMessage = ""
        issueString = New List(Of String)

        ' All checks are skipped when the transient special condition is not 0; that path returns
        ' True with an empty ErrorMessage.
        If Me.TransientSpecialCondition = 0 Then

            ' Four flags classify the setup, and more than one can be True at once. The speed flag
            ' needs either a DefaultPump under speed control with at least one data point and a
            ' check transient model, or a PD pump whose flowrate type lies after
            ' Rotationally_Dynamic in the enum order.
            If (Me.PumpType = PumpTypes.DefaultPump And Me.ControlType = PumpControlTypes.ControlSpeed And Me.TransientData(0).NumDataPoints > 0 And (Me.TransientModel = PumpTransientMethods.TransientCheck Or Me.TransientModel = PumpTransientMethods.TransientCheckBidirectional)) Or (Me.PumpCategory = PumpCategories.PositiveDisplacement And Me.PD_FlowrateType > PumpFlowrateTypes.Rotationally_Dynamic) Then PumpXtranOn = True
            ' Fixed flow types, and a DefaultPump under volume or mass flow control, count as a
            ' flow transient.
            If Me.PumpType = PumpTypes.FixedFlow Or Me.PumpType = PumpTypes.FixedFlowRate Or (Me.PumpType = PumpTypes.DefaultPump And (Me.ControlType = PumpControlTypes.ControlFlowVolume Or Me.ControlType = PumpControlTypes.ControlFlowMass)) Then PumpPDXtranOn = True
            ' Fixed head, pressure rise and ratio types, and a DefaultPump under any EGL or
            ' pressure control, count as a controlled pressure-type transient.
            If (Me.PumpType = PumpTypes.FixedHead _
                Or Me.PumpType = PumpTypes.FixedPressureRise _
                Or Me.PumpType = PumpTypes.FixedPRRatio _
                Or (Me.PumpType = PumpTypes.DefaultPump _
                    And (Me.ControlType = PumpControlTypes.ControlDischargeEGL _
                         Or Me.ControlType = PumpControlTypes.ControlSuctionEGL _
                         Or Me.ControlType = PumpControlTypes.ControlDischargePressureStagnation _
                         Or Me.ControlType = PumpControlTypes.ControlSuctionPressureStagnation))) Then PumpControlledXtranOn = True

            ' Startup and trip models are recognized only in the Surges and SurgeLite
            ' applications. In any other application those two flags stay False and their checks
            ' never fire.
            If GetAppNumber("") = AppTypes.Surges Or GetAppNumber("") = AppTypes.SurgeLite Then
                If Me.TransientModel = PumpTransientMethods.TransientIntegerTypeStartup Or Me.TransientModel = PumpTransientMethods.TransientIntegerTypeStartupCheck Then
                    PumpStartupXtranOn = True
                End If
            End If

            If GetAppNumber("") = AppTypes.Surges Or GetAppNumber("") = AppTypes.SurgeLite Then
                If Me.TransientModel = PumpTransientMethods.TransientIntegerTypeTrip Or Me.TransientModel = PumpTransientMethods.TransientIntegerTypeTripCheck Then
                    PumpTripXtranOn = True
                End If
            End If

            'Special checks for Pump Special Condition

            Select Case ParentObj.SpecialCondition
                ' For each special condition, the If and ElseIf chains add at most one issue,
                ' tested in the order written, so a setup matching several flags reports only the
                ' first. Special conditions other than these three add nothing here.
                Case SpecialConditionOff
                    If (PumpStartupXtranOn) Then
                        issueString.Add("The special condition is set to None. Startups require a special condition of Off With Flow Through.")
                    End If
                Case SpecialConditionRemoved
                    ' A PD pump with the speed flag set is excluded from this first message and
                    ' falls through to the remaining ElseIf checks.
                    If (PumpXtranOn) And Not (Me.PumpCategory = PumpCategories.PositiveDisplacement) Then
                        issueString.Add("The special condition is set to Off No Flow. A speed transient requires a special condition of None, or Off With Flow Through with zero initial speed.")
                    ElseIf PumpControlledXtranOn Then
                        issueString.Add("The special condition is set to Off No Flow. A controlled pressure-type transient requires a special condition of None.")
                    ElseIf PumpStartupXtranOn Then
                        issueString.Add("The special condition is set to Off No Flow. A startup requires a special condition of Off With Flow Through.")

                    ElseIf PumpTripXtranOn Then
                        issueString.Add("The special condition is set to Off No Flow. A trip requires a special condition of None.")

                    End If

                Case SpecialConditionForced
                    If (PumpTripXtranOn) Then
                        issueString.Add("The special condition is set to Off With Flow Through. A trip requires a special condition of None.")
                    ElseIf PumpPDXtranOn Then
                        ' The rule is the same either way; only the wording changes with pump
                        ' category.
                        If Me.PumpCategory = PumpCategories.PositiveDisplacement Then
                            issueString.Add("The special condition is set to Off With Flow Through. A positive displacement pump transient requires a special condition of None, or Off No Flow with zero initial flow.")
                        Else
                            issueString.Add("The special condition is set to Off With Flow Through. A controlled flow transient requires a special condition of None, or Off No Flow with zero initial flow.")
                        End If
                    ElseIf PumpControlledXtranOn Then
                        issueString.Add("The special condition is set to Off With Flow Through. A controlled pressure-type transient requires a special condition of None.")
                    End If
            End Select

            'set flag that transient is given
            If (PumpXtranOn) Or (PumpPDXtranOn) Or (PumpControlledXtranOn) Then
                ' Only the speed, flow and controlled-pressure flags lead to the value checks
                ' below, and only when curve 0 has data points. Startup and trip setups stop after
                ' the special-condition messages.
                If Me.TransientData(0).NumDataPoints > 0 Then TransientGiven = True
            End If

            If TransientGiven Then

                ' PctDependentValues 1 means the curve is a percent of the steady value, as
                ' described in the field comments. This changes the expected initial value to 100
                ' and skips the units comparison.
                Dim transientIsRelative As Boolean = (Me.PctDependentValues = 1)

                ' get the variable name
                Dim variableName As String
                Dim steadyVariableValue As Single
                Dim steadyVariableUnits As String
                ' The speed flag wins when several flags are set. The steady reference is then
                ' PD_SpeedRPM in rpm for PD pumps, or Speed scaled to percent otherwise, so 0.85
                ' gives 85 Percent. Without the speed flag, the reference is DesignFlowHead for
                ' fixed types or ControlValue for DefaultPump, each with its own units string.
                If PumpXtranOn Then
                    variableName = "speed"
                    If Me.PumpCategory = PumpCategories.PositiveDisplacement Then
                        steadyVariableValue = Me.PD_SpeedRPM
                        steadyVariableUnits = "rpm"
                    Else
                        steadyVariableValue = Me.Speed * 100
                        steadyVariableUnits = "Percent"
                    End If
                Else
                    variableName = "control setpoint"
                    If Me.PumpType <> PumpTypes.DefaultPump Then
                        steadyVariableValue = Me.DesignFlowHead
                        steadyVariableUnits = Me.DesignFlowHeadUnits
                    Else
                        steadyVariableValue = Me.ControlValue
                        steadyVariableUnits = Me.ControlUnits
                    End If
                End If
                Dim transientVariableUnits = Me.TransientData(0).YUnits
                ' isTimeSeries is True only for the two dual-event modes, which are the ones that
                ' use a second curve; it gates the second repeat check.
                Dim isTimeSeries = (Me.AbsoluteTime = 2 Or Me.AbsoluteTime = 3)
                Dim startTime_UserUnits As Single
                Dim timeUnits As String = ParameterData.PreferredUnits(ParamTypesEnum.ParamTypeTime)
                ' Time data start at the simulation start time, with seconds multiplied by the
                ' conversion factor for the preferred time units. Event data are measured from the
                ' event, so 0 is used instead.
                If Me.AbsoluteTime = 0 Then
                    startTime_UserUnits = ComponentData.TransientControl.StartTimeSeconds * Convert_From_seconds(timeUnits)
                Else
                    startTime_UserUnits = 0
                End If

                Dim transientX1_UserUnits As Single = TransientData(0).XValue(1)
                Dim dispTimeDetail As String = ""
                ' Only the first data point is compared with the start time. If the two are not
                ' near, the initial value was not read from a data point, so a note naming that
                ' time is appended to each initial-value message below.
                If Not NearRealNumbers(transientX1_UserUnits, startTime_UserUnits, 0.999) Then
                    dispTimeDetail = " Note: Initial value was determined by extrapolation to " & startTime_UserUnits.ToString & " " & timeUnits
                    If AbsoluteTime = 0 Then
                        dispTimeDetail = dispTimeDetail & " (Simulation Start Time)."
                    Else
                        dispTimeDetail = dispTimeDetail & "."
                    End If
                End If

                ' Curve 0's first, start-time and last Y values feed the initial-value checks and
                ' the first repeat check.
                Dim firstTransientY1_UserUnits As Single = TransientData(0).YValue(1, 1)
                Dim firstTransientYInterp_UserUnits As Single = TransientData(0).GetInterpolatedValue(startTime_UserUnits, 1, True, False, 0)
                Dim firstTransientYend_UserUnits As Single = TransientData(0).YValue(TransientData(0).NumDataPoints, 1)

                ' The second curve's values are read whatever the mode, but they are used only in
                ' the second repeat check, which requires isTimeSeries.
                Dim secondTransientY1_UserUnits As Single = TransientData(1).YValue(1, 1)
                Dim secondTransientYInterp_UserUnits As Single = TransientData(1).GetInterpolatedValue(startTime_UserUnits, 1, True, False, 0)
                Dim secondTransientYend_UserUnits As Single = TransientData(1).YValue(TransientData(1).NumDataPoints, 1)

                ' check if the PUMP special condition is set correctly for the
                If ParentObj.SpecialCondition = SpecialConditionRemoved Then
                    'OFF - No Flow condition
                    'the first transient data interp value at the RunStartTime should equal zero when in this condition
                    If transientIsRelative Then
                        issueString.Add("The transient is specified as Relative to Steady-State, and the special condition is set to No Flow. This combination is not meaningful and is not allowed.")
                    Else
                        ' In both Off conditions a relative curve is rejected outright, and an
                        ' absolute curve must start at exactly zero. The comparison is strict, so
                        ' even 0.001 is reported.
                        If firstTransientYInterp_UserUnits <> 0 Then
                            issueString.Add("The special condition is set to No Flow, but the initial transient " & variableName & " (" & CommonStrings.FormatStandard(firstTransientYInterp_UserUnits, True) & " " & transientVariableUnits & ") is not zero." & dispTimeDetail)
                        End If
                    End If
                ElseIf ParentObj.SpecialCondition = SpecialConditionForced Then
                    'OFF - with Flow Through
                    'the first transient data interp value at the RunStartTime should equal zero when in this condition
                    If transientIsRelative Then
                        issueString.Add("The transient is specified as Relative to Steady-State, and the special condition is set to Flow Through. This combination is not meaningful and is not allowed.")
                    Else
                        If firstTransientYInterp_UserUnits <> 0 Then
                            issueString.Add("The special condition is set to Flow Through, but the initial transient " & variableName & " (" & CommonStrings.FormatStandard(firstTransientYInterp_UserUnits, True) & " " & transientVariableUnits & ") is not zero." & dispTimeDetail)
                        End If
                    End If
                Else
                    'special condition is steady-state
                    If transientIsRelative Then
                        ' Under the steady condition a relative curve must start at exactly 100,
                        ' again a strict comparison. An absolute curve only needs to be near the
                        ' steady value as judged by NearRealNumbers.
                        If firstTransientYInterp_UserUnits <> 100.0 Then
                            issueString.Add("The transient is specified as Relative to Steady-State, so the initial transient " & variableName & " (" & CommonStrings.FormatStandard(firstTransientYInterp_UserUnits, True) & "%) must equal 100%." & dispTimeDetail)
                        End If
                    Else
                        If Not NearRealNumbers(firstTransientYInterp_UserUnits, steadyVariableValue, 0.999) Then
                            issueString.Add("The initial transient " & variableName & " (" & CommonStrings.FormatStandard(firstTransientYInterp_UserUnits, True) & " " & transientVariableUnits & ") must equal the steady " & variableName & " (" & CommonStrings.FormatStandard(steadyVariableValue, True) & " " & steadyVariableUnits & ")." & dispTimeDetail)
                        End If
                    End If
                End If

                'check units of transient data relative to steady-state data
                If Not transientIsRelative Then
                    ' Units are compared as plain strings, so two different spellings of the same
                    ' unit still produce an issue.
                    If steadyVariableUnits <> transientVariableUnits Then
                        issueString.Add("The transient " & variableName & " units (" & transientVariableUnits & ") are not the same as the steady " & variableName & " units (" & steadyVariableUnits & ").")
                    End If
                End If

                'if the first transient data repeats, the first & last data points must be the same
                If Me.RepeatTransient(0) Then
                    ' A repeating curve must end at the value where it starts; the check compares
                    ' only the first and last Y values, not the points between them.
                    If Not NearRealNumbers(firstTransientY1_UserUnits, firstTransientYend_UserUnits, 0.999) Then
                        issueString.Add("The first transient is set to repeat. The first " & variableName & " value (" & CommonStrings.FormatStandard(firstTransientY1_UserUnits, True) & " " & transientVariableUnits & ") must equal the final " & variableName & " value (" & CommonStrings.FormatStandard(firstTransientYend_UserUnits, True) & " " & transientVariableUnits & ").")
                    End If
                End If

                'if the second transient data repeats, the first & last data points must be the same
                If isTimeSeries AndAlso Me.RepeatTransient(1) Then
                    If Not NearRealNumbers(secondTransientY1_UserUnits, secondTransientYend_UserUnits, 0.999) Then
                        issueString.Add("The second transient is set to repeat. The first " & variableName & " value (" & CommonStrings.FormatStandard(secondTransientY1_UserUnits, True) & " " & transientVariableUnits & ") must equal the final " & variableName & " value (" & CommonStrings.FormatStandard(secondTransientYend_UserUnits, True) & " " & transientVariableUnits & ").")
                    End If
                End If

            End If

        End If

        ' When there are no issues, the method returns True and ErrorMessage stays empty from the
        ' reset above.
        If issueString.Count = 0 Then
            Return True
        Else

            ' The message is laid out as an optional header line, a blank line, one line per issue
            ' prefixed with Chr(149) and a space, and then the optional closing prompt. With
            ' ReturnIssuesOnly True and two issues, the text is a CrLf followed by two bullet
            ' lines, each ending in CrLf.
            If ReturnIssuesOnly = False Then
                ErrorMessage = "Transient input has one or more inconsistencies:" & ControlChars.CrLf
            End If
            ErrorMessage = ErrorMessage & ControlChars.CrLf
            For Each Issue As String In issueString
                ErrorMessage = ErrorMessage & Chr(149) & " " & Issue & ControlChars.CrLf
            Next
            If ReturnIssuesOnly = False Then
                ' The closing question offers a return to the property window and is omitted when
                ' ReturnIssuesOnly is True.
                ErrorMessage = ErrorMessage & ControlChars.CrLf & "The transient cannot run until these problems are addressed." & ControlChars.CrLf & "Would you like to return to the property window?"
            End If
            Return False
        End If
    End Function


End Class
