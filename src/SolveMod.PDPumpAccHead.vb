Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Module SolveMod

#Region "Accelerating Pump Head Loss"
    ''' <summary>
    ''' Error numbers other than -1, -2 and -3 return Nothing.
    ''' </summary>
    Private Function GetPDPumpAccHeadErrorText(ByRef ErrorNumber As Integer) As String
        Dim ErrorString As String
        Select Case ErrorNumber
            Case -1
                ErrorString = "Unable to determine the suction flow path."
            Case -2
                ErrorString = "Pump is a submerged pump with no suction piping. Unable to calculate Acceleration Head."
            Case -3
                ErrorString = "Junction xxxx has multiple inflows. Unable to calculate Acceleration Head."
        End Select
        Return ErrorString
    End Function
    Private Sub CalcPDPumpAccHead()
        ' Calculates the acceleration head of all PD Pumps
        '   - Identifies the suction line of the pump.
        '   - If there is no suction piping to the pump the acceleration head is set to 0 and the pipe tag is set to -2.
        '   - If there are more than 1 inflows to any of the suction junctions a PD Pump Acceleration Head pipe tag of -3 is assigned 
        '       and the loop exited. 
        '   - For each pipe starting with the pipe connected to the pump the acceleration head is calculated.
        '   - The next upstream junction is determined 
        '   - If the upstream junction is not a tank, reservoir, or submerged pump, the search for the next acceleration head is 
        '       continued.
        Dim PDPumpObj As Pump
        Dim PumpIndex As Integer
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim PipeIndex1 As Integer
        Dim PipeNumber As Integer
        Dim PipeNumber1 As Integer
        Dim Output As Double()
        Dim PDPumpAccHead As Single
        Dim UpstreamPipe As Object
        Dim i As Integer
        Dim FlowInSuctionPipes As Boolean
        Dim Sign As Integer
        Dim Count As Integer
        Dim PDAccHeadListItem As New Pump.PDAccHeadItem
        ' Output is indexed by pipe index, so it must cover MaxPipeIndex.
        ReDim Output(MaxPipeIndex)
        For PumpIndex = 1 To ComponentData.NumberOfComponentTypes(17)
            Count = 0
            PDPumpObj = JctPump(PumpIndex).JPump
            JctPump(PumpIndex).JPump.PDAccHeadPipeList.Clear()
            Try
                ' If the pump is a PD Pump and the acceleration head is to be calculated, calculate the acceleration head.  
                '   However, if the pump a submerged pump with no suction pipe (submerged pump number = -1), acceleration head = 0.
                If PDPumpObj.PumpCategory = 1 And PDPumpObj.CalcPDAccHead And Not PDPumpObj.SubmergedPump Then
                    PDPumpObj.PDAccHeadPipeList.Clear()
                    PDPumpObj.OutputAccHeadTotal = 0.0#
                    ' get the pipe number connected to the pump suction - "active" pipe only is determined (next closest in the suction line)
                    PipeIndex1 = JctPump(PumpIndex).GetUpstreamPipeIndex(False)
                    PipeNumber1 = PipeObj(PipeIndex1).Number
                    ' Get the acceleration head of the pipe connected to the pump suction regardless of flow direction.
                    '   We are assuming the pipe is full of fluid, so flow direction is not important.
                    GetPipeOutputVars(Output, 7, "feet/sec", PipeIndex1, False, True, -1, False)
                    ' Example with PDAccHead_SpeedRPM=60, PDAccHead_C=0.066, PDAccHead_K=1.4, 100
                    ' ft of pipe and 2 ft/s gives 100*2*60*0.066/1.4/32.17404 = 17.58 ft. 32.17404
                    ' is gravity in ft/s², so length and velocity must stay in feet.
                    PDPumpAccHead = PipeObj(PipeIndex1).LengthTotalFeet * Abs(Output(PipeIndex1)) * PDPumpObj.PDAccHead_SpeedRPM * PDPumpObj.PDAccHead_C / PDPumpObj.PDAccHead_K / 32.17404
                    ' Accumulate the acceleration head of the pipe
                    PDPumpObj.OutputAccHeadTotal = PDPumpObj.OutputAccHeadTotal + PDPumpAccHead
                    ' Place the pipe number and acceleration head of the pipe in the list to be reported on the output
                    '   The list is comprised of the number of pipes identified from the id of the pump that could flow into the suction of the pump.
                    Count += 1
                    PDAccHeadListItem.PipeTag = PipeNumber1
                    PDAccHeadListItem.PDAccHead = PDPumpAccHead
                    ' Keys come from Count, which restarts at 0 for each pump, so they run 1, 2, 3
                    ' in the order the pipes are traced. Error entries take the next key after any
                    ' pipe entries already added.
                    PDPumpObj.PDAccHeadPipeList.Add(Count, PDAccHeadListItem)
                    ' Get the upstream junction of the pipe
                    JctIndex = PipeObj(PipeIndex1).UpstreamJctIndex
                    ' if the upstream junction is a tank or reservoir, do not find the next pipe in the suction line
                    Do While Not (JctObj(JctIndex).JctType = JunctionTypeEnum.TANK OrElse JctObj(JctIndex).JctType = JunctionTypeEnum.PRESSURE_KNOWN OrElse IsSubmergedPump(JctIndex))
                        ' Get the next pipe in the suction line(s) from the upstream junction that is not closed.  
                        '   If the upstream pipe (2nd, 3rd, ...) is closed then look at all other pipes connected to the upstream junction
                        '   until the last open pipe is found.
                        Sign = 0
                        UpstreamPipe = -1
                        ' A junction with more than two pipes needs exactly one other open pipe
                        ' whose signed velocity points into the junction. Zero candidates also
                        ' leave Sign at 0 and end up on the -3 path.
                        If JctObj(JctIndex).NumberOfPipes > 2 Then
                            For i = 1 To JctObj(JctIndex).NumberOfPipes
                                ' For branch junctions - determine the number of pipes "upstream" of the pipe
                                If Not JctObj(JctIndex).PipeIndex(i) = PipeIndex1 Then
                                    If PipeObj(JctObj(JctIndex).PipeIndex(i)).PipeClosedBy.Length = 0 Then
                                        GetPipeOutputVars(Output, 7, "feet/sec", JctObj(JctIndex).PipeIndex(i), False, True, -1, False)
                                        ' The junction's signed pipe number sets the pipe's
                                        ' orientation to this junction, so the product is positive
                                        ' only when the flow enters the junction.
                                        If CommonNumbers.Sign(JctObj(JctIndex).PipeNumber(i) * Output(JctObj(JctIndex).PipeIndex(i)), True) > 0 Then
                                            Sign += 1
                                            UpstreamPipe = JctObj(JctIndex).PipeIndex(i)
                                        End If
                                    End If
                                End If
                            Next i
                            If Sign = 1 Then
                                ' Established the next pipe in the suction of the pump
                                PipeIndex1 = UpstreamPipe
                                PipeNumber1 = PipeObj(PipeIndex1).Number
                                ' If the chosen pipe ends at this junction, the walk goes on from
                                ' its upstream end; otherwise it goes on from its downstream end.
                                If PipeObj(UpstreamPipe).DownstreamJctIndex = JctIndex Then
                                    FlowInSuctionPipes = True
                                Else
                                    FlowInSuctionPipes = False
                                End If
                            Else
                                ' When there is more than 1 inflow to the suction junction, abort the 
                                ' loop searching for pipes in the suction line
                                Count += 1
                                PDAccHeadListItem.PipeTag = -3
                                ' For tag -3 this field holds the junction index, not a head, so
                                ' readers of the list must interpret it by tag.
                                PDAccHeadListItem.PDAccHead = JctIndex
                                PDPumpObj.PDAccHeadPipeList.Add(Count, PDAccHeadListItem)
                                ' The error flag replaces the total, and the heads summed so far
                                ' are dropped. The per-pipe entries already in the list remain.
                                PDPumpObj.OutputAccHeadTotal = GetSpecialOutputFlags(4, False)
                                Exit Do
                            End If
                        Else
                            ' A junction with two pipes is passed straight through, and one with a
                            ' single pipe ends the trace. The
                            ' side is chosen from the sign of the junction's pipe number, not from
                            ' flow, and closed pipes are not checked here.
                            PipeIndex = PipeIndex1
                            For i = 1 To JctObj(JctIndex).NumberOfPipes
                                ' For pass through junctions - only 2 pipes
                                If Not JctObj(JctIndex).PipeIndex(i) = PipeIndex1 Then
                                    PipeIndex = JctObj(JctIndex).PipeIndex(i)
                                    PipeNumber = PipeObj(PipeIndex).Number
                                    If JctObj(JctIndex).PipeNumber(i) > 0 Then
                                        FlowInSuctionPipes = True
                                    Else
                                        FlowInSuctionPipes = False
                                    End If
                                End If
                            Next i
                            If PipeIndex = PipeIndex1 Then Exit Do
                            PipeIndex1 = PipeIndex
                            PipeNumber1 = PipeNumber
                        End If
                        ' Get the acceleration head of the pipe regardless of flow direction.
                        '   We are assuming the pipe is full of fluid, so flow direction is not important.
                        GetPipeOutputVars(Output, 7, "feet/sec", PipeIndex1, False, True, -1, False)
                        PDPumpAccHead = PipeObj(PipeIndex1).LengthTotalFeet * Abs(Output(PipeIndex1)) * PDPumpObj.PDAccHead_SpeedRPM * PDPumpObj.PDAccHead_C / PDPumpObj.PDAccHead_K / 32.17404
                        ' Accumulate the acceleration head of the pipe
                        PDPumpObj.OutputAccHeadTotal = PDPumpObj.OutputAccHeadTotal + PDPumpAccHead
                        ' Place the pipe number and acceleration head of the pipe in the list to be reported on the output
                        '   The list is comprised of the number of pipes identified from the id of the pump that could flow into the suction of the pump.
                        Count += 1
                        PDAccHeadListItem.PipeTag = PipeNumber1
                        PDAccHeadListItem.PDAccHead = PDPumpAccHead
                        PDPumpObj.PDAccHeadPipeList.Add(Count, PDAccHeadListItem)
                        ' Establish the next upstream pipe
                        If FlowInSuctionPipes Then
                            ' Establish the upstream junction and continue the loop refer to above calcs for acc head using this new pipe
                            JctIndex = PipeObj(PipeIndex1).UpstreamJctIndex
                        Else
                            ' Establish the downstream junction and continue the loop refer to above calcs for acc head using this new pipe
                            JctIndex = PipeObj(PipeIndex1).DownstreamJctIndex
                        End If
                    Loop
                Else
                    ' This branch is also reached when the pump is not a PD pump or has
                    ' CalcPDAccHead off. A SubmergedPump value of -1 still records tag -2 in those
                    ' cases.
                    If JctPump(PumpIndex).JPump.SubmergedPump = -1 Then
                        Count += 1
                        PDAccHeadListItem.PipeTag = -2
                        PDAccHeadListItem.PDAccHead = 0.0#
                        PDPumpObj.PDAccHeadPipeList.Add(Count, PDAccHeadListItem)
                        PDPumpObj.OutputAccHeadTotal = GetSpecialOutputFlags(4, False)
                    Else
                        ' Pump is not a PD Pump OR should not calculate the acceleration head, in either case clean up the list
                        JctPump(PumpIndex).JPump.PDAccHeadPipeList.Clear()
                        PDPumpObj.OutputAccHeadTotal = GetSpecialOutputFlags(4, False)
                    End If
                End If
            Catch ex As Exception
                ' Any exception during the trace records tag -1 after whatever entries were
                ' already added.
                Count += 1
                PDAccHeadListItem.PipeTag = -1
                PDAccHeadListItem.PDAccHead = 0.0#
                PDPumpObj.PDAccHeadPipeList.Add(Count, PDAccHeadListItem)
                PDPumpObj.OutputAccHeadTotal = GetSpecialOutputFlags(4, False)
            End Try
            PDPumpObj = Nothing
        Next PumpIndex
    End Sub
#End Region

    Friend Sub OpenMSOutputFiles()

        ' Open Multiple Scenario Transient Output Files. 
        '   The files have been closed during a solve session.  The opening of the files is delayed until the actual solve is carried out.

        Dim ScenarioIndex As Integer

        For ScenarioIndex = 1 To MSOutputNumScenarios
            ' A later scenario that matches both the current scenario and scenario 1, with both
            ' displayed, reuses scenario 1's open file object instead of opening its own.
            If ScenarioIndex > 1 And MSOutputScenarioIndex(ScenarioIndex) = ComponentData.ScenarioMgr.CurrentNumber And
                MSOutputScenarioIndex(1) = ComponentData.ScenarioMgr.CurrentNumber And
                ComponentData.ScenarioMgr.MSOutputDispCurrent = ScenarioManager.outscenDispCurrentEnum.outscenDispCurrentBoth Then
                ' Both of these scenarios have exactly the same results
                '   - Transient scenarios must be identical
                '   - If both are the current scenario and both will be stored then the results are identical
                '   It follows that the output files will be identical, so the current pointer to one is simply 
                '   set to the pointer of the "master"
                MSOutputTransFile(MSOutputTransFileIndex(ScenarioIndex)) = MSOutputTransFile(1)
            Else
                ' Use output file based on pointer to index
                With MSOutputTransFile(MSOutputTransFileIndex(ScenarioIndex))
                    ' Files are reached through MSOutputTransFileIndex, so a scenario's file slot
                    ' may differ from its position.
                    .OpenFile(False, MSOutputScenarioIndex(ScenarioIndex), False, False)
                End With
            End If
        Next ScenarioIndex

    End Sub

    Friend Sub CloseMSOutputFiles()

        ' Close Multiple Scenario Transient Output Files. 
        '   The files remain closed during a solve session.  The opening of the files is delayed until the actual solve is carried out.

        Dim ScenarioIndex As Integer

        ' An exception ends the loop silently, and files after the one that failed are not closed.
        Try
            ' Files are closed by position 1 to MSOutputNumScenarios rather than through
            ' MSOutputTransFileIndex.
            For ScenarioIndex = 1 To MSOutputNumScenarios
                With MSOutputTransFile(ScenarioIndex)
                    .CloseFile(False)
                End With
            Next ScenarioIndex
        Catch ex As Exception

        End Try
    End Sub

End Module
