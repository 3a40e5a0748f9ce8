' Moves optimizer results onto the pipe objects and reports on them. TransferContinuousDataToPipes
' clears every pipe's continuous size fields and then, unless the method is progressive
' relaxation, fills them from the design variable arrays. DesignVariablePointer gives each
' variable's pipe number, and for a rectangular duct its sign picks width or height. At the
' continuous level it also counts the discrete steps between the continuous size and the chosen
' discrete size, and it copies the results to linked pipes. CheckLimitingPipeSizes queues a
' message for each optimized pipe whose solver size sits on the smallest or largest size of its
' range. GetGSCVarText turns a junction type and variable index into a display label.
Option Strict Off
Option Explicit On

Partial Module Optimization_Mod

    ''' <summary>
    ''' Index i is shared by DesignVariablePointer, DesignVariableValue and
    ''' ContinuousDesignVariableValue, so all three must describe the same variables in the same
    ''' order before the call.
    ''' </summary>
    Friend Sub TransferContinuousDataToPipes()

        'Copies data from the design variable array to the continuous variables in the GSC's

        If NumDesignVariables = 0 Then Exit Sub
        Dim PipeNo As Integer
        Dim SizeNo As Integer
        Dim TypeNo As Integer
        Dim i As Integer
        Dim Lowindex As Integer
        Dim HighIndex As Integer
        Dim CSizeIndex As Integer
        Dim Found As Boolean

        ' Each pipe is cleared first, so a pipe that no design variable or link reaches below
        ' reports zero sizes and zero steps instead of values from an earlier run.
        For PipeNo = 1 To MaxPipeIndex
            With PipeObj(PipeNo)
                .DiaNumDiscreteFromCont = 0
                .WidthNumDiscreteFromCont = 0
                .HeightNumDiscreteFromCont = 0
                .ContinuousDiaFt = 0.0#
                .ContinuousWidthFt = 0.0#
                .ContinuousHeightFt = 0.0#
            End With
        Next PipeNo

        ' Under progressive relaxation the zeros just written stay on every pipe, linked pipes
        ' included.
        If OptimizationData.Method = OptimizationTypeEnum.ProgressiveRelaxation Then GoTo Exit_Line

        For i = 1 To NumDesignVariables
            ' The pointer's magnitude is the pipe number. For rectangular ducts a positive pointer
            ' carries the width and a negative one the height, while for other geometries the sign
            ' is ignored.
            PipeNo = Math.Abs(DesignVariablePointer(i))
            ' SizeNo is read only at the continuous level, where the pipe's size range supplies
            ' the discrete list to count against.
            SizeNo = GetPipeSizeRangeNumber(PipeObj(PipeNo).PipeSizeRangeName)
            If PipeObj(PipeNo).Geometry <> RectangularGeometry Then
                ' At the fine level only the size is copied and the step count stays zero. At the
                ' continuous level the count is worked out too, but only when
                ' ContinuousDesignVariableValue has been allocated.
                If OptimizationData.OptimizeLevel = OptimizationLevelEnum.Fine Then
                    PipeObj(PipeNo).ContinuousDiaFt = DesignVariableValue(i)
                ElseIf OptimizationData.OptimizeLevel = OptimizationLevelEnum.Continuous And ContinuousDesignVariableValue IsNot Nothing Then
                    PipeObj(PipeNo).ContinuousDiaFt = ContinuousDesignVariableValue(i)
                    With PipeSizeRange(SizeNo)
                        Lowindex = 0
                        HighIndex = 0
                        Found = False
                        ' One pass over the size list gathers three facts: Found says whether the
                        ' continuous size equals a listed size, HighIndex is the entry equal to
                        ' the chosen discrete size, and Lowindex is the first entry strictly
                        ' larger than the continuous size. The pass stops once both indexes are
                        ' set.
                        For CSizeIndex = 1 To .NumDiscreteSizes
                            If NearRealNumbers(ContinuousDesignVariableValue(i), .DiscreteSizeList(CSizeIndex).TrueDiameter, 0.99999) Then Found = True
                            If NearRealNumbers(DesignVariableValue(i), .DiscreteSizeList(CSizeIndex).TrueDiameter, 0.99999) Then HighIndex = CSizeIndex
                            If ContinuousDesignVariableValue(i) < .DiscreteSizeList(CSizeIndex).TrueDiameter And Lowindex = 0 Then
                                Lowindex = CSizeIndex
                            End If
                            If Lowindex > 0 And HighIndex > 0 Then Exit For
                        Next CSizeIndex
                        ' Example with sizes 0.5, 0.75, 1.0 and 1.25 and a continuous 0.8. A
                        ' chosen 1.0 gives HighIndex 3, Lowindex 3 and a count of 1, and a chosen
                        ' 1.25 gives 4 - 3 + 1 = 2. A chosen 0.75 gives HighIndex 2 and Lowindex
                        ' 3, so the result is -1. A continuous value equal to a listed size gives
                        ' 0.
                        If Found Then
                            PipeObj(PipeNo).DiaNumDiscreteFromCont = 0
                        Else
                            ' A positive result counts the listed sizes from the first one above
                            ' the continuous value up to the chosen one, inclusive. If the
                            ' continuous value is above every listed size, Lowindex stays 0 and
                            ' the result is HighIndex + 1.
                            If HighIndex >= Lowindex Then
                                PipeObj(PipeNo).DiaNumDiscreteFromCont = HighIndex - Lowindex + 1
                            Else
                                ' A chosen size below the continuous value makes HighIndex smaller
                                ' than Lowindex, so the result is negative and holds no + 1.
                                PipeObj(PipeNo).DiaNumDiscreteFromCont = HighIndex - Lowindex
                            End If
                        End If
                    End With
                End If
            ElseIf PipeObj(PipeNo).Geometry = RectangularGeometry Then
                ' A duct's width and height are separate design variables on the same pipe, so one
                ' pass of this loop fills only one of them.
                If DesignVariablePointer(i) > 0 Then
                    If OptimizationData.OptimizeLevel = OptimizationLevelEnum.Fine Then
                        PipeObj(PipeNo).ContinuousWidthFt = DesignVariableValue(i)
                    ElseIf OptimizationData.OptimizeLevel = OptimizationLevelEnum.Continuous And ContinuousDesignVariableValue IsNot Nothing Then
                        PipeObj(PipeNo).ContinuousWidthFt = ContinuousDesignVariableValue(i)
                        ' This is the same step count as for diameters, taken over the width list
                        ' and stored in WidthNumDiscreteFromCont.
                        With PipeSizeRange(SizeNo)
                            Lowindex = 0
                            HighIndex = 0
                            Found = False
                            For CSizeIndex = 1 To .NumDiscreteWidths
                                If NearRealNumbers(ContinuousDesignVariableValue(i), .DiscreteWidthList(CSizeIndex).TrueDuctWidth, 0.99999) Then Found = True
                                If NearRealNumbers(DesignVariableValue(i), .DiscreteWidthList(CSizeIndex).TrueDuctWidth, 0.99999) Then HighIndex = CSizeIndex
                                If ContinuousDesignVariableValue(i) < .DiscreteWidthList(CSizeIndex).TrueDuctWidth And Lowindex = 0 Then
                                    Lowindex = CSizeIndex
                                End If
                                If Lowindex > 0 And HighIndex > 0 Then Exit For
                            Next CSizeIndex
                            ' As with diameters, an exact match between the continuous width and a
                            ' listed width gives zero steps.
                            If Found Then
                                PipeObj(PipeNo).WidthNumDiscreteFromCont = 0
                            Else
                                If HighIndex >= Lowindex Then
                                    PipeObj(PipeNo).WidthNumDiscreteFromCont = HighIndex - Lowindex + 1
                                Else
                                    PipeObj(PipeNo).WidthNumDiscreteFromCont = HighIndex - Lowindex
                                End If
                            End If
                        End With
                    End If
                ElseIf DesignVariablePointer(i) < 0 Then
                    If OptimizationData.OptimizeLevel = OptimizationLevelEnum.Fine Then
                        PipeObj(PipeNo).ContinuousHeightFt = DesignVariableValue(i)
                    ElseIf OptimizationData.OptimizeLevel = OptimizationLevelEnum.Continuous And ContinuousDesignVariableValue IsNot Nothing Then
                        PipeObj(PipeNo).ContinuousHeightFt = ContinuousDesignVariableValue(i)
                        ' This is the same step count again over the height list. It is reached
                        ' only for negative pointers, so it never overwrites the width result.
                        With PipeSizeRange(SizeNo)
                            Lowindex = 0
                            HighIndex = 0
                            Found = False
                            For CSizeIndex = 1 To .NumDiscreteHeights
                                If NearRealNumbers(ContinuousDesignVariableValue(i), .DiscreteHeightList(CSizeIndex).TrueDuctHeight, 0.99999) Then Found = True
                                If NearRealNumbers(DesignVariableValue(i), .DiscreteHeightList(CSizeIndex).TrueDuctHeight, 0.99999) Then HighIndex = CSizeIndex
                                If ContinuousDesignVariableValue(i) < .DiscreteHeightList(CSizeIndex).TrueDuctHeight And Lowindex = 0 Then
                                    Lowindex = CSizeIndex
                                End If
                                If Lowindex > 0 And HighIndex > 0 Then Exit For
                            Next CSizeIndex
                            ' As with diameters, an exact match between the continuous height and
                            ' a listed height gives zero steps.
                            If Found Then
                                PipeObj(PipeNo).HeightNumDiscreteFromCont = 0
                            Else
                                If HighIndex >= Lowindex Then
                                    PipeObj(PipeNo).HeightNumDiscreteFromCont = HighIndex - Lowindex + 1
                                Else
                                    PipeObj(PipeNo).HeightNumDiscreteFromCont = HighIndex - Lowindex
                                End If
                            End If
                        End With
                    End If
                End If
            End If
        Next i

        ' This pass runs after every design variable has been handled, so the pipe a link points
        ' to already holds its final values. Only the fields for the linked pipe's own geometry
        ' are copied.
        For i = 1 To MaxPipeIndex
            PipeNo = LinkedPipePointer(i)
            If PipeNo > 0 Then
                If PipeObj(i).Geometry <> RectangularGeometry Then
                    PipeObj(i).ContinuousDiaFt = PipeObj(PipeNo).ContinuousDiaFt
                    PipeObj(i).DiaNumDiscreteFromCont = PipeObj(PipeNo).DiaNumDiscreteFromCont
                ElseIf PipeObj(i).Geometry = RectangularGeometry Then
                    PipeObj(i).ContinuousWidthFt = PipeObj(PipeNo).ContinuousWidthFt
                    PipeObj(i).ContinuousHeightFt = PipeObj(PipeNo).ContinuousHeightFt
                    PipeObj(i).WidthNumDiscreteFromCont = PipeObj(PipeNo).WidthNumDiscreteFromCont
                    PipeObj(i).HeightNumDiscreteFromCont = PipeObj(PipeNo).HeightNumDiscreteFromCont
                End If
            End If
        Next i

Exit_Line:

    End Sub

    ''' <summary>
    ''' Pipes are visited in row order through PipeIndexFromRow for rows 1 to MaxPipeIndex, so the
    ''' array must cover that range, and messages are queued in that order.
    ''' </summary>
    Friend Sub CheckLimitingPipeSizes(ByRef PipeIndexFromRow() As Integer)
        Dim PipeNo As Integer
        Dim RowNumber As Integer
        Dim SizeNo As Integer
        Dim PipeName As List(Of String)
        Dim NumDiscreteSize As Integer
        Dim MsgType As MessageMgr.messageTypeEnum
        Dim Msgs As List(Of String)
        Dim NumMessages As Integer
        Dim EqMessageFlag As Boolean


        ' This test relies on the order of OptimizationLevelEnum: any level below Fine skips the
        ' whole check.
        If (NumDesignVariables = 0) Or (OptimizationData.OptimizeLevel < OptimizationLevelEnum.Fine) Then GoTo Exit_Line

        NumMessages = 1
        For RowNumber = 1 To MaxPipeIndex
            PipeNo = PipeIndexFromRow(RowNumber)
            With PipeObj(PipeNo)
                ' The pipe's own flag decides whether it is checked, so a pipe with any other flag
                ' is passed over even when optimization is on.
                If (.OptimizeFlag = OptimizationLevelEnum.Continuous) Or (.OptimizeFlag = OptimizationLevelEnum.Fine) Or (.OptimizeFlag = OptimizationLevelEnum.CoarseLegacy) Then
                    SizeNo = GetPipeSizeRangeNumber(PipeObj(Math.Abs(PipeNo)).PipeSizeRangeName)
                    ' The message arguments are the pipe's display name followed by its size range
                    ' name.
                    PipeName = New List(Of String)
                    PipeName.Add(.NumberAndName(False, 1, True))
                    PipeName.Add(PipeSizeRange(SizeNo).Name)
                    Select Case .Geometry
                        Case CircularGeometry
                            ' Ranges of one or two sizes are skipped, because with two sizes every
                            ' pipe would sit on an edge. Pipes with LinkData above zero are
                            ' skipped too.
                            If PipeSizeRange(SizeNo).NumDiscreteSizes > 2 And .LinkData <= 0 Then
                                NumDiscreteSize = PipeSizeRange(SizeNo).NumDiscreteSizes
                                ' The diameter the solver used is compared with the first and last
                                ' list entries as the lower and upper edges. A size between them
                                ' queues nothing.
                                If NearRealNumbers(.IDFeet(diaChangeEnum.diaSolver), PipeSizeRange(SizeNo).DiscreteSizeList(1).TrueDiameter, 0.99999) Then
                                    MsgType = MessageMgr.messageTypeEnum.PipeDiamLowerEdge
                                    MessageManager.addMessage(MsgType, PipeName, -1, False)
                                ElseIf NearRealNumbers(.IDFeet(diaChangeEnum.diaSolver), PipeSizeRange(SizeNo).DiscreteSizeList(NumDiscreteSize).TrueDiameter, 0.99999) Then
                                    MsgType = MessageMgr.messageTypeEnum.PipeDiamUpperEdge
                                    MessageManager.addMessage(MsgType, PipeName, -1, False)
                                End If
                            End If
                        ' Width and height are tested one after the other and independently, so a
                        ' single duct can queue both a width and a height message.
                        Case RectangularGeometry
                            If PipeSizeRange(SizeNo).NumDiscreteWidths > 2 And .LinkData <= 0 Then
                                NumDiscreteSize = PipeSizeRange(SizeNo).NumDiscreteWidths
                                If NearRealNumbers(.DuctWidthFeet(diaChangeEnum.diaSolver), PipeSizeRange(SizeNo).DiscreteWidthList(1).TrueDuctWidth, 0.99999) Then
                                    MsgType = MessageMgr.messageTypeEnum.PipeDuctWidthLowerEdge
                                    MessageManager.addMessage(MsgType, PipeName, -1, False)
                                ElseIf NearRealNumbers(.DuctWidthFeet(diaChangeEnum.diaSolver), PipeSizeRange(SizeNo).DiscreteWidthList(NumDiscreteSize).TrueDuctWidth, 0.99999) Then
                                    MsgType = MessageMgr.messageTypeEnum.PipeDuctWidthUpperEdge
                                    MessageManager.addMessage(MsgType, PipeName, -1, False)
                                End If
                            End If
                            ' Height uses its own list count and edges, so a range may qualify on
                            ' widths but not on heights.
                            If PipeSizeRange(SizeNo).NumDiscreteHeights > 2 And .LinkData <= 0 Then
                                NumDiscreteSize = PipeSizeRange(SizeNo).NumDiscreteHeights
                                If NearRealNumbers(.DuctHeightFeet(diaChangeEnum.diaSolver), PipeSizeRange(SizeNo).DiscreteHeightList(1).TrueDuctHeight, 0.99999) Then
                                    MsgType = MessageMgr.messageTypeEnum.PipeDuctHeightLowerEdge
                                    MessageManager.addMessage(MsgType, PipeName, -1, False)
                                ElseIf NearRealNumbers(.DuctHeightFeet(diaChangeEnum.diaSolver), PipeSizeRange(SizeNo).DiscreteHeightList(NumDiscreteSize).TrueDuctHeight, 0.99999) Then
                                    MsgType = MessageMgr.messageTypeEnum.PipeDuctHeightUpperEdge
                                    MessageManager.addMessage(MsgType, PipeName, -1, False)
                                End If

                            End If
                    End Select

                End If
            End With
        Next RowNumber
Exit_Line:
    End Sub


    ''' <summary>
    ''' Returns the label for variable VarIndexIn of the given junction type. For a junction type
    ''' with no Case below, the result is the empty string and nothing is logged.
    ''' </summary>
    Friend Function GetGSCVarText(ByRef JunctionType As Integer, ByRef VarIndexIn As Integer) As String
        GetGSCVarText = ""
        Dim VarIndex As Integer
        Dim TestIndex As Integer
        ' A negative index asks for the first variable that IsValidVariableForApp accepts. If none
        ' from 0 to GetGSCVarMaxIndex is accepted, VarIndex keeps its default of 0 and the label
        ' of variable 0 is returned.
        If VarIndexIn < 0 Then
            For TestIndex = 0 To GetGSCVarMaxIndex(JunctionType)
                If IsValidVariableForApp(JunctionType, TestIndex) Then
                    VarIndex = TestIndex
                    Exit For
                End If
            Next TestIndex
        Else
            VarIndex = VarIndexIn
        End If

        ' Within each case an index with no label calls WriteLog and leaves the result as the
        ' empty string set at the start.
        Select Case JunctionType

            ' Each list below is the junction type whose variables GetGSCVarMaxIndex (Optimization_Mod.GSCGoalLookups.vb)
            ' and IsValidVariableForApp (Optimization_Mod.DBSourcesAndValidity.vb) number the same way; the names in the
            ' comments are the kinds these cases named, which no junction of this program has.
            Case JunctionTypeEnum.None ' AdverseSourceSink: a pipe, which callers pass as 0; variables 0 to 3
                Select Case VarIndex
                    Case 0
                        GetGSCVarText = "Design Factor"
                    Case 1
                        GetGSCVarText = "Friction"
                    Case 2
                        GetGSCVarText = "ID Reduction (Scaling)"
                    Case 3
                        GetGSCVarText = "Insulation Thickness"
                    Case Else
                        WriteLog()
                End Select

            ' This type has a single labelled variable, so any index but 0 is logged.
            Case JunctionTypeEnum.CompressibleSource
                If VarIndex = 0 Then
                    GetGSCVarText = "Imposed Flow"
                Else
                    WriteLog()
                End If

            ' Index 1 is labelled CdA here, as it is for Orifice, CHECK_VALVE and ValveCurveCdA.
            Case JunctionTypeEnum.RuptureDisk
                If VarIndex = 0 Then
                    GetGSCVarText = "Loss Value"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "CdA"
                Else
                    WriteLog()
                End If

            Case JunctionTypeEnum.CONTROL_VALVE ' ValveControl: variable 0 only
                If VarIndex = 0 Then
                    GetGSCVarText = "Control Setpoint"
                Else
                    WriteLog()
                End If

            ' Index 1 has a label here even though the existing note offers only 0 and 2, so a
            ' caller passing 1 gets "Elevation" rather than a log entry.
            Case JunctionTypeEnum.FLOW_KNOWN ' HydraulicSource: variables 0 to 2, 0 and 2 offered
                If VarIndex = 0 Then
                    GetGSCVarText = "Flow"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "Elevation"
                ElseIf VarIndex = 2 Then
                    GetGSCVarText = "Temperature"
                Else
                    WriteLog()
                End If

            Case JunctionTypeEnum.Orifice
                If VarIndex = 0 Then
                    GetGSCVarText = "Loss Factor"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "CdA"
                Else
                    WriteLog()
                End If

            ' Each index from 0 to 8 has a label, so only indexes outside that range are logged.
            Case JunctionTypeEnum.HEAT_EXCH ' HeatExchangerCounterflow: variables 0 to 8
                If VarIndex = 0 Then
                    GetGSCVarText = "Loss Factor"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "Heat Rate"
                ElseIf VarIndex = 2 Then
                    GetGSCVarText = "Discharge Temperature"
                ElseIf VarIndex = 3 Then
                    GetGSCVarText = "Temperature Rise"
                ElseIf VarIndex = 4 Then
                    GetGSCVarText = "Enthalpy Rise"
                ElseIf VarIndex = 5 Then
                    GetGSCVarText = "Heat Transfer Area"
                ElseIf VarIndex = 6 Then
                    GetGSCVarText = "Overall Heat Transfer Coefficient"
                ElseIf VarIndex = 7 Then
                    GetGSCVarText = "Secondary Flow"
                ElseIf VarIndex = 8 Then
                    GetGSCVarText = "Secondary Inlet Temperature"
                Else
                    WriteLog()
                End If

            ' Indices 3 and 4 both concern CdA, and only index 4 carries the sonic/subsonic
            ' wording.
            Case JunctionTypeEnum.SourceSink
                If VarIndex = 0 Then
                    GetGSCVarText = "Diameter/Area"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "Loss Factor"
                ElseIf VarIndex = 2 Then
                    GetGSCVarText = "Elevation"
                ElseIf VarIndex = 3 Then
                    GetGSCVarText = "CdA"
                ElseIf VarIndex = 4 Then
                    GetGSCVarText = "CdA Sonic/Subsonic"
                Else
                    WriteLog()
                End If

            Case JunctionTypeEnum.PRESSURE_KNOWN ' CompressibleSourceSink: variables 0 to 2, 0 and 2 offered
                If VarIndex = 0 Then
                    GetGSCVarText = "Pressure"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "Elevation"
                ElseIf VarIndex = 2 Then
                    GetGSCVarText = "Temperature"
                Else
                    WriteLog()
                End If

            ' Index 5 is tested before 3 and 4, but each test compares against a different value,
            ' so the order does not change the result.
            Case JunctionTypeEnum.PUMP ' PumpControl: variables 0 to 5, all but 4 offered
                If VarIndex = 0 Then
                    GetGSCVarText = "Speed"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "Flow"
                ElseIf VarIndex = 2 Then
                    GetGSCVarText = "Head Rise"
                ElseIf VarIndex = 5 Then
                    GetGSCVarText = "Pressure Rise"
                ElseIf VarIndex = 3 Then
                    GetGSCVarText = "Impeller Size"
                ElseIf VarIndex = 4 Then
                    GetGSCVarText = "Control Setpoint"
                Else
                    WriteLog()
                End If

            ' This case uses the same two labels as RuptureDisk, in the same order.
            Case JunctionTypeEnum.CHECK_VALVE ' Swing (a swing check valve): variables 0 and 1
                If VarIndex = 0 Then
                    GetGSCVarText = "Loss Value"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "CdA"
                Else
                    WriteLog()
                End If

            ' Index 1 here is a pressure, unlike PRESSURE_KNOWN, where the pressure is index 0.
            Case JunctionTypeEnum.TANK
                If VarIndex = 0 Then
                    GetGSCVarText = "Liquid Level"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "Pressure"
                ElseIf VarIndex = 2 Then
                    GetGSCVarText = "Temperature"
                Else
                    WriteLog()
                End If

            Case JunctionTypeEnum.SCREEN_LOSS ' TeeCheckValve: variables 0 to 2, the one such list left
                If VarIndex = 0 Then
                    GetGSCVarText = "Open Area"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "Loss Factor"
                ElseIf VarIndex = 2 Then
                    GetGSCVarText = "CdA"
                Else
                    WriteLog()
                End If

            ' Each of the six indexes has its own label, including those the note says are not
            ' offered, so none of 0 to 5 is logged.
            Case JunctionTypeEnum.SPRAY ' ExitLossTank: variables 0 to 5 from spray area, 0, 3 and 5 offered
                If VarIndex = 0 Then
                    GetGSCVarText = "Spray Area"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "K (Fire Sprinkler)"
                ElseIf VarIndex = 2 Then
                    GetGSCVarText = "Number Sprinklers"
                ElseIf VarIndex = 3 Then
                    GetGSCVarText = "Number Sparger Holes"
                ElseIf VarIndex = 4 Then
                    GetGSCVarText = "Elevation"
                ElseIf VarIndex = 5 Then
                    GetGSCVarText = "CdA"
                Else
                    WriteLog()
                End If

            ' This type has a single labelled variable, the opening, and any other index is
            ' logged.
            Case JunctionTypeEnum.ValveCurveQ
                If VarIndex = 0 Then
                    GetGSCVarText = "Open Percentage"
                Else
                    WriteLog()
                End If

            ' The opening here is index 3, worded "Open Percent", while ValveCurveQ labels index 0
            ' "Open Percentage".
            Case JunctionTypeEnum.VALVE ' Control: variables 0 to 3, 0, 2 and 3 offered
                If VarIndex = 0 Then
                    GetGSCVarText = "Loss Value"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "Elevation"
                ElseIf VarIndex = 2 Then
                    GetGSCVarText = "CdA"
                ElseIf VarIndex = 3 Then
                    GetGSCVarText = "Open Percent"
                Else
                    WriteLog()
                End If

            ' This is the last case. Its labels match Orifice's, and any junction type not handled
            ' above returns the empty string.
            Case JunctionTypeEnum.ValveCurveCdA
                If VarIndex = 0 Then
                    GetGSCVarText = "Loss Factor"
                ElseIf VarIndex = 1 Then
                    GetGSCVarText = "CdA"
                Else
                    WriteLog()
                End If
        End Select
    End Function
End Module
