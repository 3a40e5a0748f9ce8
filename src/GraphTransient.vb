' Builds profile plots of transient pipe results along chains of pipes (flow paths) and loads them
' into a DevExpress chart, converting base-unit values from the transient output file into the
' user's units. SetupGraph is called once per axis to fix that axis's factor and offset, flow
' paths are added and mapped to plot numbers, and SetupProfileOffsets aligns their starting
' distances before plotting. PlotProfile fills the XData and YData arrays, one row per series and
' one column per axial point, and hands them to LoadChart. XData and YData persist between calls,
' so frames after the first reuse the X positions built on the first plot and only refill animated
' rows.
Imports DevExpress.XtraCharts

Friend Class GraphTransient
    ''' <summary>
    ''' Primary-axis linear conversion set by SetupGraph with Y2 False: a displayed value is OffSetY
    ''' + FactorY * base value, and a displayed distance is FactorX * distance in feet. mvarOffSetX
    ''' is only ever set to 0 here.
    ''' </summary>
    Private FactorY, OffSetY, FactorX, mvarOffSetX As Single
    Private XUnits As String
    Private YUnits As String

    ''' <summary>
    ''' Series data indexed (row, column), both used from 1. A column-0 entry of -1 marks a row for
    ''' the second Y axis, and -1 in any other column of XData marks a point that LoadChart skips,
    ''' such as the unused tail of a path shorter than the longest one.
    ''' </summary>
    Private XData(,) As Single
    Private YData(,) As Single
    ' AutoProperty
    Friend Property YMin As Double
    Friend Property YMax As Double
    Friend Property Y2Min As Double
    Friend Property Y2Max As Double

    ''' <summary>
    ''' Second-axis counterparts of the primary factors, offsets and units, filled by SetupGraph
    ''' with Y2 True and read by PlotProfile when YAxisIndex is 2.
    ''' </summary>
    Private mvarFactorYY2, mvarOffSetYY2, mvarFactorXY2, mvarOffSetXY2 As Single
    Private XUnitsY2 As String
    Private YUnitsY2 As String
    Private OutputParameter As GlobalDeclarations.GraphProfileEnum
    ''' <summary>
    ''' PlotProfile treats -1 as no second axis and then fills one set of rows; LoadChart doubles
    ''' its per-scenario series stride only when this value is above 0.
    ''' </summary>
    Private OutputParameterY2 As GlobalDeclarations.GraphProfileEnum

    Private mvarNumProfileFlowPaths As Integer
    ''' <summary>
    ''' Flow path arrays are used from index 1 to the matching count; slot 0 holds an extra FlowPath
    ''' created by the constructor and is not counted.
    ''' </summary>
    Private mvarProfileFlowPaths() As FlowPath
    Private mvarNumGradelineFlowPaths As Integer
    Private mvarGradelineFlowPaths() As FlowPath


    ''' <summary>
    ''' Stride through point columns when LoadChart adds points; for example 2 keeps columns 1, 3, 5
    ''' and so on. LoadChart resets 0 to 1 before use.
    ''' </summary>
    Friend SkipData As Integer = 1

    Private mvarNumProfilePlots As Integer
    Friend NumProfileDesignLimits As Integer
    Friend NumProfilePoints As Integer
    ''' <summary>
    ''' Maps a plot number (1 to NumProfilePlots) to an index in the profile flow path array; a
    ''' negative entry makes GetMaxPointsInAnyProfileFlowPath and SetupProfileOffsets skip that
    ''' plot.
    ''' </summary>
    Private mvarProfileFlowPathIndexForPlot() As Integer

    Private mvarNumGradelinePlots As Integer
    Friend NumGradelineDesignLimits As Integer
    Friend NumGradelinePoints As Integer
    Private mvarGradelineFlowPathIndexForPlot() As Integer
    ''' <summary>
    ''' Gradeline parameter code per plot, indexed like the gradeline flow path map and always
    ''' resized together with it.
    ''' </summary>
    Private mvarGradelineParameterForPlot() As Integer

    Friend NumStaticPlots As Integer
    ''' <summary>
    ''' Seconds spent building arrays, summed by PlotProfile across calls from DateAndTime.Timer
    ''' readings and reset to 0 by SetupGraph.
    ''' </summary>
    Friend TimeBuildingArray As Single
    Friend TimeTransferringToGraph As Single

    'AutoProperty
    Friend Property TransOutInfoPipes As New Generic.Dictionary(Of Integer, Generic.Dictionary(Of Integer, Integer))
    Friend Property TransOutInfoJcts As New Generic.Dictionary(Of Integer, Generic.Dictionary(Of Integer, Integer))
    Friend Property TransOutInfoPipeTransWHOutType As New Generic.Dictionary(Of Integer, Generic.List(Of Integer))
    Friend Property PipeNumComputeSec As New Generic.Dictionary(Of Integer, Generic.List(Of Integer))
    Friend Property TransOutInfoPipeSecNums As New Generic.Dictionary(Of Integer, Generic.Dictionary(Of Integer, Integer))
    Friend Property TransOutInfoTransientInfo As New Generic.Dictionary(Of Integer, TransientInfo)


    ''' <summary>
    ''' Chooses the factor and offset that turn base-unit values of TempOutputParameter into
    ''' TempYUnits and stores them, with the X factor from feet, in either the primary or the
    ''' second-axis fields. Parameters not listed in the Select, and a second axis whose units
    ''' UnitsExist rejects, keep factor 1 and offset 0. The ByRef parameters are only read.
    ''' </summary>
    Friend Sub SetupGraph(ByRef TempOutputParameter As GlobalDeclarations.GraphProfileEnum, ByRef TempXUnits As String, ByRef TempYUnits As String, ByVal Y2 As Boolean)

        Dim ConvFactor As Single = 1
        Dim mvarOffSet As Single = 0
        If Y2 And Not UnitsExist(TempYUnits) Then
            ConvFactor = 1.0#
        Else
            Select Case TempOutputParameter
            ' Only absolute pressure units get a factor here, the result of converting 1 psia to
            ' the target unit; gauge units keep factor 1 because PlotProfile converts each psia
            ' point to gauge with the ambient pressure at that time.
            Case GlobalDeclarations.GraphProfileEnum.GraphProfilePressureStagnation, GlobalDeclarations.GraphProfileEnum.GraphProfilePressureStatic
                If IsPressAbsolute(TempYUnits) Then
                    ConvFactor = ConvertPressure(1, "psia", TempYUnits, -1)
                Else
                    ConvFactor = 1.0#
                End If
            Case GraphProfileEnum.GraphProfileTemperatureSuperheat
                ' Superheat is a temperature difference, so it takes a scale factor with no
                ' offset, unlike the absolute temperatures below.
                ConvFactor = Convert_From_DeltaRankine(TempYUnits)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureStagnation, GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureStatic,
                 GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureWall, GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureOuterSurf,
                 GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureSaturation
                ' Absolute temperature scales differ by an offset as well as a factor, so
                ' ConvFactor and mvarOffSet are both handed over to receive the conversion
                ' constants.
                GetTemperatureConversionConstants(TempYUnits, ConvFactor, mvarOffSet)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileConductivity
                ConvFactor = Convert_From_Btu_p_hr_ft_R(TempYUnits)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileConvectionCoefficientExternal,
                 GlobalDeclarations.GraphProfileEnum.GraphProfileConvectionCoefficientOverall,
                 GlobalDeclarations.GraphProfileEnum.GraphProfileConvectionCoefficientInternal
                ConvFactor = Convert_From_Btu_p_hr_ft2_R(TempYUnits)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileDensityStagnation, GlobalDeclarations.GraphProfileEnum.GraphProfileDensityStatic
                ConvFactor = Convert_From_lbm_ft3(TempYUnits)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileEnthalpyStagnation, GlobalDeclarations.GraphProfileEnum.GraphProfileEnthalpyStatic
                ConvFactor = Convert_From_Btu_p_lbm(TempYUnits)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileMassFlowrate
                ConvFactor = Convert_from_lbm_s(TempYUnits, -1, -1, -1)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileSpecificHeat
                ConvFactor = Convert_From_Btu_p_lbm_R(TempYUnits)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileVolumetricFlowrate
                ConvFactor = Convert_From_CFS(TempYUnits)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileVelocity, GlobalDeclarations.GraphProfileEnum.GraphProfileVelocitySonic
                ConvFactor = Convert_From_FPS(TempYUnits)
            Case GlobalDeclarations.GraphProfileEnum.GraphProfileViscosity
                ConvFactor = Convert_From_lbm_p_sec_ft(TempYUnits)
            End Select
        End If
        ' X distances come from pipe lengths in feet, so the X factor is always the feet
        ' conversion and the X offset is 0; the Y settings go to whichever axis the caller named.
        If Y2 Then
            OutputParameterY2 = TempOutputParameter
            XUnitsY2 = TempXUnits
            mvarFactorXY2 = Convert_From_Feet(XUnitsY2)
            mvarOffSetXY2 = 0
            YUnitsY2 = TempYUnits
            mvarFactorYY2 = ConvFactor
            mvarOffSetYY2 = mvarOffSet
        Else
            OutputParameter = TempOutputParameter
            XUnits = TempXUnits
            FactorX = Convert_From_Feet(XUnits)
            Me.mvarOffSetX = 0
            YUnits = TempYUnits
            FactorY = ConvFactor
            OffSetY = mvarOffSet
        End If

        ' Timing totals restart with each setup, so they cover only the graph just configured.
        TimeBuildingArray = 0
        TimeTransferringToGraph = 0

    End Sub

    ''' <summary>
    ''' Chart host whose GRA_Data control receives the series added by the LoadChart methods;
    ''' PlotProfile also rebuilds its JunctionLabels on a first plot.
    ''' </summary>
    Friend Property FRMGraph As Graph_UC

    Friend ReadOnly Property NumProfileFlowPaths() As Integer
        Get
            NumProfileFlowPaths = mvarNumProfileFlowPaths
        End Get
    End Property
    Friend ReadOnly Property NumGradelineFlowPaths() As Integer
        Get
            NumGradelineFlowPaths = mvarNumGradelineFlowPaths
        End Get
    End Property
    ''' <summary>
    ''' Default property, so Me(i) returns profile flow path i. Indexes 0 to NumProfileFlowPaths are
    ''' read, slot 0 included; any other index returns the property's default value instead of
    ''' raising an error.
    ''' </summary>
    Default Friend ReadOnly Property ProfileFlowPaths(ByVal Index As Integer) As FlowPath
        Get
            If Index >= 0 And Index <= mvarNumProfileFlowPaths Then
                ProfileFlowPaths = mvarProfileFlowPaths(Index)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same bounds rule as the default property, applied to the gradeline flow path array.
    ''' </summary>
    Friend ReadOnly Property GradelineFlowPaths(ByVal Index As Integer) As FlowPath
        Get
            If Index >= 0 And Index <= mvarNumGradelineFlowPaths Then
                GradelineFlowPaths = mvarGradelineFlowPaths(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Setting the count resizes the plot-to-flow-path map to indexes 0 to value, keeping existing
    ''' entries; zero or a negative count erases the map, and the indexed accessor then rejects
    ''' every index.
    ''' </summary>
    Friend Property NumProfilePlots() As Integer
        Get
            NumProfilePlots = mvarNumProfilePlots
        End Get
        Set(ByVal value As Integer)
            mvarNumProfilePlots = value
            If mvarNumProfilePlots > 0 Then
                ReDim Preserve mvarProfileFlowPathIndexForPlot(mvarNumProfilePlots)
            Else
                Erase mvarProfileFlowPathIndexForPlot
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same resizing rule as NumProfilePlots, applied to both gradeline arrays so they always share
    ''' one length.
    ''' </summary>
    Friend Property NumGradelinePlots() As Integer
        Get
            NumGradelinePlots = mvarNumGradelinePlots
        End Get
        Set(ByVal value As Integer)
            mvarNumGradelinePlots = value
            If mvarNumGradelinePlots > 0 Then
                ReDim Preserve mvarGradelineFlowPathIndexForPlot(mvarNumGradelinePlots)
                ReDim Preserve mvarGradelineParameterForPlot(mvarNumGradelinePlots)
            Else
                Erase mvarGradelineFlowPathIndexForPlot
                Erase mvarGradelineParameterForPlot
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plot numbers are 1-based and checked against the current plot count; an out-of-range read
    ''' returns 0 and an out-of-range write is ignored, so NumGradelinePlots must be set before
    ''' values are written.
    ''' </summary>
    Friend Property GradelineFlowPathIndexForPlot(ByVal Index As Integer) As Integer
        Get
            If Index >= 1 And Index <= NumGradelinePlots Then
                GradelineFlowPathIndexForPlot = mvarGradelineFlowPathIndexForPlot(Index)
            End If
        End Get
        Set(ByVal value As Integer)
            If Index >= 1 And Index <= NumGradelinePlots Then
                mvarGradelineFlowPathIndexForPlot(Index) = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same bounds rule for profiles: a read outside 1 to NumProfilePlots returns 0, and a write
    ''' before NumProfilePlots is large enough is dropped.
    ''' </summary>
    Friend Property ProfileFlowPathIndexForPlot(ByVal Index As Integer) As Integer
        Get
            If Index >= 1 And Index <= NumProfilePlots Then
                ProfileFlowPathIndexForPlot = mvarProfileFlowPathIndexForPlot(Index)
            End If
        End Get
        Set(ByVal value As Integer)
            If Index >= 1 And Index <= NumProfilePlots Then
                mvarProfileFlowPathIndexForPlot(Index) = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gradeline parameter per plot, with the same 1-based bounds rule as the map above.
    ''' </summary>
    Friend Property GradelineParameterForPlot(ByVal Index As Integer) As Integer
        Get
            If Index >= 1 And Index <= NumGradelinePlots Then
                GradelineParameterForPlot = mvarGradelineParameterForPlot(Index)
            End If
        End Get
        Set(ByVal value As Integer)
            If Index >= 1 And Index <= NumGradelinePlots Then
                mvarGradelineParameterForPlot(Index) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives both flow path arrays a slot 0 holding a new FlowPath, so index 0 holds a path until a
    ''' clear call passes True.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ReDim mvarProfileFlowPaths(0)
        mvarProfileFlowPaths(0) = New FlowPath
        ReDim mvarGradelineFlowPaths(0)
        mvarGradelineFlowPaths(0) = New FlowPath
    End Sub
    Friend Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Releases every flow path, slot 0 included, by passing True to both clear methods.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Dim ClearZero As Boolean = True
        ClearProfileFlowPaths(ClearZero)
        ClearZero = True
        ClearGradelineFlowPaths(ClearZero)
    End Sub


    ''' <summary>
    ''' Drops references to paths 1 to the current count and zeroes the count; the array keeps its
    ''' length until the next AddProfileFlowPath resizes it to count + 1. Slot 0 is released only
    ''' when ClearZero is True.
    ''' </summary>
    Friend Sub ClearProfileFlowPaths(Optional ByRef ClearZero As Boolean = False)

        Dim i As Integer
        For i = NumProfileFlowPaths To 1 Step -1
            mvarProfileFlowPaths(i) = Nothing
        Next i
        mvarNumProfileFlowPaths = 0
        If True = ClearZero Then
            mvarProfileFlowPaths(0) = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Same as ClearProfileFlowPaths, for the gradeline array.
    ''' </summary>
    Friend Sub ClearGradelineFlowPaths(Optional ByRef ClearZero As Boolean = False)

        Dim i As Integer
        For i = NumGradelineFlowPaths To 1 Step -1
            mvarGradelineFlowPaths(i) = Nothing
        Next i
        mvarNumGradelineFlowPaths = 0
        If True = ClearZero Then
            mvarGradelineFlowPaths(0) = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Appends one empty FlowPath at the index equal to the new count, keeping earlier paths; for
    ''' example with 2 paths the array grows to indexes 0 to 3 and Me(3) is the new path, which the
    ''' caller then fills.
    ''' </summary>
    Friend Sub AddProfileFlowPath()
        mvarNumProfileFlowPaths = mvarNumProfileFlowPaths + 1
        ReDim Preserve mvarProfileFlowPaths(mvarNumProfileFlowPaths)
        mvarProfileFlowPaths(mvarNumProfileFlowPaths) = New FlowPath
    End Sub
    ''' <summary>
    ''' Gradeline counterpart of AddProfileFlowPath.
    ''' </summary>
    Friend Sub AddGradelineFlowPath()
        mvarNumGradelineFlowPaths = mvarNumGradelineFlowPaths + 1
        ReDim Preserve mvarGradelineFlowPaths(mvarNumGradelineFlowPaths)
        mvarGradelineFlowPaths(mvarNumGradelineFlowPaths) = New FlowPath
    End Sub

    Friend Property ProfilePlotMaxDesignAlert As Boolean
    Friend Property ProfilePlotMinDesignAlert As Boolean
    Friend Property GradeLinePlotMaxDesignAlert As Boolean
    Friend Property GradeLinePlotMinDesignAlert As Boolean


    ''' <summary>
    ''' Plot types drawn for each group; PlotProfile reads items from index 1, so item 0 only counts
    ''' toward Contains checks and the Count-based series offsets.
    ''' </summary>
    Friend Property ProfilePlots As New Generic.List(Of GlobalDeclarations.paramValEnum)
    ''' <summary>
    ''' Each entry is a profile flow path index used as Me(index) for one group of plots.
    ''' </summary>
    Friend Property ProfileGroups As New Generic.List(Of Integer)

    Friend Property GradelinePlots As New Generic.List(Of GlobalDeclarations.paramValGradelineEnum)
    Friend Property GradelineGroups As New Generic.List(Of Integer)

    ''' <summary>
    ''' Keys are series row numbers of animated-outfile rows, registered on the first plot; later
    ''' LoadChart calls refill only these rows.
    ''' </summary>
    Friend Property AnimationPlots As New Hashtable

    ''' <summary>
    ''' Running extremes per axis fed by CheckMaxorMin; PlotProfile resets them to the opposite
    ''' limits before a full rebuild so the first value sets each one.
    ''' </summary>
    Friend Property MinY1 As Single
    Friend Property MinY2 As Single
    Friend Property MaxY1 As Single
    Friend Property MaxY2 As Single

    ''' <summary>
    ''' Widens the running range of one axis: Y equal to 1 means the primary axis and any other
    ''' value the second. With MaxY1 at 10, a value of 12 with isMax True sets MaxY1 to 12, while 8
    ''' leaves it alone.
    ''' </summary>
    Friend Sub CheckMaxorMin(ByVal value As Single, ByVal Y As Integer, ByVal isMax As Boolean)
        If isMax Then
            If Y = 1 Then
                If value > MaxY1 Then
                    MaxY1 = value
                End If
            Else
                If value > MaxY2 Then
                    MaxY2 = value
                End If
            End If
        Else
            If Y = 1 Then
                If value < MinY1 Then
                    MinY1 = value
                End If
            Else
                If value < MinY2 Then
                    MinY2 = value
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one data row per combination of axis, group and plot type (axis first, then group,
    ''' then type) and loads the rows into the chart. On the first plot every row gets X positions
    ''' and values and the series are created; on later calls only animated rows are recomputed.
    ''' DesignAlerts, when given, receives alert names in slots 0 and 1 for the primary axis and 2
    ''' and 3 for the second. Time and localTimeStep select the output-file step.
    ''' </summary>
    Friend Sub PlotProfile(Optional ByRef Time As Single = 0, Optional ByRef localTimeStep As Integer = -1, Optional ByRef FirstPlot As Boolean = False,
                           Optional ByRef DesignAlerts As String() = Nothing, Optional ByVal ScenarioIndex As Integer = 0,
                           Optional ByVal IsMultiScenario As Boolean = False)

        Dim PipeTag As Integer
        Dim Pipeindex As Integer
        Dim ObjIndex As Integer
        Dim TransIndex As Integer
        Dim StartY As Single
        Dim MaxMin As Single
        Dim MasterClock As Single
        Dim JctIndex As Integer
        Dim JctTag As Integer
        Dim MaxStaticAvail As Boolean = False
        Dim II, Jj As Integer
        Dim i As Integer
        Dim j As Integer
        Dim PipeNum As Integer
        Dim YAxisIndex As Integer
        Dim TempX(,) As Single
        Dim TempY(,) As Single
        Dim TempYMin(,) As Single
        Dim RtnAxialPoints1 As List(Of Dictionary(Of Single, Single))
        Dim RtnAxialPoints2 As List(Of Dictionary(Of Single, Single))
        Dim JctLabels As New Hashtable
        Dim PointerVal As Integer
        Dim TempSeg As Integer
        Dim TempSegment As Integer
        Dim NumAxPts As Integer
        Dim pipelen As Single
        Dim PAmbient As Single
        Dim TimeStepNum As Integer
        Dim FlowPathIndex As Integer
        Dim ExtraPoints As New Hashtable

        'determine if XTS.
        Dim XTS As Boolean = False
        ' XTS mode is on only when the feature is enabled and the analysis type is the XTS
        ' transient type.
        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            XTS = True
        End If

        Dim NumPlotsPerProfile As Integer
        If OutputParameterY2 = -1 Then
            NumPlotsPerProfile = 1
        Else
            NumPlotsPerProfile = 2
        End If
        MasterClock = DateAndTime.Timer

        ' The step number is chosen only when an animated-outfile plot is present, otherwise it
        ' stays 0; a negative localTimeStep makes the step come from the stored step nearest to
        ' Time.
        If ProfilePlots.Contains(paramValEnum.paramValAnimateOutfile) Then
            TimeStepNum = localTimeStep
            'check for interpolated timeStep
            If TimeStepNum < 0 Then
                TimeStepNum = TransOutFile.GetNearestTimeStepInFile(Time)
            End If
        End If
        ' In XTS mode the column count is taken at the chosen step on each call, because the file
        ' gives axial point counts per time step.
        If XTS Then
            NumProfilePoints = GetMaxPointsInAnyProfileFlowPath(TimeStepNum)
            FORMGraph.GraphGrTransObj.NumProfilePoints = NumProfilePoints
        End If
        ' Arrays are rebuilt on the first plot, for each multi-scenario plot and in XTS mode;
        ' other calls reuse the X values from the last rebuild. Every point starts with X of -1 so
        ' LoadChart skips columns a shorter path never fills.
        If (FirstPlot Or IsMultiScenario) Or XTS Then

            'reset min and max values
            MinY1 = Single.MaxValue
            MinY2 = Single.MaxValue
            MaxY1 = Single.MinValue
            MaxY2 = Single.MinValue
            ' Rows are sized as NumProfilePlots * group count * plots per profile, with row and
            ' column 0 extra. For example 3 plots, 2 groups and a second axis give rows 1 to 12,
            ' and rows 7 to 12 belong to the second axis.
            ReDim YData(NumProfilePlots * ProfileGroups.Count * NumPlotsPerProfile, NumProfilePoints)
            ReDim XData(NumProfilePlots * ProfileGroups.Count * NumPlotsPerProfile, NumProfilePoints)

            For j = 1 To NumProfilePlots * ProfileGroups.Count * NumPlotsPerProfile
                For i = 1 To NumProfilePoints
                    XData(j, i) = -1
                Next i
                ' Second-axis rows get -1 in column 0 so LoadChart moves them onto the Y2 axis;
                ' when both parameters are among overall convection coefficient, stagnation
                ' density and stagnation temperature the marker is not set and those rows stay on
                ' the primary axis.
                If NumPlotsPerProfile = 2 Then
                    If j > NumProfilePlots * ProfileGroups.Count Then
                        If (OutputParameter = GraphProfileEnum.GraphProfileConvectionCoefficientOverall Or
                            OutputParameter = GraphProfileEnum.GraphProfileDensityStagnation Or
                            OutputParameter = GraphProfileEnum.GraphProfileTemperatureStagnation) And
                            (OutputParameterY2 = GraphProfileEnum.GraphProfileConvectionCoefficientOverall Or
                        OutputParameterY2 = GraphProfileEnum.GraphProfileDensityStagnation Or
                       OutputParameterY2 = GraphProfileEnum.GraphProfileTemperatureStagnation) Then

                        Else
                            XData(j, 0) = -1
                        End If
                    End If
                End If
            Next
        End If

        ' Labels are regenerated on every first plot, so old ones are dropped here.
        If FirstPlot Then
            FRMGraph.JunctionLabels.Clear()
        End If

        ' FlowPathIndex counts series rows, not flow paths, and advances once per axis, group and
        ' plot type even when a row is not recomputed, so each row keeps the same number across
        ' calls and matches the keys stored in AnimationPlots.
        FlowPathIndex = 1
        For YAxisIndex = 1 To NumPlotsPerProfile
            Dim OutputParam As GlobalDeclarations.GraphProfileEnum
            Dim TempFactorX As Single
            Dim TempFactorY As Single
            Dim TempOutputParameterOffSetY As Single
            Dim TempYUnits As String

            ' Pick the conversion and units of the axis being filled.
            If YAxisIndex = 1 Then
                OutputParam = OutputParameter
                TempFactorX = FactorX
                TempFactorY = FactorY
                TempOutputParameterOffSetY = Me.OffSetY
                TempYUnits = YUnits
            Else
                OutputParam = OutputParameterY2
                TempFactorX = Me.mvarFactorXY2
                TempFactorY = Me.mvarFactorYY2
                TempOutputParameterOffSetY = Me.mvarOffSetYY2
                TempYUnits = Me.YUnitsY2
            End If

            'go through plot groups
            For II = 0 To ProfileGroups.Count - 1

                For Jj = 1 To ProfilePlots.Count - 1

                    ObjIndex = ProfileGroups(II)

                    ' Envelope curves for the absolute max and min types are built once, on the
                    ' first plot, from values taken over all time steps.
                    If FirstPlot Then
                        'set the plot type
                        Select Case ProfilePlots.Item(Jj)
                            Case paramValEnum.paramValAbsoluteMax, paramValEnum.paramValAbsoluteMin, paramValEnum.paramValMaxMin

                                'get max number of segment points for plot
                                GetMaxMinAxPointValues(OutputParam, ObjIndex, RtnAxialPoints1, RtnAxialPoints2)
                                ' The envelope arrays are sized to the total number of axial
                                ' points over all pipes of the path.
                                Dim maxNumAxPointsInPlot As Integer = 0
                                For Each pointValCol As Dictionary(Of Single, Single) In RtnAxialPoints1
                                    maxNumAxPointsInPlot += pointValCol.Count
                                Next

                                ' ReDim Preserve can only change the last dimension, so the first
                                ' must stay NumPlotsPerProfile across groups and types.
                                ReDim Preserve TempX(NumPlotsPerProfile, maxNumAxPointsInPlot)
                                ReDim Preserve TempY(NumPlotsPerProfile, maxNumAxPointsInPlot)
                                ReDim Preserve TempYMin(NumPlotsPerProfile, maxNumAxPointsInPlot)

                                Dim tempXsinglevar1 As Single = 0
                                Dim totaldistImperial1 As Single = 0
                                Dim ptIndex As Integer = 0 'index into temparrays which uses total number axpoints in plot
                                ' Distances restart at each pipe, so before each pipe the running
                                ' total gains the last distance of the previous pipe. With pipe
                                ' keys 0, 50, 100 and then 0, 80 and factor 1, X becomes 0, 50,
                                ' 100, 100, 180.
                                For Each pointSingleFamily As Dictionary(Of Single, Single) In RtnAxialPoints1
                                    totaldistImperial1 += TempFactorX * tempXsinglevar1

                                    tempXsinglevar1 = 0
                                    For Each keyVal As Single In pointSingleFamily.Keys
                                        'increment to next axialpointindex
                                        ptIndex += 1
                                        'then set new val
                                        tempXsinglevar1 = keyVal
                                        TempX(YAxisIndex, ptIndex) = totaldistImperial1 + TempFactorX * tempXsinglevar1
                                        'need to convert the array to the user units
                                        TempY(YAxisIndex, ptIndex) = TempOutputParameterOffSetY + TempFactorY * pointSingleFamily.Item(keyVal)
                                        CheckMaxorMin(TempY(YAxisIndex, ptIndex), YAxisIndex, True)
                                    Next
                                Next

                                ' The min pass reuses the X values of the max pass, which works
                                ' because GetMaxMinAxPointValues fills both dictionaries with the
                                ' same keys in the same order.
                                ptIndex = 0 'index into temparrays which uses total number axpoints in plot
                                For Each pointSingleFamily As Dictionary(Of Single, Single) In RtnAxialPoints2
                                    For Each keyVal As Single In pointSingleFamily.Keys
                                        'increment to next axialpointindex
                                        ptIndex += 1
                                        'need to convert the array to the user units
                                        TempYMin(YAxisIndex, ptIndex) = TempOutputParameterOffSetY + TempFactorY * pointSingleFamily.Item(keyVal)
                                        CheckMaxorMin(TempYMin(YAxisIndex, ptIndex), YAxisIndex, False)
                                    Next
                                Next
                                ' Tells the end of PlotProfile to load the envelope rows as extra
                                ' series.
                                MaxStaticAvail = True

                        End Select
                    End If

                    ' Rows are recomputed on the first plot for every type and afterwards only for
                    ' the two animated types.
                    If FirstPlot Or ProfilePlots.Item(Jj) = paramValEnum.paramValAnimateOutfile Or ProfilePlots.Item(Jj) = paramValEnum.paramValAnimateSolver Then

                        If FirstPlot Or IsMultiScenario Or XTS Then
                            ' StartY is the path's start offset from SetupProfileOffsets, in
                            ' display X units, and then moves along the path pipe by pipe.
                            StartY = TempFactorX * Me(ObjIndex).FlowPathLengthFeetOffSet
                        End If

                        ' PointerVal numbers columns across all pipes of the path, so a path's
                        ' points sit one after another in its row.
                        PointerVal = 0
                        For PipeNum = 1 To Me(ObjIndex).NumPipes
                            'initialize pipe index
                            Pipeindex = Me(ObjIndex).Pipeindex(PipeNum)
                            JctIndex = Me(ObjIndex).JctIndex(PipeNum)
                            PipeTag = Me(ObjIndex)(PipeNum)
                            JctTag = Me(ObjIndex).JctTag(PipeNum)
                            ' A TempSeg of 1 makes the loop read the pipe's axial points in stored
                            ' order; any other value reads them in reverse, and the X step below
                            ' handles 1 and 2.
                            TempSeg = FindPipeEndpoint(Pipeindex, JctIndex)
                            TransIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeTag, 0)
                            ' Pipe length in display units is refreshed only when X values are
                            ' rebuilt, and StartY advances by it after each pipe.
                            If FirstPlot Or IsMultiScenario Or XTS Then
                                'get for transient
                                pipelen = TempFactorX * TransOutFile.GetPipeInputValue(TransIndex, TransientOutputFile.PipeInputDataEnum.pipeinputLenTotFeet, 0)

                            End If

                            ' NumAxPts becomes the last axial point index; with 5 points j runs 0
                            ' to 4, and a reversed pipe reads points 4, 3, 2, 1, 0.
                            NumAxPts = TransOutFile.GetNumAxPointsForPipe(TransIndex, 0, TimeStepNum)
                            NumAxPts = -1 + NumAxPts
                            For j = 0 To NumAxPts
                                PointerVal = PointerVal + 1

                                If TempSeg = 1 Then
                                    TempSegment = j
                                Else
                                    TempSegment = NumAxPts - j
                                End If

                                Select Case ProfilePlots.Item(Jj)
                                    ' Outside steady analyses the jump skips the rest of this
                                    ' pipe's points, so their X and Y entries in this row are not
                                    ' filled.
                                    Case paramValEnum.paramValMaxMin
                                        If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                            MaxMin = 0
                                        Else
                                            GoTo CONTINUE_TIME_STEP
                                        End If

                                        ' Paired max/min types alternate by position, e.g. Jj 1
                                        ' draws max and Jj 2 draws min.
                                        If IsEvenNumber(Jj) Then
                                            'put min curve on even graph index
                                            MaxMin = TempOutputParameterOffSetY + TempFactorY * GetMaxMinValue(Pipeindex, TempSegment, OutputParam, MaxMinEnum.MinFlag)

                                            CheckMaxorMin(MaxMin, YAxisIndex, False)
                                        Else
                                            'put max curve on odd graph index
                                            MaxMin = TempOutputParameterOffSetY + TempFactorY * GetMaxMinValue(Pipeindex, TempSegment, OutputParam, MaxMinEnum.MaxFlag)

                                            CheckMaxorMin(MaxMin, YAxisIndex, True)
                                        End If
                                    Case paramValEnum.paramValMax
                                        If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                            MaxMin = 0
                                        Else
                                            GoTo CONTINUE_TIME_STEP
                                        End If
                                        If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                            MaxMin = 0
                                        Else
                                            MaxMin = TempOutputParameterOffSetY + TempFactorY * GetMaxMinValue(Pipeindex, TempSegment, OutputParam, MaxMinEnum.MaxFlag)
                                        End If
                                        CheckMaxorMin(MaxMin, YAxisIndex, True)

                                    Case paramValEnum.paramValMin
                                        If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                            MaxMin = 0
                                        Else
                                            GoTo CONTINUE_TIME_STEP
                                        End If
                                        If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                            MaxMin = 0
                                        Else
                                            MaxMin = TempOutputParameterOffSetY + TempFactorY * GetMaxMinValue(Pipeindex, TempSegment, OutputParam, MaxMinEnum.MinFlag)
                                        End If

                                        CheckMaxorMin(MaxMin, YAxisIndex, False)

                                    ' Animated rows are recorded on the first plot so later calls
                                    ' know which rows to refresh.
                                    Case paramValEnum.paramValAnimateOutfile
                                        If FirstPlot Then
                                            If Not AnimationPlots.ContainsKey(FlowPathIndex) Then
                                                AnimationPlots.Add(FlowPathIndex, FlowPathIndex)
                                            End If
                                        End If
                                        MaxMin = TempOutputParameterOffSetY + TempFactorY * GetSingleValue(ProfilePlots.Item(Jj), PipeTag, TempSegment,
                                                                                            OutputParam, TimeStepNum, IsMultiScenario)

                                    ' Steady-state curves read the parameter at TimeStepNum, which
                                    ' is 0 unless an animated-outfile plot chose a step.
                                    Case paramValEnum.paramValSteadyState
                                        MaxMin = TempOutputParameterOffSetY + TempFactorY * TransOutFile.GetAxialPointParameter(OutputParam, TransIndex, TempSegment,
                                                                                                                 0, TimeStepNum, "None", True)
                                    ' Design limit rows: the lookup reports whether a limit
                                    ' exists, and the code then treats MaxMin as the limit in base
                                    ' units and the string as its alert name. A max lookup fills
                                    ' sourceAlert and a min lookup fills targetAlert, so each
                                    ' point sets at most one DesignAlerts slot. Without a limit
                                    ' the point gets Single.MinValue.
                                    Case paramValEnum.paramValDesignAlertMax, paramValEnum.paramValDesignAlertMin
                                        Dim sourceAlert As String = ""
                                        Dim targetAlert As String = ""

                                        Dim ExistsFlag As Boolean
                                        If ProfilePlots.Item(Jj) = paramValEnum.paramValDesignAlertMax Then

                                            ExistsFlag = PipeObj(Pipeindex).DesignAlertExists_FathomArrow(OutputParam, MaxMinEnum.MaxFlag, MaxMin, sourceAlert)

                                        Else

                                            ExistsFlag = PipeObj(Pipeindex).DesignAlertExists_FathomArrow(OutputParam, MaxMinEnum.MinFlag, MaxMin, targetAlert)
                                        End If

                                        If DesignAlerts Is Nothing Or Not ExistsFlag Then
                                            'do nothing
                                        Else
                                            If sourceAlert = "" Then
                                                'do nothing
                                            Else
                                                If YAxisIndex = 1 Then
                                                    DesignAlerts(0) = sourceAlert
                                                Else
                                                    DesignAlerts(2) = sourceAlert
                                                End If
                                            End If
                                            If targetAlert = "" Then
                                                'do nothing
                                            Else
                                                If YAxisIndex = 1 Then
                                                    DesignAlerts(1) = targetAlert
                                                Else
                                                    DesignAlerts(3) = targetAlert
                                                End If
                                            End If
                                        End If

                                        If Not ExistsFlag Then
                                            MaxMin = Single.MinValue
                                        Else
                                            MaxMin = TempOutputParameterOffSetY + TempFactorY * MaxMin
                                        End If

                                End Select


                                ' X values are rebuilt only when the arrays were; pipe end points
                                ' are pinned to StartY and StartY + pipelen so neighbouring pipes
                                ' meet exactly, and interior points use the axial position read
                                ' with parameter -1.
                                If FirstPlot Or IsMultiScenario Or XTS Then
                                    If TempSeg = 1 Then
                                        If TempSegment = 0 Then
                                            'plot for segment value of 1
                                            XData(FlowPathIndex, PointerVal) = StartY
                                        ElseIf TempSegment = NumAxPts Then
                                            XData(FlowPathIndex, PointerVal) = StartY + pipelen

                                        Else
                                            XData(FlowPathIndex, PointerVal) =
                                                StartY + TempFactorX * TransOutFile.GetAxialPointParameter(-1, TransIndex, TempSegment,
                                                                                                           0, TimeStepNum, "None", True)
                                        End If
                                        'make the x values monotonic
                                        If PointerVal > 1 Then
                                            If XData(FlowPathIndex, PointerVal) < XData(FlowPathIndex, PointerVal - 1) Then
                                                XData(FlowPathIndex, PointerVal) = XData(FlowPathIndex, PointerVal - 1)
                                            End If
                                        End If
                                    ElseIf TempSeg = 2 Then
                                        ' Reversed pipes measure from the far end: with length 100
                                        ' and an axial position of 30, X is StartY + 70.
                                        If TempSegment = 0 Then
                                            XData(FlowPathIndex, PointerVal) = StartY + pipelen
                                        ElseIf TempSegment = NumAxPts Then
                                            XData(FlowPathIndex, PointerVal) = StartY

                                        Else
                                            XData(FlowPathIndex, PointerVal) = StartY + pipelen -
                                            TempFactorX * TransOutFile.GetAxialPointParameter(-1, TransIndex, TempSegment,
                                                                                              0, TimeStepNum, "None", True)
                                        End If
                                    End If
                                End If

                                ' For gauge units SetupGraph left the factor at 1, so MaxMin is
                                ' still psia and is converted here with the ambient pressure at
                                ' this time, either fixed or time-varying, read from the output
                                ' file in multi-scenario plots. The temperature cases need no step
                                ' beyond the factor and offset already applied.
                                Select Case OutputParam
                                    Case GraphProfileEnum.GraphProfilePressureStagnation, GraphProfileEnum.GraphProfilePressureStatic
                                        If Not IsPressAbsolute(TempYUnits) Then
                                            If ComponentData.SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure Then
                                                If IsMultiScenario Then
                                                    PAmbient = TransOutFile.GetPAmbientTransValue(0)
                                                Else
                                                    PAmbient = ComponentData.SystemData.PAmbientPSIA
                                                End If

                                            Else
                                                'PAmbient is time varying
                                                If IsMultiScenario Then
                                                    PAmbient = TransOutFile.GetPAmbientTransValue(Time)
                                                Else
                                                    PAmbient = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, Time, 0)
                                                End If
                                            End If

                                            'convert to psig
                                            MaxMin = ConvertPressure(MaxMin, "psia", TempYUnits, PAmbient)
                                        End If
                                    Case GraphProfileEnum.GraphProfileTemperatureStagnation

                                    Case GraphProfileEnum.GraphProfileTemperatureStatic

                                    Case GraphProfileEnum.GraphProfileTemperatureWall

                                    Case GraphProfileEnum.GraphProfileTemperatureOuterSurf

                                    Case GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureSaturation

                                    Case GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureSuperheat

                                End Select

                                ' Store the converted value at this row and column.
                                YData(FlowPathIndex, PointerVal) = MaxMin
                            Next

