' Looks up pipe profile values along each pipe's length, from the live solver or from the
' transient output file TransOutFile, for profile graphs. GetProfileParamValuePair returns one
' value for one pipe section. Section 0 gives the inlet value, the last section gives the outlet
' value, and any other section gives an interior axial point, or else the extreme over all time
' steps. GetMaxMinAxPointValuesAtPipe builds, for each pipe, a max and a min envelope keyed by
' axial X position. It resamples every time step at the axial positions of the time step that has
' the most points. Both read the module-level TransOutFile, and the envelope routine also reads
' PipeObj.
Imports System.Linq
Imports System.Numerics
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CodeBase.Graphics
Imports CodeBase.CommonNumbers
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports EGIS.ShapeFileLib

Partial Module AFTGraphFunctions
    '***********************************************************************
    ' Handles all "Profile" graphs
    '***********************************************************************

#Region "Summary of Profile Graph"
    ''' <summary>
    ''' Returns a pair whose first item is the section value after filtering and scaling.
    ''' FilePipeIndex addresses the pipe in the output file, while PipeIndex addresses it in the
    ''' solver's pipe arrays. NumPipeSections marks which section counts as the outlet.
    ''' </summary>
    Private Function GetProfileParamValuePair(ValueType As paramValEnum, ParamID As transFilePipeEnum, Offset As Single, Factor As Single, FilePipeIndex As Integer, PipeIndex As Integer, PipeTag As Integer, PipeSection As Integer, NumPipeSections As Integer, isCurrentScenario As Boolean, Optional TimeStep As Integer = -1) As Tuple(Of Single, Single)

        Dim result As Single
        Dim result2 As Single = Single.NaN
        ' A time step of -999 returns a NaN pair at once, before any lookup is made.
        If TimeStep = -999 Then Return Tuple.Create(Of Single, Single)(Single.NaN, Single.NaN)    ' avoid recursion error if labelscale is bad

        Dim TransferCurrentScenario As Boolean = True
        Dim DidSolveFlag As Boolean = True
        DidSolveFlag = False


        Select Case ValueType
            Case paramValEnum.paramValSteadyState, paramValEnum.paramValAnimateOutfile

                ' Time step -1 means the first time step, 0.
                If TimeStep = -1 Then TimeStep = 0

                If PipeSection = 0 Or DidSolveFlag Then
                    'Start with Inlet Value
                    Dim PInlet As Integer = Graphics.PipeProfileParameters(ParamID).InletPipeOutputType
                    ' The live solver is used only for a steady-state request on the current
                    ' scenario; every other case reads the output file. VB sizes
                    ' ValArray(PipeIndex) with PipeIndex+1 slots, so ValArray(PipeIndex) is valid.
                    If ValueType = paramValEnum.paramValSteadyState And isCurrentScenario Then
                        Dim ValArray(PipeIndex) As Double

                        Dim ValLabel As String = ""
                        SolveMod.GetPipeOutputVars(ValArray, PInlet, ValLabel, PipeIndex, False, False, TimeStep, SolveMod.UseOutputFileOnly)
                        result = ValArray(PipeIndex)
                    Else
                        result = GlobalDeclarations.TransOutFile.GetSingleValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, FilePipeIndex, PInlet, 0, TimeStep, "None", True, 0)
                    End If
                ElseIf PipeSection = NumPipeSections Then
                    Dim POutlet As Integer = Graphics.PipeProfileParameters(ParamID).OutletPipeOutputType
                    If ValueType = paramValEnum.paramValSteadyState And isCurrentScenario Then
                        Dim ValArray(PipeIndex) As Double

                        Dim ValLabel As String = ""
                        SolveMod.GetPipeOutputVars(ValArray, POutlet, ValLabel, PipeIndex, False, False, TimeStep, SolveMod.UseOutputFileOnly)
                        result = ValArray(PipeIndex)
                    Else
                        result = GlobalDeclarations.TransOutFile.GetSingleValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, FilePipeIndex, POutlet, 0, TimeStep, "None", True, 0)
                    End If
                Else
                    ' Interior sections read the axial point numbered PipeSection directly from
                    ' the file for ParamID.
                    result = GlobalDeclarations.TransOutFile.GetAxialPointParameter(ParamID, FilePipeIndex, PipeSection, 0, TimeStep, "None", True)
                End If

            Case paramValEnum.paramValMin, paramValEnum.paramValMax
                ' The extreme over all the file's time steps at this section's axial point.
                Dim MaxMin As GlobalDeclarations.MaxMinEnum = If(ValueType = paramValEnum.paramValMax, GlobalDeclarations.MaxMinEnum.MaxFlag, GlobalDeclarations.MaxMinEnum.MinFlag)
                ' This branch ignores TimeStep and scans the file's time steps for the extreme at
                ' this axial point.
                result = GlobalDeclarations.TransOutFile.GetMaxMinAxialPointValue(FilePipeIndex, ParamID, PipeSection, MaxMin, True, 0, -1, -1, -1, "None", True)
        End Select

        ' Results at or below the threshold from GetSpecialOutputFlags become NaN. A NaN result
        ' also lands here, because any comparison with NaN is false.
        If result > Common_Mod.GetSpecialOutputFlags(0, True) Then
        Else
            result = Single.NaN
        End If

        If TransferCurrentScenario Then
            ' Linear rescale: with Offset 32 and Factor 1.8, a result of 100 becomes 212. NaN
            ' stays NaN.
            result = Offset + Factor * result
            If Not Single.IsNaN(result2) Then
                result2 = Offset + Factor * result2
            End If
        End If
        Return Tuple.Create(result, result2)
    End Function

    Function GetSinglePipeValue(ByRef Param As transFilePipeEnum, ByRef Pipetag As Integer, ByRef PipeSection As Long, Optional ByRef Time As Single = 0, Optional ByRef localTimeStep As Long = -1, Optional ByRef Units As String = "None", Optional ByRef ReturnInBaseUnits As Boolean = False) As Single


    End Function

#End Region

#Region "Enhanced Summary of Profile Graph"
    'GetMaxMinAxPointValuesAtPipe
    Private Sub GetMaxMinAxPointValuesAtPipe(ByVal LocalOutputParameter As GlobalDeclarations.GraphProfileEnum, ByVal PipeIndices As List(Of Integer), ByRef AxPointsMax As List(Of Dictionary(Of Single, Single)), ByRef AxPointsMin As List(Of Dictionary(Of Single, Single)), ByRef PipeSTPDensity As List(Of Single), ByRef PipeNormalDensity As List(Of Single))
        ' All four outputs are replaced with new lists, so earlier contents passed in by the
        ' caller are discarded.
        AxPointsMax = New List(Of Dictionary(Of Single, Single))
        AxPointsMin = New List(Of Dictionary(Of Single, Single))
        PipeSTPDensity = New List(Of Single)
        PipeNormalDensity = New List(Of Single)

        For Each PipeIndex As Integer In PipeIndices
            Dim PipeTag As Integer = PipeObj(PipeIndex).Number
            Dim FilePipeIndex As Integer = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeTag, 0)
            'Get max axial points in the time steps
            If LocalOutputParameter = GraphProfileEnum.GraphProfileMassFlowrate Then

                ' Densities are added only for mass flowrate and are read at time step 0. For
                ' other parameters both density lists stay empty.
                PipeSTPDensity.Add(TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, FilePipeIndex, transFilePipeEnum.TransFilePipeSTPDensity, 0, 0, "None", True, 0))
                PipeNormalDensity.Add(TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, FilePipeIndex, transFilePipeEnum.TransFilePipeNormalDensity, 0, 0, "None", True, 0))
            End If


            Dim MaxNumAxPoints As Integer = 0
            Dim NumAxPoints As Integer
            Dim MaxNumAxPointsTime As Integer

            Dim NumAxPointsList As New List(Of Integer)

            ' The bound is inclusive. Because of >=, ties go to the later step: counts 3, 5, 5
            ' give MaxNumAxPoints 5 and MaxNumAxPointsTime 2.
            For i As Integer = 0 To TransOutFile.GetNumberOfTimeSteps
                NumAxPoints = TransOutFile.GetNumAxPointsForPipe(FilePipeIndex, 0, i)
                If NumAxPoints >= MaxNumAxPoints Then
                    MaxNumAxPoints = NumAxPoints
                    MaxNumAxPointsTime = i
                End If
                NumAxPointsList.Add(NumAxPoints)
            Next


            Dim PipeMaxAxialPoints As New Dictionary(Of Single, Single)
            Dim PipeMinAxialPoints As New Dictionary(Of Single, Single)
            Dim AxialPoints As New List(Of List(Of Single))
            Dim AxialParameterValues As New List(Of List(Of Single))

            Dim TimeInstanceIndex As New List(Of Integer)
            'Store Axial Points value for every single value in every time step
            For i As Integer = 0 To TransOutFile.GetNumberOfTimeSteps
                ' Each time step keeps a two-point window of parameter values, starting at axial
                ' points 0 and 1.
                Dim AxPointList As New List(Of Single)
                AxPointList.Add(TransOutFile.GetAxialPointParameter(LocalOutputParameter, FilePipeIndex, 0, 0, i, "None", True))  ' get first value out of model
                AxPointList.Add(TransOutFile.GetAxialPointParameter(LocalOutputParameter, FilePipeIndex, 1, 0, i, "None", True))
                AxialPoints.Add(AxPointList)


                Dim AxParamList As New List(Of Single)
                ' The window's left X is set to 0 rather than read from the file, so any X at or
                ' below 0 takes point 0's value.
                AxParamList.Add(0)
                AxParamList.Add(TransOutFile.GetAxialPointParameter(GraphProfileEnum.GraphAxialPointX, FilePipeIndex, 1, 0, i, "None", True))

                AxialParameterValues.Add(AxParamList)
                ' TimeInstanceIndex holds the axial index of the window's right point for each
                ' time step.
                TimeInstanceIndex.Add(1)
            Next

            ' Sample positions come from the densest time step, so every time step is resampled at
            ' the same X values.
            For iAxPoints As Integer = 0 To MaxNumAxPoints - 1
                Dim X As Single = TransOutFile.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_X, FilePipeIndex, iAxPoints, 0, MaxNumAxPointsTime, "None", True)
                Dim Y As Single
                ' MinY starts at the lowest Single and collects the largest Y seen. MaxY starts at
                ' the highest Single and collects the smallest.
                Dim MinY As Single = Single.MinValue
                Dim MaxY As Single = Single.MaxValue
                Dim NewPointFound As Boolean
                For Timestep As Integer = 0 To TransOutFile.GetNumberOfTimeSteps
                    NewPointFound = False
                    Do
                        ' The window only moves forward and keeps its position between successive
                        ' X values. An X that falls before the window's left X takes the left
                        ' value rather than re-reading earlier points.
                        If X <= AxialParameterValues(Timestep)(0) Then
                            Y = AxialPoints(Timestep)(0)
                            NewPointFound = True
                        ElseIf X = AxialParameterValues(Timestep)(1) Then
                            Y = AxialPoints(Timestep)(1)
                            NewPointFound = True
                        ElseIf X < AxialParameterValues(Timestep)(1) Then
                            'Interpolate
                            Y = Interpolate_Y(X, AxialParameterValues(Timestep)(0), AxialParameterValues(Timestep)(1), AxialPoints(Timestep)(0), AxialPoints(Timestep)(1))
                            NewPointFound = True
                        Else
                            'CHeck if the X value is greater than the last Xpoint
                            If TimeInstanceIndex(Timestep) >= NumAxPointsList(Timestep) - 1 Then
                                'YES the model point is greater than the last value
                                Y = AxialPoints(Timestep)(1) ' Take this last value
                                ' Past the last model point, the last value is held flat. With 5
                                ' points, this happens once the right index reaches 4.
                                NewPointFound = True
                            Else ' Get next model Point
                                'remove the first values
                                AxialPoints(Timestep).Remove(AxialPoints(Timestep)(0))
                                AxialParameterValues(Timestep).Remove(AxialParameterValues(Timestep)(0))
                                ' The window slides right by one point. For example, with window X
                                ' 0..10 and X = 12, it becomes 10..X(2), and the search repeats.
                                TimeInstanceIndex(Timestep) = TimeInstanceIndex(Timestep) + 1
                                ' Add the next values
                                AxialPoints(Timestep).Add(TransOutFile.GetAxialPointParameter(LocalOutputParameter, FilePipeIndex, TimeInstanceIndex(Timestep), 0, Timestep, "None", True))
                                AxialParameterValues(Timestep).Add(TransOutFile.GetAxialPointParameter(GraphProfileEnum.GraphAxialPointX, FilePipeIndex, TimeInstanceIndex(Timestep), 0, Timestep, "None", True))
                                'and search again
                                NewPointFound = False
                            End If
                        End If
                    Loop Until NewPointFound

                    ' After all time steps, MinY holds the maximum Y over time and MaxY holds the
                    ' minimum. For Y values 3, 7, 5 these give 7 and 3.
                    If Y > MinY Then
                        MinY = Y
                    End If

                    If Y < MaxY Then
                        MaxY = Y
                    End If
                Next

                ' Repeated X positions keep only the first envelope value. The largest Y goes into
                ' the max dictionary and the smallest into the min dictionary.
                If Not PipeMaxAxialPoints.ContainsKey(X) Then
                    PipeMaxAxialPoints.Add(X, MinY)
                End If
                If Not PipeMinAxialPoints.ContainsKey(X) Then
                    PipeMinAxialPoints.Add(X, MaxY)
                End If
            Next
            ' One dictionary is appended per pipe, in PipeIndices order, so list positions line up
            ' with the input indices.
            AxPointsMax.Add(PipeMaxAxialPoints)
            AxPointsMin.Add(PipeMinAxialPoints)
        Next


    End Sub

    Function GetMaxMinSummaryValue(ByRef Param As transFilePipeEnum, ByRef PipeTag As Integer, ByRef PipeSection As Long, ByRef MaxMin As MaxMinEnum, Optional ByRef Units As String = "None", Optional ByRef ReturnInBaseUnits As Boolean = False) As Single

    End Function

    Public Function BuildAllForceSeriesForScenario(Instruction As AFTGraphInstruction_Standard,
                                                         ParamInfo As AFTGraphParameterInfo,
                                                         ScenarioIndex As Integer, YAxisNum As Integer, AddScenarioText As Boolean) As List(Of AFTSeries)


    End Function

#End Region

End Module
