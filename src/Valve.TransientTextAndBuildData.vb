' Produces two string forms of a valve's settings from shared class state: the loss type, the
' transient tables and event arrays indexed 0 and 1, and many scalar fields. GetTransientTextData
' builds a readable, tab-indented report of up to two transient event tables. BuildJctTypeData
' writes the configuration as a positional, comma-led field list whose order any parser of it
' depends on. RenameConstraint changes a constraint name by its 1-based index. UpdateRawDataRefs
' keeps or drops a raw-data reference for the current scenario depending on the loss type.
Option Strict Off
Option Explicit On

Imports DevExpress.Utils.Extensions
Imports System.Math
Imports DevExpress.XtraEditors.ViewInfo
Imports System.Text

Partial Friend Class Valve

#Region " Inputs"
#End Region

#Region "Other"
    ''' <summary>
    ''' Returns an empty string unless a transient table reports varying data. Otherwise it writes a
    ''' header and a mode line chosen by AbsoluteTime. Then, for each event index from StartEvent to
    ''' EndEvent, it writes the event description when AbsoluteTime is 1 or more, a column header,
    ''' and one tab-separated row per data point.
    ''' </summary>
    Public Function GetTransientTextData() As String
        Dim OutString As New System.Text.StringBuilder
        Dim StartEvent As Integer
        Dim EndEvent As Integer
        Dim i, j As Integer

        'Only build text if there is data in either transient table
        If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Then
            OutString.Append(JctObj(ParentJctIndex).NumberAndName(True, 1, False)).Append(" Transient Data:")
            If TransientSpecialCondition = 1 Then OutString.Append(vbCrLf).Append(vbTab).Append("Transient Special Condition set - transient data will be ignored")
            If PctDependentValues = 1 Then OutString.Append(vbCrLf).Append(vbTab).Append("Dependent values are a percent of steady-state values")
            ' EndEvent stays 0 for AbsoluteTime 0 and 1, and for any value outside 0 to 3, so only
            ' table 0 is listed; values 2 and 3 raise it to 1 so both event tables are visited.
            StartEvent = 0
            EndEvent = 0
            Select Case AbsoluteTime
                Case 0
                    'time data
                    OutString.Append(vbCrLf).Append(vbTab).Append("Time Data")
                Case 1
                    'single event
                    OutString.Append(vbCrLf).Append(vbTab).Append("Single Event Transient Data")
                Case 2
                    OutString.Append(vbCrLf).Append(vbTab).Append("First Event of Cyclic Dual Event Transient Data")
                    EndEvent = 1
                Case 3
                    OutString.Append(vbCrLf).Append(vbTab).Append("First Event of Sequential Dual Event Transient Data")
                    EndEvent = 1
            End Select
            For i = StartEvent To EndEvent
                ' A table without varying data is skipped whole, including its event text, so in
                ' dual-event modes one event can appear without the other.
                If mvarTransientData(i).YDataVaries(1) Then
                    ' The extra line break before the second event's mode line leaves a blank line
                    ' between the two event blocks.
                    If i = 1 Then
                        OutString.Append(vbCrLf)
                        Select Case AbsoluteTime
                            Case 2
                                OutString.Append(vbCrLf).Append(vbTab).Append("Second Event of Cyclic Dual Event Transient Data")
                            Case 3
                                OutString.Append(vbCrLf).Append(vbTab).Append("Second Event of Sequential Dual Event Transient Data")
                        End Select
                    End If
                    ' Time data (AbsoluteTime 0) has no triggering event, so it goes straight to
                    ' the column header.
                    If AbsoluteTime >= 1 Then
                        OutString.Append(vbCrLf).Append(vbTab).Append("Event Parameter: ").Append(Junction_Mod.GetEventText(mvarEventParameter(i), False))
                        ' The type code picks the location text: -1 means one pipe end, -2 means
                        ' two pipe ends, and 1 to 3 mean one junction; any other code writes no
                        ' location line. A location value of 1 prints inlet and any other value
                        ' prints outlet.
                        Select Case EventParameterType(mvarEventParameter(i))
                            Case -1
                                OutString.Append(vbCrLf).Append(vbTab).Append("Event Location: Pipe ").Append(ToSTR(mvarEventFirstObject(i)))
                                If mvarEventFirstLocation(i) = 1 Then
                                    OutString.Append(" inlet")
                                Else
                                    OutString.Append(" outlet")
                                End If
                            Case -2
                                OutString.Append(vbCrLf).Append(vbTab).Append("Event First Location: Pipe ").Append(ToSTR(mvarEventFirstObject(i)))
                                If mvarEventFirstLocation(i) = 1 Then
                                    OutString.Append(" inlet")
                                Else
                                    OutString.Append(" outlet")
                                End If
                                OutString.Append(vbCrLf).Append(vbTab).Append("Event Second Location: Pipe ").Append(ToSTR(mvarEventSecondObject(i)))
                                If mvarEventSecondLocation(i) = 1 Then
                                    OutString.Append(" inlet")
                                Else
                                    OutString.Append(" outlet")
                                End If
                            Case 1, 2, 3
                                OutString.Append(vbCrLf).Append(vbTab).Append("Event Location: Junction ").Append(ToSTR(mvarEventFirstObject(i)))
                        End Select
                        ' Parameter 31 writes no "Event Criteria:" label. Its operator field holds
                        ' a number turned into a lookup key, so operator 7 becomes "M007" in the
                        ' multi-condition list.
                        If mvarEventParameter(i) <> 31 Then
                            OutString.Append(vbCrLf & vbTab & "Event Criteria: ")
                            ' Parameters outside 0 to 34 leave the "Event Criteria: " label with
                            ' nothing after it; 31 never reaches this Select because of the If
                            ' above.
                            Select Case mvarEventParameter(i)
                                Case 0 To 7, 11 To 34
                                    OutString.Append(Junction_Mod.GetOperatorText(mvarEventOperator(i)) & " " & ToSTR(mvarEventValue(i)) & " " & mvarEventValueUnits(i))
                                Case 8, 9
                                    ' For parameters 8 to 10 the operator field holds a valve
                                    ' state code rather than a comparison, and only 10 passes True
                                    ' to GetValveStateText.
                                    OutString.Append(Junction_Mod.GetValveStateText(mvarEventOperator(i), False))
                                Case 10
                                    OutString.Append(Junction_Mod.GetValveStateText(mvarEventOperator(i), True))
                            End Select
                        Else
                            OutString.Append(TransientEventMod.GetMultiConditionEventInfo(TransientEventMod.TransientEventMultiConditionList("M" & Format(mvarEventOperator(i), "000")), 5, TransientEventMod.TransientEventSimpleList, TransientEventMod.TransientEventMultiConditionList))
                        End If
                    End If
                    ' A value of 2 labels the second column as % Open whatever the loss type.
                    ' Otherwise the label follows LossType, and loss types other than 0, 7 and 1
                    ' get no header line, although the data rows are still written.
                    If PctDependentValues = 2 Then
                        OutString.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("% Open")
                    Else

                        Select Case LossType
                            Case 0 'cv
                                OutString.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("Cv")
                            Case 7 'kv
                                OutString.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("Kv")
                            Case 1 'K
                                OutString.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("K")
                        End Select
                    End If

                    If PctDependentValues = 1 Then OutString.Append(" ").Append(AddParen("Percent of Steady Value", False))
                    ' The third column header is xT for Cv and Kv, and CdA for K; other loss types
                    ' get no third header, but each row still carries column 2.
                    Select Case LossType
                        Case 0 'cv
                            OutString.Append(vbTab & "xT")
                        Case 7 'kv
                            OutString.Append(vbTab & "xT")
                        Case 1 'K
                            OutString.Append(vbTab & "CdA")
                    End Select
                    With mvarTransientData(i)
                        ' With NumDataPoints 0 only the header is written. X and column 1 go
                        ' through ToSTR while column 2 uses plain ToString, so their number
                        ' formats can differ.
                        For j = 1 To .NumDataPoints
                            OutString.Append(vbCrLf & vbTab & ToSTR(mvarTransientData(i).XValue(j)) & vbTab & ToSTR(mvarTransientData(i).YValue(j, 1)) & vbTab & mvarTransientData(i).YValue(j, 2).ToString())
                        Next j
                    End With
                    ' -1 is how VB stores True in the integer repeat flag.
                    If mvarRepeatTransient(i) = -1 Then OutString.Append(vbCrLf).Append(vbTab).Append("Repeat data at end")
                End If
            Next i
        End If
        GetTransientTextData = OutString.ToString
    End Function
    ''' <summary>
    ''' Indices are 1-based, matching the constraint loop in BuildJctTypeData; an Index of 0 or
    ''' above mvarNumConstraints changes nothing.
    ''' </summary>
    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
        If Index > 0 And Index <= mvarNumConstraints Then mvarConstraintName(Index) = NewName 'renames the constraint
    End Sub
    ''' <summary>
    ''' Every field is preceded by a comma, so the result starts with a comma and each value is
    ''' known only by its position; adding, removing or reordering any append shifts every later
    ''' field. Counts are written before their variable-length lists so that a reader knows how many
    ''' items follow. CustomJctDataOnly True leaves out the optimization, constraint, cost and
    ''' transient fields.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        Dim i As Integer
        Dim TempDataString As New System.Text.StringBuilder
        ' Under On Error Resume Next, an append that raises is skipped and writing carries on with
        ' the next field.
        If EXE_Mode Then On Error Resume Next
        TempDataString.Append("")

        'IO data for all of the junctions
        TempDataString.Append("," & CDecimalWrite(ToSTR(ExitType)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(LossType)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(PressureType)))
        TempDataString.Append("," & PressureUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(ToSTR(FlowType)))
        TempDataString.Append("," & FlowUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(CurveFitType)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))
        ' Curve-fit constants are 0-based, so a count of 3 writes elements 0 to 2, right after the
        ' count itself.
        For i = 0 To NumCurveFitConsts - 1
            TempDataString.Append("," & CDecimalWrite(ToSTR(mvarCurveFitConstant(i))))
        Next i
        TempDataString.Append("," & CDecimalWrite(ToSTR(BackPressureType)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(BackPressure)))
        TempDataString.Append("," & BackPressureUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(ToSTR(BackTemperature)))
        TempDataString.Append("," & BackTemperatureUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        TempDataString.Append("," & RestrictedAreaUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
        TempDataString.Append("," & mvarBaseAreaUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(ToSTR(SpecialLossType)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(ValveSource)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(AddLossID)))
        ' Nested data objects write their own field groups inline into the same comma list.
        TempDataString.Append("," & mvarLossMultipliers.BuildDataSetData(True))
        If Not CustomJctDataOnly Then
            TempDataString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            TempDataString.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
            ' Constraint names are free text, so they go through RemoveFluidComma, while numeric
            ' fields go through CDecimalWrite.
            For i = 1 To mvarNumConstraints
                TempDataString.Append("," & RemoveFluidComma(mvarConstraintName(i), "", True))
            Next i
            TempDataString.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
        End If
        ' This block has the same condition as the one above, so both are always written or left
        ' out together.
        If Not CustomJctDataOnly Then
            TempDataString.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
            TempDataString.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))
            TempDataString.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(0))))
            TempDataString.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(1))))
            TempDataString.Append("," & CDecimalWrite(ToSTR(AbsoluteTime)))
            ' Both event slots are written whatever AbsoluteTime is, so this part of the layout
            ' has a fixed length even for single-event or time data.
            For i = 0 To 1
                TempDataString.Append("," & CDecimalWrite(ToSTR(mvarEventParameter(i))))
                TempDataString.Append("," & CDecimalWrite(ToSTR(mvarEventOperator(i))))
                TempDataString.Append("," & CDecimalWrite(ToSTR(mvarEventValue(i))))
                TempDataString.Append("," & mvarEventValueUnits(i).Trim)
                TempDataString.Append("," & CDecimalWrite(ToSTR(mvarEventFirstLocation(i))))
                TempDataString.Append("," & CDecimalWrite(ToSTR(mvarEventFirstObject(i))))
                TempDataString.Append("," & CDecimalWrite(ToSTR(mvarEventSecondLocation(i))))
                TempDataString.Append("," & CDecimalWrite(ToSTR(mvarEventSecondObject(i))))
            Next i
            ' Both transient tables are written every time, in the order 0 then 1.
            TempDataString.Append("," & mvarTransientData(0).BuildDataSetData(True))
            TempDataString.Append("," & mvarTransientData(1).BuildDataSetData(True))
        End If

        TempDataString.Append("," & CDecimalWrite(ToSTR(CvKvFromTable)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(PctOpen)))
        TempDataString.Append("," & mvarOpenPctInfo.BuildDataSetData(True))
        TempDataString.Append("," & CDecimalWrite(ToSTR(FD)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(FL)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(ID)))
        TempDataString.Append("," & IDUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(ToSTR(mvarXTUser)))
        TempDataString.Append("," & CBooleanWrite(GroveFlexflowUsed))
        TempDataString.Append("," & CBooleanWrite(UseRedPortLoss))
        TempDataString.Append("," & CDecimalWrite(ToSTR(RedPortType)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(PortDia)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(InletAngle)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(OutletAngle)))
        TempDataString.Append("," & RedPortUnits.Trim)
        TempDataString.Append("," & CBooleanWrite(AngleSame))
        TempDataString.Append("," & CDecimalWrite(ToSTR(RefDensityType)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
        TempDataString.Append("," & RefDensityUserUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(ToSTR(Darby3KLossType)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue2)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue3)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(EquivLengthLossType)))
        ' OpenPctProfile is written through ToSTR alone, without the CDecimalWrite step used by
        ' the fields around it.
        TempDataString.Append("," & ToSTR(OpenPctProfile))
        TempDataString.Append("," & CDecimalWrite(ToSTR(XtSource)))
        TempDataString.Append("," & EquivLengthUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(CStr(CharRangeability)))
        TempDataString.Append("," & CBooleanWrite(ToSTR(FillingDrainingVentable)))
        TempDataString.Append("," & CDecimalWrite(ToSTR(FillingDrainingCdArea)))
        TempDataString.Append("," & FillingDrainingCdAreaUnits.Trim)
        TempDataString.Append("," & CDecimalWrite(ToSTR(FillingDrainingExternalTemperature)))
        TempDataString.Append("," & FillingDrainingExternalTemperatureUnits.Trim)
        BuildJctTypeData = TempDataString.ToString
    End Function
    ''' <summary>
    ''' RawDataKey is ByRef, so the caller's key is rewritten. An empty key does nothing. For the
    ''' hlkCdA and xTcurve loss types, the reference is registered under the current scenario, and a
    ''' returned scenario of 0 resets the key to "None". Any other loss type removes the reference
    ''' and resets the key.
    ''' </summary>
    Public Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)
        Dim scenario As Integer
        If EXE_Mode Then On Error Resume Next
        If Not EmptyString(RawDataKey) Then
            Select Case LossType
                Case lossTypeEnum.hlkCdA, lossTypeEnum.xTcurve
                    scenario = RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber, RawDataManager.ObjectType.ValveAndSplitter)
                    If scenario = 0 Then RawDataKey = "None"
                Case Else
                    'don't keep reference if no longer using database
                    RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber)
                    RawDataKey = "None"
            End Select
        End If
    End Sub
#End Region

End Class