' Reached after each pipe, including through the jump from the max/min cases.
CONTINUE_TIME_STEP:
                            If FirstPlot Or IsMultiScenario Or XTS Then
                                StartY = StartY + pipelen
                            End If

                            ' Labels are keyed by junction index so each junction appears once.
                            ' While the table is empty the start junction of the current path is
                            ' added with 1, and each pipe's downstream junction with PointerVal,
                            ' the pipe's last column; the loop after the plot loops reads XValue
                            ' as a column number and XSeriesIndex + 1 as the row.
                            If FirstPlot Then
                                If JctLabels.Count = 0 Then
                                    Dim prt As New JunctionLabelData(CStr(Me(ObjIndex).JctIndex(1)), 1, 0, FlowPathIndex - 1)
                                    If JctLabels.ContainsKey(prt.JctIndex) Then

                                    Else
                                        JctLabels.Add(prt.JctIndex, prt)
                                    End If

                                End If
                                Dim objLabel As New JunctionLabelData(CStr(Me(ObjIndex).JctIndex(PipeNum + 1)), PointerVal, PointerVal - 1, FlowPathIndex - 1)
                                If JctLabels.ContainsKey(objLabel.JctIndex) Then

                                Else
                                    JctLabels.Add(objLabel.JctIndex, objLabel)
                                End If

                            End If

                        Next
                    End If
                    FlowPathIndex = FlowPathIndex + 1
                Next
            Next
        Next
        ' Turns each label's column number into the X distance stored at that row and column.
        If FirstPlot Then
            For Each prt As JunctionLabelData In JctLabels.Values
                prt.XValue = XData(prt.XSeriesIndex + 1, CInt(prt.XValue))
                FRMGraph.JunctionLabels.Add(prt)
            Next
        End If

        TimeBuildingArray = TimeBuildingArray + DateAndTime.Timer - MasterClock
        ' ExtraPoints stays empty here, so no extra points are added.
        LoadChart(XData, YData, FirstPlot, ExtraPoints, ScenarioIndex)

        ' FixedTempSeg is the first row marked for the second axis, or -1 when none is, and
        ' decides below whether one or two envelope series are repositioned.
        Dim FixedTempSeg As Integer = -1
        For i = 1 To XData.GetUpperBound(0)
            If XData(i, 0) = -1 Then
                If FixedTempSeg = -1 Then
                    FixedTempSeg = i
                End If
            End If

        Next
        ' Envelope rows are loaded as extra series, one per row of TempX, with ScenarioIndex -1 so
        ' LoadChart does not clear the chart, and each is then moved into the place of the
        ' matching Max or Min row, replacing it.
        If MaxStaticAvail Then
            Dim Index2 As Integer
            For Index2 = 1 To ProfilePlots.Count - 1
                If ProfilePlots.Item(Index2) = paramValEnum.paramValMax Then
                    LoadChart(TempX, TempY, FirstPlot, Nothing, -1)

                    'In the loadchart above a new series is added o4r the max curve is added
                    'So move it so it is not last with the displayed max/min
                    If True Then
                        Dim tmpSeries As Series

                        ' With one group, n plot types and two axes there are 2n series plus 2
                        ' envelope series. The last is inserted at index n + Index2 - 1, the
                        ' second-axis row, and the series pushed after it is removed; the next is
                        ' inserted at Index2 - 1, the primary row, and its old series removed,
                        ' leaving 2n series. With n = 3 and Index2 = 1 they land at indexes 3 and
                        ' 0.
                        If FixedTempSeg > 0 Then
                            'For normal segments, new series is added for min and max paths in profile so move 2 of the series up
                            tmpSeries = FORMGraph.GRA_Data.Series(FORMGraph.GRA_Data.Series.Count - 1)
                            FORMGraph.GRA_Data.Series.Remove(tmpSeries)
                            FORMGraph.GRA_Data.Series.Insert(FORMGraph.GRA_Data.Series.Count - ProfilePlots.Count + Index2 - 1, tmpSeries)
                            FORMGraph.GRA_Data.Series.RemoveAt(FORMGraph.GRA_Data.Series.Count - ProfilePlots.Count + Index2 - 1)

                            tmpSeries = FORMGraph.GRA_Data.Series(FORMGraph.GRA_Data.Series.Count - 1)
                            FORMGraph.GRA_Data.Series.Remove(tmpSeries)
                            FORMGraph.GRA_Data.Series.Insert(FORMGraph.GRA_Data.Series.Count - (ProfilePlots.Count - 1) * 2 + Index2 - 1, tmpSeries)
                            FORMGraph.GRA_Data.Series.RemoveAt(FORMGraph.GRA_Data.Series.Count - (ProfilePlots.Count - 1) * 2 + Index2 - 1)

                        Else
                            'For fixed segments, only one new series is added so move it just once, actually no need to
                            tmpSeries = FORMGraph.GRA_Data.Series(FORMGraph.GRA_Data.Series.Count - 1)
                            ' With n rows plus one envelope series, removing it leaves n;
                            ' inserting at Index2 - 1 and removing the next index puts it in place
                            ' of the row at Index2 - 1.
                            FORMGraph.GRA_Data.Series.Remove(tmpSeries)
                            FORMGraph.GRA_Data.Series.Insert(FORMGraph.GRA_Data.Series.Count - ProfilePlots.Count + Index2, tmpSeries)
                            FORMGraph.GRA_Data.Series.RemoveAt(FORMGraph.GRA_Data.Series.Count - ProfilePlots.Count + Index2)

                        End If

                    End If
                    Exit For
                End If
            Next
            ' The Min envelope follows the same steps with TempYMin.
            For Index2 = 1 To ProfilePlots.Count - 1
                If ProfilePlots.Item(Index2) = paramValEnum.paramValMin Then
                    LoadChart(TempX, TempYMin, FirstPlot, Nothing, -1)

                    'In the loadchart above a new series is added o4r the max curve is added
                    'So move it so it is not last with the displayed max/min
                    If True Then
                        Dim tmpSeries As Series
                        If FixedTempSeg > 0 Then
                            'For normal segments, new series is added for min and max paths in profile so move 2 of the series up
                            tmpSeries = FORMGraph.GRA_Data.Series(FORMGraph.GRA_Data.Series.Count - 1)
                            FORMGraph.GRA_Data.Series.Remove(tmpSeries)
                            FORMGraph.GRA_Data.Series.Insert(FORMGraph.GRA_Data.Series.Count - ProfilePlots.Count + Index2 - 1, tmpSeries)
                            FORMGraph.GRA_Data.Series.RemoveAt(FORMGraph.GRA_Data.Series.Count - ProfilePlots.Count + Index2 - 1)

                            tmpSeries = FORMGraph.GRA_Data.Series(FORMGraph.GRA_Data.Series.Count - 1)
                            FORMGraph.GRA_Data.Series.Remove(tmpSeries)
                            FORMGraph.GRA_Data.Series.Insert(FORMGraph.GRA_Data.Series.Count - (ProfilePlots.Count - 1) * 2 + Index2 - 1, tmpSeries)
                            FORMGraph.GRA_Data.Series.RemoveAt(FORMGraph.GRA_Data.Series.Count - (ProfilePlots.Count - 1) * 2 + Index2 - 1)

                        Else
                            'For fixed segments, only one new series is added so move it just once, actually no need to
                            tmpSeries = FORMGraph.GRA_Data.Series(FORMGraph.GRA_Data.Series.Count - 1)
                            FORMGraph.GRA_Data.Series.Remove(tmpSeries)
                            FORMGraph.GRA_Data.Series.Insert(FORMGraph.GRA_Data.Series.Count - ProfilePlots.Count + Index2, tmpSeries)
                            FORMGraph.GRA_Data.Series.RemoveAt(FORMGraph.GRA_Data.Series.Count - ProfilePlots.Count + Index2)
                        End If

                    End If

                    Exit For
                End If
            Next

        End If

    End Sub

    Public Function GetSinglePipeValue(ByRef Param As transFilePipeEnum, ByRef Pipetag As Integer, ByRef nSec As Long, Optional ByRef Time As Single = 0, Optional ByRef localTimeStep As Long = -1,
        Optional ByRef Units As String = "None",
        Optional ByRef ReturnInBaseUnits As Boolean = False) As Single

    End Function
    Public Function GetMaxMinSummaryValue(ByRef Param As transFilePipeEnum, ByRef PipeTag As Integer, ByRef nSec As Long, ByRef MaxMin As MaxMinEnum,
                                          Optional ByRef Units As String = "None",
        Optional ByRef ReturnInBaseUnits As Boolean = False) As Single

    End Function

    ''' <summary>
    ''' Copies rows of x and y into chart series, skipping columns whose X is -1 and stepping by
    ''' SkipData. On the first plot it creates one series per row, clearing the chart only for
    ''' scenario 0 so other scenarios append; later it refills only rows listed in AnimationPlots,
    ''' locating their series by position. Extrapoints, keyed by Point(row, column), adds a second Y
    ''' at the same X. Rows marked with -1 in column 0 end up on the Y2 axis.
    ''' </summary>
    Public Sub LoadChart(ByVal x As Single(,), ByVal y As Single(,), ByVal FirstPlot As Boolean,
                  Optional ByVal Extrapoints As Hashtable = Nothing, Optional ByVal ScenarioIndex As Integer = 0)
        If SkipData = 0 Then
            SkipData = 1
        End If

        ' Suspending layout and wrapping the updates in BeginInit and EndInit keeps the chart from
        ' redrawing while points are added.
        FRMGraph.GRA_Data.SuspendLayout()
        FRMGraph.GRA_Data.RefreshDataOnRepaint = False

        'To initialize a graph
        FRMGraph.GRA_Data.CacheToMemory = True
        FRMGraph.GRA_Data.RuntimeHitTesting = False
        FRMGraph.GRA_Data.BeginInit()
        Dim FirstSeriesToMovetoY2 As Integer = -1
        If FirstPlot Then

            If ScenarioIndex = 0 Then
                FRMGraph.GRA_Data.Series.Clear()
            End If

            ' Each row becomes a series even when empty, so series order matches row order; a
            ' failure while adding points is logged and the partial series is still added.
            For i = 1 To x.GetUpperBound(0)
                Dim iSeries As Series = FRMGraph.GraphSeriesSwiftNew()
                Try
                    For j = 1 To y.GetUpperBound(1) Step SkipData
                        If x(i, j) <> -1 Then
                            FRMGraph.GraphSeriesAddPoint(iSeries, x(i, j), y(i, j), True)
                            If Extrapoints Is Nothing Then

                            Else
                                If Extrapoints.ContainsKey(New Point(i, j)) Then
                                    FRMGraph.GraphSeriesAddPoint(iSeries, x(i, j), CSng(Extrapoints.Item(New Point(i, j))), True)
                                End If

                            End If

                        End If
                    Next j

                Catch ex As Exception
                    Call WriteLog(ex)

                End Try

                FRMGraph.GRA_Data.Series.Add(iSeries)

                ' Only the first marked row is kept; after EndInit it serves as a count of
                ' trailing series to move.
                If x(i, 0) = -1 Then
                    If FirstSeriesToMovetoY2 = -1 Then
                        FirstSeriesToMovetoY2 = i
                    End If
                End If
            Next i
        Else
            For i = 1 To x.GetUpperBound(0)

                'need to store the series incase we are compiling an aggregate graph
                'not all data set that will not be plotted can be loaded and displayed
                'if missing data items
                If AnimationPlots.ContainsKey(i) Then
                    Try
                        'get the correct series
                        Dim iSeries As Series
                        ' For scenario 0, row i is series i - 1. Otherwise each scenario owns
                        ' ProfilePlots.Count - 1 series, doubled with a second axis, so with 4
                        ' plot types, a second axis, ScenarioIndex 2 and row 5 the series index is
                        ' (3 * 2) * 2 + 4 = 16.
                        If ScenarioIndex = 0 Then
                            iSeries = FRMGraph.GRA_Data.Series.Item(i - 1)
                        Else
                            'use the base graph index
                            'then move forward by offset of scenarioindex * num series plotted for allflowpaths
                            'last is offset into set of flowpaths for active scenario
                            Dim pointer As Integer
                            pointer = ProfilePlots.Count - 1
                            Dim disk As Integer = CInt(Me.OutputParameterY2)
                            Dim temp As Integer = disk
                            If temp > 0 Then
                                pointer = pointer + pointer
                            End If
                            pointer = pointer * ScenarioIndex
                            pointer = pointer + i - 1
                            iSeries = FRMGraph.GRA_Data.Series.Item(pointer)
                        End If

                        Dim visible As Boolean = iSeries.Visible
                        iSeries.Visible = False

                        iSeries.Points.Clear()

                        For j = 1 To y.GetUpperBound(1) Step SkipData
                            If x(i, j) <> -1 Then
                                FRMGraph.GraphSeriesAddPoint(iSeries, x(i, j), y(i, j), True)
                                If Extrapoints Is Nothing Then

                                Else
                                    If Extrapoints.ContainsKey(New Point(i, j)) Then
                                        FRMGraph.GraphSeriesAddPoint(iSeries, x(i, j), CSng(Extrapoints.Item(New Point(i, j))), True)
                                    End If

                                End If

                            End If
                        Next j
                        iSeries.Visible = visible

                    Catch ex As Exception

                    End Try

                End If
            Next i
        End If

        FRMGraph.GRA_Data.ResumeLayout()
        FRMGraph.GRA_Data.EndInit()

        'move the second parameter series to the Y2 axis
        If FirstSeriesToMovetoY2 > -1 Then
            FORMGraph.GraphAxisY2AddSwift()
            For SeriesIndex As Integer = FORMGraph.GRA_Data.Series.Count - 1 To FORMGraph.GRA_Data.Series.Count - FirstSeriesToMovetoY2 + 1 Step -1
                CType(FORMGraph.GRA_Data.Series(SeriesIndex).View, SwiftPlotSeriesView).AxisY = FORMGraph.GraphAxisY2
            Next
        End If

    End Sub

    ''' <summary>
    ''' Loads every row of x and y as a new series, skipping columns whose X is -1, and adds them in
    ''' one AddRange call after optionally clearing the chart. The skipdata argument, not the
    ''' SkipData field, sets the column stride. A series is hidden when none of its kept points has
    ''' a non-NaN X or Y, and is still added so series order matches row order. Errors per row and
    ''' overall are logged.
    ''' </summary>
    Public Sub LoadChartGR(ByVal x As Single(,), ByVal y As Single(,), ByVal skipdata As Integer, ByVal ClearGraph As Boolean)

        Try
            Dim newSeriesList As New List(Of Series)
            'SeriesData This is a quick way to load data into graph.
            If ClearGraph Then
                FRMGraph.GRA_Data.Series.Clear()
            End If
            For i = 1 To x.GetUpperBound(0)
                Dim iSeries As Series = FRMGraph.GraphSeriesSwiftNew()


                Try
                    Dim CanShow As Boolean = False
                    For j = 1 To y.GetUpperBound(1) Step skipdata
                        'make sure the datapoint does not equal negative one
                        If x(i, j) <> -1 Then
                            'If series data bad(very few points, causes error!)
                            If Not x(i, j).Equals(Single.NaN) Then
                                CanShow = True
                            End If
                            If Not y(i, j).Equals(Single.NaN) Then
                                CanShow = True
                            End If

                            FRMGraph.GraphSeriesAddPoint(iSeries, x(i, j), y(i, j), True)
                        End If
                    Next j
                    If CanShow Then
                    Else
                        iSeries.Visible = False
                    End If
                Catch ex As Exception
                    Call WriteLog(ex)

                End Try

                newSeriesList.Add(iSeries)

            Next i


            FRMGraph.GRA_Data.Series.AddRange(newSeriesList.ToArray)

        Catch ex As Exception
            Call WriteLog(ex)

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Same loading and hiding rules as LoadChartGR without clearing the chart; afterwards, when
    ''' MovetoY2 is True, each new series gets the Y axis returned by FORMGraph.GraphAxisY2AddSwift,
    ''' called once per series.
    ''' </summary>
    Public Sub LoadChartGRY2(ByVal x As Single(,), ByVal y As Single(,), ByVal skipdata As Integer, Optional ByVal MovetoY2 As Boolean = True)
        Try
            Dim newSeriesList As New List(Of Series)
            'SeriesData This is a quick way to load data into graph.

            For i = 1 To x.GetUpperBound(0)
                Dim iSeries As Series = FRMGraph.GraphSeriesSwiftNew()
                Try
                    Dim CanShow As Boolean = False
                    For j = 1 To y.GetUpperBound(1) Step skipdata
                        'make sure the datapoint does not equal negative one
                        If x(i, j) <> -1 Then
                            'If series data bad(very few points, causes error!)
                            If Not x(i, j).Equals(Single.NaN) Then
                                CanShow = True
                            End If
                            If Not y(i, j).Equals(Single.NaN) Then
                                CanShow = True
                            End If

                            FRMGraph.GraphSeriesAddPoint(iSeries, x(i, j), y(i, j), True)
                        End If
                    Next j
                    If CanShow Then
                    Else
                        iSeries.Visible = False
                    End If

                Catch ex As Exception
                    Call WriteLog(ex)

                End Try

                newSeriesList.Add(iSeries)

            Next i
            FRMGraph.GRA_Data.Series.AddRange(newSeriesList.ToArray)
            If MovetoY2 Then

                For Each plotSeries As Series In newSeriesList
                    CType(plotSeries.View, SwiftPlotSeriesView).AxisY = FORMGraph.GraphAxisY2AddSwift()
                Next

            End If
        Catch ex As Exception
            Call WriteLog(ex)

        Finally

        End Try

    End Sub


    Private Function GetInternalParameter_DEAD(ByVal PipeIndex As Integer, ByVal n As Long, ByVal OutputParameter As GlobalDeclarations.GraphProfileEnum) As Single

    End Function

    ''' <summary>
    ''' Adds up the axial point counts of every pipe in each plotted profile path at TimeStep and
    ''' returns the largest sum, which PlotProfile uses as its column count. For example paths with
    ''' pipes of 5 and 7 points and a single pipe of 9 points give 12. Plots mapped to a negative
    ''' index are skipped, and no plots give 0.
    ''' </summary>
    Friend Function GetMaxPointsInAnyProfileFlowPath(ByVal TimeStep As Integer) As Integer
        Dim numAxPts As Integer = 0

        Dim tempPlot As Integer
        Dim ObjIndex As Integer
        Dim Pipeindex As Integer
        Dim tempPlotFlowPathIndex As Integer
        Dim tempPtsPerProfileFlowPath As Integer = 0
        For tempPlot = 1 To NumProfilePlots
            tempPtsPerProfileFlowPath = 0
            tempPlotFlowPathIndex = ProfileFlowPathIndexForPlot(tempPlot)
            If tempPlotFlowPathIndex < 0 Then
                Continue For
            End If
            With ProfileFlowPaths(tempPlotFlowPathIndex)
                For II As Integer = 1 To .NumPipes
                    Pipeindex = .Pipeindex(II)
                    ' The file index is looked up from the pipe's Number tag.
                    ObjIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeObj(Pipeindex).Number, 0)

                    tempPtsPerProfileFlowPath = tempPtsPerProfileFlowPath + TransOutFile.GetNumAxPointsForPipe(ObjIndex, 0, TimeStep)
                Next
            End With
            If tempPtsPerProfileFlowPath > numAxPts Then
                numAxPts = tempPtsPerProfileFlowPath
            End If
        Next
        Return numAxPts
    End Function
    Friend Function GetMaxPointsInAnyGradelineFlowPath() As Integer

        Dim numAxPts As Integer = 0
        Return numAxPts

    End Function

    ''' <summary>
    ''' Gives each plotted profile path a starting distance so paths sharing a common pipe line up
    ''' on the X axis; offsets start at -1, meaning unknown. Paths whose common pipe is the last
    ''' pipe of both are aligned at their ends, each getting the longest such length minus its own:
    ''' paths of 300 and 200 ft get offsets 0 and 100, so both end at 300. Paths sharing their first
    ''' pipe, or with no partner, start at 0.
    ''' </summary>
    Friend Sub SetupProfileOffsets()
        Dim FlowPathIndex As Integer
        Dim tempPlot As Integer
        Dim tempPlotFlowPathIndex As Integer


        'set up offsets for start of each plot
        For FlowPathIndex = 1 To NumProfilePlots
            tempPlotFlowPathIndex = ProfileFlowPathIndexForPlot(FlowPathIndex)
            If tempPlotFlowPathIndex < 0 Then

                Continue For
            End If

            ProfileFlowPaths(tempPlotFlowPathIndex).FlowPathLengthFeetOffSet = -1

        Next

        'count number with negative offset for both ends
        'then find identical flow path
        'assign maxlength corresponding to length
        Dim AflowPathIndex As Integer
        Dim BFlowPathIndex As Integer
        Dim MaxPathLength As Single

        ' Passes repeat while a pass still finds two unresolved paths with the same common pipe.
        Dim ThereAreUnknowns As Boolean = True
        While ThereAreUnknowns
            ThereAreUnknowns = False
            For AflowPathIndex = 1 To NumProfilePlots

                MaxPathLength = -1

                tempPlotFlowPathIndex = ProfileFlowPathIndexForPlot(AflowPathIndex)
                If tempPlotFlowPathIndex < 0 Then

                    Continue For
                End If

                With ProfileFlowPaths(tempPlotFlowPathIndex)

                    ' Only paths still unknown are resolved; the first inner loop finds the
                    ' longest length among end-aligned partners and the second gives the same
                    ' alignment to every unresolved partner.
                    If ProfileFlowPaths(tempPlotFlowPathIndex).FlowPathLengthFeetOffSet < 0 Then
                        'two unknown flowpaths
                        For BFlowPathIndex = 1 To NumProfilePlots
                            tempPlot = ProfileFlowPathIndexForPlot(BFlowPathIndex)
                            If tempPlot < 0 Then
                                Continue For
                            End If
                            If tempPlot <> tempPlotFlowPathIndex And ProfileFlowPaths(tempPlot).FlowPathLengthFeetOffSet < 0 Then
                                If .PipeIndexCommon = ProfileFlowPaths(tempPlot).PipeIndexCommon Then
                                    ThereAreUnknowns = True
                                    If .PipeIndexCommon = .PipeIndexFirst And ProfileFlowPaths(tempPlot).PipeIndexCommon = ProfileFlowPaths(tempPlot).PipeIndexFirst Then
                                    ElseIf .PipeIndexCommon = .PipeIndexLast And ProfileFlowPaths(tempPlot).PipeIndexCommon = ProfileFlowPaths(tempPlot).PipeIndexLast Then
                                        'this is where they should overlap
                                        If .PathLengthFeet > MaxPathLength Then
                                            MaxPathLength = .PathLengthFeet
                                        End If
                                        If ProfileFlowPaths(tempPlot).PathLengthFeet > MaxPathLength Then
                                            MaxPathLength = ProfileFlowPaths(tempPlot).PathLengthFeet
                                        End If
                                    Else
                                        'there is a problem here
                                    End If
                                End If
                            End If
                        Next
                        If MaxPathLength > 0 Then
                            .FlowPathLengthFeetOffSet = MaxPathLength - .PathLengthFeet
                        Else
                            .FlowPathLengthFeetOffSet = 0
                        End If
                        'set every other flowpath that connects to
                        For BFlowPathIndex = 1 To NumProfilePlots
                            tempPlot = ProfileFlowPathIndexForPlot(BFlowPathIndex)
                            If tempPlot < 0 Then
                                Continue For
                            End If
                            If tempPlot <> tempPlotFlowPathIndex And ProfileFlowPaths(tempPlot).FlowPathLengthFeetOffSet < 0 Then
                                If .PipeIndexCommon = ProfileFlowPaths(tempPlot).PipeIndexCommon Then
                                    If MaxPathLength > 0 Then
                                        ProfileFlowPaths(tempPlot).FlowPathLengthFeetOffSet = MaxPathLength - ProfileFlowPaths(tempPlot).PathLengthFeet
                                    Else
                                        ProfileFlowPaths(tempPlot).FlowPathLengthFeetOffSet = 0
                                    End If
                                End If
                            End If
                        Next

                    End If

                End With
            Next
        End While

        ' Any offset still negative is set to 0 so every plotted path starts at a real distance.
        For AflowPathIndex = 1 To NumProfilePlots
            tempPlotFlowPathIndex = ProfileFlowPathIndexForPlot(AflowPathIndex)
            If tempPlotFlowPathIndex < 0 Then

                Continue For
            End If

            If ProfileFlowPaths(tempPlotFlowPathIndex).FlowPathLengthFeetOffSet < 0 Then
                ProfileFlowPaths(tempPlotFlowPathIndex).FlowPathLengthFeetOffSet = 0
            End If
        Next

    End Sub


    ''' <summary>
    ''' Returns one base-unit value of OutputParameter at axial point PipeSeg of the pipe tagged
    ''' PipeTag at TimeStep. The inlet point (0) and the last point use the parameter's inlet or
    ''' outlet pipe output type, taken from the pipe output variables for a single-scenario
    ''' steady-state plot and from the output file otherwise; interior points read the axial point
    ''' value from the file. With 6 axial points, PipeSeg 5 is the outlet.
    ''' </summary>
    Private Function GetSingleValue(ByRef PlotType As paramValEnum, ByRef PipeTag As Integer, ByRef PipeSeg As Integer, ByRef OutputParameter As GlobalDeclarations.GraphProfileEnum, ByRef TimeStep As Integer, ByVal IsMultiScenario As Boolean) As Single
        Dim ObjIndex As Integer
        Dim Outputs() As Double
        Dim OutputType As Integer

        Dim PipeIndex As Integer = PipeIndexFromTag(PipeTag)
        Dim fromSolver As Boolean = False
        ObjIndex = GetTransFileIndexFromTag(0, TransObjTypeEnum.TransObjTypePipe, PipeTag, 0)
        If (PipeSeg = 0) Or fromSolver Then
            OutputType = Graphics.PipeProfileParameters(OutputParameter).InletPipeOutputType
            If PlotType = paramValEnum.paramValSteadyState And Not IsMultiScenario Then
                ' get single pipe output values for pipeindex
                ReDim Outputs(PipeIndex)
                GetPipeOutputVars(Outputs, OutputType, "", PipeIndex, False, False, TimeStep, False)

                GetSingleValue = Outputs(PipeIndex)
            Else

                Return TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ObjIndex, OutputType, 0, TimeStep, "None", True, 0)
            End If
            '
        ElseIf PipeSeg = TransOutFile.GetNumAxPointsForPipe(ObjIndex, 0, TimeStep) - 1 Then
            OutputType = Graphics.PipeProfileParameters(OutputParameter).OutletPipeOutputType
            If PlotType = paramValEnum.paramValSteadyState And Not IsMultiScenario Then
                ' get single pipe output values for pipeindex
                ReDim Outputs(PipeIndex)
                GetPipeOutputVars(Outputs, OutputType, "", PipeIndex, False, False, TimeStep, False)

                GetSingleValue = Outputs(PipeIndex)
            Else
                Return TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ObjIndex, OutputType, 0, TimeStep, "None", True, 0)
            End If

        Else

            Return TransOutFile.GetAxialPointParameter(OutputParameter, ObjIndex, PipeSeg, 0, TimeStep, "None", True)

        End If


    End Function

    Friend Sub SetupMaxMinScale(ByRef Graph1 As DevExpress.XtraCharts.ChartControl, ByRef PlotType As Integer)

    End Sub
    Friend Sub SetupMaxMinVals(ByRef PlotType As Integer)
    End Sub

    ''' <summary>
    ''' Returns the max or min over time of OutputParameter at one axial point, finding the file
    ''' index from the pipe's Number tag; without MaxMin it returns the min.
    ''' </summary>
    Private Function GetMaxMinValue(ByRef PipeIndex As Integer, ByRef PipeSeg As Integer, ByRef OutputParameter As GraphProfileEnum, Optional ByRef MaxMin As MaxMinEnum = MaxMinEnum.MinFlag) As Single

        Dim ObjIndex As Integer = GetTransFileIndexFromTag(0, TransObjTypeEnum.TransObjTypePipe, PipeObj(PipeIndex).Number, 0)
        Return TransOutFile.GetMaxMinAxialPointValue(ObjIndex, OutputParameter, PipeSeg, MaxMin, True, 0, -1, -1, -1, "None", True)

    End Function

    ''' <summary>
    ''' Positions per pipe come from the time step with the most axial points (the last such step on
    ''' a tie), and every step is sampled at those positions by interpolating between neighbouring
    ''' points, so steps with fewer points still contribute. Each result dictionary maps position to
    ''' value, so two equal positions in a pipe would make Add throw.
    ''' </summary>
    Private Sub GetMaxMinAxPointValues(ByVal LocalOutputParameter As GraphProfileEnum, ByVal ProfileIndex As Integer, ByRef AxPointsMax As List(Of Dictionary(Of Single, Single)), ByRef AxPointsMin As List(Of Dictionary(Of Single, Single)))
        'for each flow path return only local max and min at each axial point along the flowpath
        'foreach pipe in flowpath get the number of axial points and find the max number of axial points for all
        'timesteps in pipe, then collect the max and min over all timesteps at each of those axial points

        AxPointsMax = New List(Of Dictionary(Of Single, Single))
        AxPointsMin = New List(Of Dictionary(Of Single, Single))

        Dim PipeTag As Integer
        Dim ObjIndex As Integer
        Dim maxNumAxPts As Integer
        Dim maxNumAxPtsTimeStep As Integer
        Dim TimeStepAxPt As Integer
        Dim tempMaxMin As Single
        Dim tempStaticMin As Single
        Dim MinGradelineValue As Single
        Dim NullTime As Boolean

        For FlowPathIndex As Integer = 1 To Me(ProfileIndex).NumPipes
            PipeTag = Me(ProfileIndex)(FlowPathIndex)
            ObjIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeTag, 0)
            'Create array to store pipe segment data
            Dim PipeSegToTransOutAxialPts As New List(Of Integer)
            ' Point counts per step are kept so the window below knows where each step's points
            ' end.
            maxNumAxPts = 0
            For TimeStep As Integer = 0 To TransOutFile.GetNumberOfTimeSteps()
                TimeStepAxPt = TransOutFile.GetNumAxPointsForPipe(ObjIndex, 0, TimeStep)
                If TimeStepAxPt >= maxNumAxPts Then
                    maxNumAxPts = TimeStepAxPt
                    maxNumAxPtsTimeStep = TimeStep
                End If
                PipeSegToTransOutAxialPts.Add(TimeStepAxPt)
            Next

            Dim AxPointMaxTemp As New Dictionary(Of Single, Single)
            Dim axPointMinTemp As New Dictionary(Of Single, Single)
            Dim AxPointMaxVals As New List(Of List(Of Single))
            Dim axPointMinVals As New List(Of List(Of Single))
            Dim AxPointPartitionIndex As New List(Of Integer)

            'for each timestep store the values and distances of the first partition of axial points
            For TimeStep As Integer = 0 To TransOutFile.GetNumberOfTimeSteps()
                Dim MaxVals As New List(Of Single)
                MaxVals.Add(TransOutFile.GetAxialPointParameter(LocalOutputParameter, ObjIndex, 0, 0, TimeStep, "None", True))
                MaxVals.Add(TransOutFile.GetAxialPointParameter(LocalOutputParameter, ObjIndex, 1, 0, TimeStep, "None", True))
                AxPointMaxVals.Add(MaxVals)

                Dim MinVals As New List(Of Single)
                MinVals.Add(0)
                MinVals.Add(TransOutFile.GetAxialPointParameter(-1, ObjIndex, 1, 0, TimeStep, "None", True))
                axPointMinVals.Add(MinVals)
                'initial value for segment partition index is 1
                AxPointPartitionIndex.Add(1)
            Next

            ' Positions increase along the pipe, so each step's window only moves forward and
            ' never restarts from the inlet.
            For TransientAxPtIndex As Integer = 0 To maxNumAxPts - 1

                Dim tempXsinglevar As Single = TransOutFile.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_X, ObjIndex, TransientAxPtIndex, 0, maxNumAxPtsTimeStep, "None", True)

                tempMaxMin = Single.MinValue
                tempStaticMin = Single.MaxValue
                For TimeStep As Integer = 0 To TransOutFile.GetNumberOfTimeSteps()
                    NullTime = False
                    ' Advance the window until the position lies within it. At or before the lower
                    ' point the lower value is used, between the points Interpolate_Y is used, and
                    ' past a step's last point its last value is used; for a step with 4 points
                    ' the window advances until its upper index is 3.
                    Do
                        'Need to check which segments are partitions and which are not
                        If tempXsinglevar <= axPointMinVals.Item(TimeStep).Item(0) Then
                            MinGradelineValue = AxPointMaxVals.Item(TimeStep).Item(0)
                            NullTime = True
                        ElseIf tempXsinglevar = axPointMinVals.Item(TimeStep).Item(1) Then
                            MinGradelineValue = AxPointMaxVals.Item(TimeStep).Item(1)
                            NullTime = True
                        ElseIf tempXsinglevar < axPointMinVals.Item(TimeStep).Item(1) Then
                            MinGradelineValue = CommonNumbers.Interpolate_Y(tempXsinglevar, axPointMinVals.Item(TimeStep).Item(0), axPointMinVals.Item(TimeStep).Item(1), AxPointMaxVals.Item(TimeStep).Item(0), AxPointMaxVals.Item(TimeStep).Item(1))
                            NullTime = True
                        Else
                            If AxPointPartitionIndex.Item(TimeStep) < PipeSegToTransOutAxialPts.Item(TimeStep) - 1 Then
                                'check next partition
                                AxPointMaxVals.Item(TimeStep).Remove(AxPointMaxVals.Item(TimeStep).Item(0))
                                axPointMinVals.Item(TimeStep).Remove(axPointMinVals.Item(TimeStep).Item(0))
                                AxPointPartitionIndex.Item(TimeStep) += 1
                                AxPointMaxVals.Item(TimeStep).Add(TransOutFile.GetAxialPointParameter(LocalOutputParameter, ObjIndex, AxPointPartitionIndex.Item(TimeStep), 0, TimeStep, "None", True))
                                axPointMinVals.Item(TimeStep).Add(TransOutFile.GetAxialPointParameter(-1, ObjIndex, AxPointPartitionIndex.Item(TimeStep), 0, TimeStep, "None", True))
                                NullTime = False
                            Else
                                MinGradelineValue = AxPointMaxVals.Item(TimeStep).Item(1)
                                NullTime = True
                            End If

                        End If
                    Loop While Not NullTime

                    ' tempMaxMin and tempStaticMin collect the largest and smallest sampled value
                    ' across all steps at this position.
                    If MinGradelineValue > tempMaxMin Then
                        tempMaxMin = MinGradelineValue
                    End If
                    If MinGradelineValue < tempStaticMin Then
                        tempStaticMin = MinGradelineValue
                    End If
                Next

                'add the max and min to the profile at the local x val
                AxPointMaxTemp.Add(tempXsinglevar, tempMaxMin)
                axPointMinTemp.Add(tempXsinglevar, tempStaticMin)
            Next

            AxPointsMax.Add(AxPointMaxTemp)
            AxPointsMin.Add(axPointMinTemp)

        Next

    End Sub

    ''' <summary>
    ''' Timing settings of one transient run, stored per key in TransOutInfoTransientInfo.
    ''' </summary>
    Friend Structure TransientInfo
        Public TimeStepSeconds As Single
        Public NumberOfTimeSteps As Integer
        Public Frequency As Integer
        Public StartTimeSeconds As Single
        Public StopTimeSeconds As Single
        Public XTSFlag As GlobalDeclarations.analysisTypeEnum
    End Structure

End Class
