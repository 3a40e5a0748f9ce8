' Keeps the heat exchanger's list of selected parameter codes and builds a tab-separated text
' report of its transient data. SetJctTypeMDParam adds or removes a code and uses MDParamIndex to
' find its slot, where 0 means the code is absent. Both rely on the list being 1-based, with
' mvarNumMDParameters equal to the array's upper bound. GetTransientTextData reads the first two
' transient data sets together with the per-event arrays indexed 0 and 1. AbsoluteTime decides
' whether one or two event groups are written.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class HeatExchanger

    'Common settings


    Public Sub SetJctTypeMDParam(ByRef Param As Int32, ByRef Selected As Boolean)
        Dim MDIndex As Int32
        Dim i As Int32

        ' In EXE_Mode, runtime errors are skipped and execution resumes at the next statement;
        ' otherwise they reach the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        MDIndex = MDParamIndex(Param)

        ' A code is added only when absent, so entries stay unique; selecting a listed code or
        ' deselecting an absent one changes nothing.
        If Selected And MDIndex = 0 Then
            mvarNumMDParameters += 1

            ' Element 0 is unused and the upper bound equals the count, so the new code lands at
            ' the new count: a count of 2 becomes 3, the array becomes 0..3, and the code is
            ' stored at index 3.
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param

        ElseIf Not Selected And MDIndex > 0 Then
            ' Later entries shift down one slot to close the gap and keep their order: removing 8
            ' from [5,8,9] (index 2) writes 9 into slot 2, and the count drops to 2.
            For i = MDIndex + 1 To mvarNumMDParameters
                mvarMDParameters(i - 1) = mvarMDParameters(i)
            Next i
            mvarNumMDParameters -= 1
            ' Shrinking with Preserve drops the last element, which after the shift is a
            ' duplicate.
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

    End Sub


    Public Function MDParamIndex(ByRef Param As Int32) As Int32
        Dim i As Int32

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' A linear scan from index 1, where the first match wins; it returns 0 when the code is
        ' absent or the count is 0.
        MDParamIndex = 0
        For i = 1 To mvarNumMDParameters
            If mvarMDParameters(i) = Param Then
                MDParamIndex = i
                Exit For
            End If
        Next i

    End Function


    Public Function GetCustomHeader() As String
        GetCustomHeader = "[Heat Exchanger List]"
    End Function


    Public Function GetTransientTextData() As String

        Dim sbTextData As Text.StringBuilder
        Dim DataGroup As RawDataSet
        Dim PrintTempData As Boolean
        Dim FirstDataGroup As Int32
        Dim FinalDataGroup As Int32
        Dim i As Int32
        Dim j As Int32
        Dim DataCount As Int32

        sbTextData = New Text.StringBuilder()

        'See if there is any transient data worth printing
        DataGroup = mvarTransientData(0)
        ' Group 1 of both data sets is checked, so the report appears if either event's data
        ' varies; otherwise an empty string is returned.
        PrintTempData = DataGroup.YDataVaries(1)
        DataGroup = mvarTransientData(1)
        PrintTempData = PrintTempData Or DataGroup.YDataVaries(1)

        If PrintTempData Then
            sbTextData.Append(JctObj(ParentJctIndex).NumberAndName(True, 1, False) & " Transient Data:")

            ' This line is only a note; the data below is still printed.
            If TransientSpecialCondition = 1 Then sbTextData.Append(ControlChars.NewLine & vbTab & "Transient Special Condition set - transient data will be ignored")

            'Check for dependent values being from steady state values
            If PctDependentValues = 1 Then sbTextData.Append(ControlChars.NewLine & vbTab & "Dependent values are a percent of steady-state values")

            ' By default only group 0 is printed; modes 2 and 3 extend the loop to group 1. Any
            ' other AbsoluteTime value writes no mode line but still prints group 0.
            FirstDataGroup = 0
            FinalDataGroup = 0

            Select Case AbsoluteTime
                Case 1
                    sbTextData.Append(ControlChars.NewLine & vbTab & "Single Event Transient Data")
                Case 2
                    sbTextData.Append(ControlChars.NewLine & vbTab & "First Event of Cyclic Dual Event Transient Data")
                    FinalDataGroup = 1
                Case 3
                    sbTextData.Append(ControlChars.NewLine & vbTab & "First Event of Sequential Dual Event Transient Data")
                    FinalDataGroup = 1
                Case 0
                    sbTextData.Append(ControlChars.NewLine & vbTab & "Time Data")
            End Select
            For j = FirstDataGroup To FinalDataGroup
                DataGroup = mvarTransientData(j)
                ' A group whose Y data does not vary is skipped entirely, so a second-event
                ' heading appears only when that event's data varies.
                If DataGroup.YDataVaries(1) Then

                    'Title for 2nd event
                    If j = 1 Then
                        sbTextData.Append(ControlChars.NewLine)
                        Select Case AbsoluteTime
                            Case 2
                                sbTextData.Append(ControlChars.NewLine & vbTab & "Second Event of Cyclic Dual Event Transient Data")
                            Case 3
                                sbTextData.Append(ControlChars.NewLine & vbTab & "Second Event of Sequential Dual Event Transient Data")

                        End Select
                    End If

                    ' Event details are written only for the event-based modes, where AbsoluteTime
                    ' is 1 or higher.
                    If AbsoluteTime >= 1 Then
                        'Check the event info
                        sbTextData.Append(ControlChars.NewLine & vbTab & "Event Parameter: " & GetEventText(mvarEventParameter(j), False))
                        ' Negative types place the event at pipe ends: -1 uses one pipe and -2
                        ' uses two. A location code of 1 means inlet and any other value means
                        ' outlet. Types 1 to 3 name a junction instead.
                        Select Case EventParameterType(mvarEventParameter(j))
                            Case -1
                                sbTextData.Append(ControlChars.NewLine & vbTab & "Event Location: Pipe " & ToSTR(mvarEventFirstObject(j)))
                                If mvarEventFirstLocation(j) = 1 Then
                                    sbTextData.Append(" inlet")
                                Else
                                    sbTextData.Append(" outlet")
                                End If
                            Case -2
                                sbTextData.Append(ControlChars.NewLine & vbTab & "Event First Location: Pipe " & ToSTR(mvarEventFirstObject(j)))
                                If mvarEventFirstLocation(j) = 1 Then
                                    sbTextData.Append(" inlet")
                                Else
                                    sbTextData.Append(" outlet")
                                End If
                                sbTextData.Append(ControlChars.NewLine & vbTab & "Event Second Location: Pipe " & ToSTR(mvarEventSecondObject(j)))
                                If mvarEventSecondLocation(j) = 1 Then
                                    sbTextData.Append(" inlet")
                                Else
                                    sbTextData.Append(" outlet")
                                End If
                            Case 1, 2, 3
                                sbTextData.Append(ControlChars.NewLine & vbTab & "Event Location: " & "Junction " & ToSTR(mvarEventFirstObject(j)))
                            Case Else
                                'No location written
                        End Select
                        ' Parameter 31 is a multi-condition event. Its operator value, formatted
                        ' to three digits, builds the lookup key, so 7 becomes "M007".
                        If mvarEventParameter(j) <> 31 Then
                            sbTextData.Append(ControlChars.NewLine & vbTab & "Event Criteria: ")
                        Else
                            'Write the multi-condition event data
                            sbTextData.Append(GetMultiConditionEventInfo(TransientEventMultiConditionList.Item("M" & Format(mvarEventOperator(j), "000")), 5, TransientEventSimpleList, TransientEventMultiConditionList))
                        End If

                    End If

                    ' The column headings depend on HexType. Types 1 to 6, 9 and 12 get two data
                    ' columns, the other listed types get one, and unlisted types get no heading
                    ' line.
                    Select Case HexType
                        Case 7, 8
                            sbTextData.Append(ControlChars.NewLine & vbTab & "Time" & vbTab & "Outlet Temperature " & AddParen(HeatRateUnits, False))
                        Case 10
                            sbTextData.Append(ControlChars.NewLine & vbTab & "Time" & vbTab & "Temperature Rise " & AddParen(HeatRateUnits, False))
                        Case 11
                            sbTextData.Append(ControlChars.NewLine & vbTab & "Time" & vbTab & "Enthalpy Rise " & AddParen(HeatRateUnits, False))
                        Case 0
                            sbTextData.Append(ControlChars.NewLine & vbTab & "Time" & vbTab & "Heat Rate " & AddParen(HeatRateUnits, False))
                        Case 1, 2, 3, 4, 5, 6, 9
                            sbTextData.Append(ControlChars.NewLine & vbTab & "Time" & vbTab & "Flow Rate " & AddParen(SecondFlowRateUnits, False))
                            If PctDependentValues = 1 Then
                                sbTextData.Append(" " & AddParen("Percent of Steady Value", False))
                            End If
                            sbTextData.Append(vbTab & "Inlet Temperature " & AddParen(SecondInletTempUnits, False))
                        Case 12
                            sbTextData.Append(ControlChars.NewLine & vbTab & "Time" & vbTab & "Flow Rate " & AddParen(HeatRateFlowUnits, False))
                            If PctDependentValues = 1 Then
                                sbTextData.Append(" " & AddParen("Percent of Steady Value", False))
                            End If
                            sbTextData.Append(vbTab & "Heat Rate " & AddParen(HeatRateCurveUnits, False))
                        Case Else
                    End Select

                    ' This note attaches to the last heading, so flow-based types with percent
                    ' values carry it on both columns.
                    If PctDependentValues = 1 Then sbTextData.Append(" " & AddParen("Percent of Steady Value", False))

                    DataCount = mvarTransientData(j).NumDataPoints
                    For i = 1 To DataCount
                        ' Each row holds the time, the first Y value and, when the set has more
                        ' than one Y group, the second. Rows run from 1 to NumDataPoints, so none
                        ' are written when the count is 0.
                        sbTextData.Append(ControlChars.NewLine & vbTab & ToSTR(mvarTransientData(j).XValue(i)) & vbTab & ToSTR(mvarTransientData(j).YValue(i, 1)))
                        If mvarTransientData(j).NumYGroups > 1 Then sbTextData.Append(vbTab & ToSTR(mvarTransientData(j).YValue(i, 2)))

                    Next i
                    ' -1 is Visual Basic's True value; the repeat flag is kept separately for each
                    ' event group.
                    If mvarRepeatTransient(j) = -1 Then sbTextData.Append(ControlChars.NewLine & vbTab & "Repeat data at end")

                End If
            Next j
        End If

        GetTransientTextData = sbTextData.ToString()

    End Function
End Class
