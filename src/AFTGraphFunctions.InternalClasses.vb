' Holds the data classes behind graph building: the standard instruction's pipe caption, flow path
' and time-range helpers, parameter and force settings, the pump-versus-system instruction with
' its per-pump curve choices, and the series and graph containers that hold plotted points. Much
' of the code reads shared model state through JctObj, PipeObj, JctIndexFromTag and
' PipeIndexFromTag, so its results depend on the model loaded when it is called. The
' pump-versus-system instruction keys its curve settings and the junction copies it makes by
' junction tag. AFTGraphData gathers AFTSeries objects and folds each series' own maximum or
' minimum into one axis value, with fallbacks.
Imports System.Data.SqlTypes
Imports CodeBase.GlobalDeclarations
Imports System.ServiceModel
Imports CodeBase.PipeCommon
Imports C1.Win.C1FlexGrid

Partial Module AFTGraphFunctions
#Region "Internal Classes"
    Partial Class AFTGraphInstruction_Standard
        Inherits AFTGraphInstruction

        ''' <summary>
        ''' Builds a caption suffix that names the pipes of each profile flow path. Each group gives
        ''' either a list of pipe numbers or a first-to-last range, and groups follow the
        ''' dictionary's enumeration order. It returns an empty string unless the graph is a profile
        ''' and GetAppNumber is neither 1 nor 6.
        ''' </summary>
        Friend Function ProfilePipeString() As String
            If GraphType = GraphTypeEnum.Profile And GetAppNumber() <> 1 And GetAppNumber() <> 6 Then
                ' The result starts with a separator so it can be appended straight after a title.
                ' For example, groups {4, 7} and {10, 11, 12} give ", Pipe 4, 7, Pipe 10 - 12".
                Dim ReturnStr As String = ", "
                Dim CurPathIndex As Integer = 0
                For Each GroupName As String In ProfilePlotFlowPathByGroupName.Keys
                    If CurPathIndex > 0 Then ReturnStr &= ", "
                    Dim NumPipes As Integer = ProfilePlotFlowPathByGroupName(GroupName).PipeIndices.Count
                    ' Paths with one or two pipes list every number. A group with no pipes adds
                    ' nothing but still gets its leading separator.
                    If NumPipes < 3 Then
                        Dim CurPipeCount As Integer = 0
                        For Each PipeIndex In ProfilePlotFlowPathByGroupName(GroupName).PipeIndices
                            ' The localized word for "Pipe" is written only before the first
                            ' number of the group; later numbers are joined with a comma.
                            ReturnStr &= If(CurPipeCount = 0, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & " ", ", ") & PipeObj(PipeIndex).Number
                            CurPipeCount += 1
                        Next
                    Else
                        ' With three or more pipes only the first and last entries of PipeIndices
                        ' are shown, so the range follows the path order, not numeric order.
                        Dim PipeTag0 As Integer = PipeObj(ProfilePlotFlowPathByGroupName(GroupName).PipeIndices(0)).Number
                        Dim PipeTagEnd As Integer = PipeObj(ProfilePlotFlowPathByGroupName(GroupName).PipeIndices(ProfilePlotFlowPathByGroupName(GroupName).PipeIndices.Count - 1)).Number
                        ReturnStr &= LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & " " & PipeTag0 & " - " & PipeTagEnd
                    End If
                    CurPathIndex += 1
                Next
                Return ReturnStr
            Else
                Return ""
            End If
        End Function


        ''' <summary>
        ''' Pairs a time step with its time in seconds for both ends of a range, along with a data
        ''' frequency. The parameterless form leaves both pairs at step 0 and 0 seconds, and the
        ''' frequency at 0.
        ''' </summary>
        Friend Class TimeRangeInfo
            Friend StartTimeSecondsByTimeStep As Generic.KeyValuePair(Of Integer, Single) = New Generic.KeyValuePair(Of Integer, Single)(0, 0F)
            Friend StopTimeSecondsByTimeStep As Generic.KeyValuePair(Of Integer, Single) = New Generic.KeyValuePair(Of Integer, Single)(0, 0F)
            Friend FileDataFrequency As Integer = 0
            Public Sub New()
                'Empty Declaration
            End Sub
            Public Sub New(StartTimeStep As Integer, StartTimeSeconds As String, StopTimeStep As Integer, StopTimeSeconds As String, FileDataFrequencyIn As Integer)
                ' CSng parses the seconds text with the current culture and throws
                ' InvalidCastException when the text is not numeric.
                StartTimeSecondsByTimeStep = New Generic.KeyValuePair(Of Integer, Single)(StartTimeStep, CSng(StartTimeSeconds))
                StopTimeSecondsByTimeStep = New Generic.KeyValuePair(Of Integer, Single)(StopTimeStep, CSng(StopTimeSeconds))
                FileDataFrequency = FileDataFrequencyIn
            End Sub
        End Class
        ''' <summary>
        ''' An ordered list of pipe and junction indices that make up one flow path, plus an
        ''' optional shared pipe tag and a length offset. Both of those default to -1.
        ''' </summary>
        Friend Class FlowPathSimple
            Friend PipeIndices As List(Of Integer)
            Friend JctIndices As List(Of Integer)
            Friend PipeTagCommon As Integer = -1
            Friend FlowPathLengthFeetOffSet As Single = -1
            Public Sub New()
                PipeIndices = New List(Of Integer)
                JctIndices = New List(Of Integer)
            End Sub
            ''' <summary>
            ''' Turns PipeTagCommon into a pipe index only when the tag is positive. The -1 default,
            ''' or any tag of zero or below, yields -1 without a lookup.
            ''' </summary>
            Friend ReadOnly Property PipeIndexCommon() As Integer
                Get
                    If PipeTagCommon > 0 Then
                        Return PipeIndexFromTag(PipeTagCommon)
                    Else
                        Return -1
                    End If
                End Get
            End Property
            ''' <summary>
            ''' Sums LengthTotalFeet over PipeIndices each time it is read, using the property name
            ''' as the running total. An empty path gives 0, and pipes listed twice are counted
            ''' twice.
            ''' </summary>
            Friend ReadOnly Property PathLengthFeet As Single
                Get
                    PathLengthFeet = 0
                    For Each PipeIndex In PipeIndices
                        PathLengthFeet += PipeObj(PipeIndex).LengthTotalFeet
                    Next
                End Get
            End Property
        End Class

        Friend Enum AnimationMode
            None
            Solver
            Output
        End Enum
    End Class

    ''' <summary>
    ''' Describes one plotted parameter: its name and ID, the unit text and unit family for each
    ''' axis, and four display flags. LinkedParameters holds further parameter descriptions attached
    ''' to this one.
    ''' </summary>
    <Serializable>
    Friend Class AFTGraphParameterInfo
        Friend ParameterName As String = ""
        Friend ParameterID As Integer = -1
        Friend XUnits As String = ""
        Friend XUnitFamily As Integer = -1
        Friend YUnits As String = ""
        Friend YUnitFamily As Integer = -1
        ''' <summary>
        ''' Has no initializer, so it starts at 0 in both constructors.
        ''' </summary>
        Friend FormatIndex As Integer
        Friend ShowDesignAlerts As Boolean = False
        Friend ShowMax As Boolean = True
        Friend ShowMin As Boolean = True
        Friend ShowSteadyState As Boolean = False

        Friend LinkedParameters As New Generic.List(Of AFTGraphParameterInfo)
        Public Sub New()
            'Empty Declaration
        End Sub
        Public Sub New(ParameterNameIn As String, ParameterIDIn As Integer, XUnitsIn As String, XUnitFamilyIn As Integer, YUnitsIn As String, YUnitFamilyIn As Integer)
            ParameterName = ParameterNameIn
            ParameterID = ParameterIDIn
            XUnits = XUnitsIn
            XUnitFamily = XUnitFamilyIn
            YUnits = YUnitsIn
            YUnitFamily = YUnitFamilyIn
        End Sub
        ''' <summary>
        ''' Sets all four display flags in one call, so a settings dialog can apply them together.
        ''' </summary>
        Friend Sub UpdateParameterSettings(NewShowDesignAlerts As Boolean, NewShowMax As Boolean, NewShowMin As Boolean, NewShowSteadyState As Boolean)
            ShowDesignAlerts = NewShowDesignAlerts
            ShowMax = NewShowMax
            ShowMin = NewShowMin
            ShowSteadyState = NewShowSteadyState
        End Sub
    End Class
    ''' <summary>
    ''' Settings for a force graph: the force set IDs to include, unit text for X, Y and the second
    ''' Y axis, and whether momentum and friction terms are included. Both terms are included by
    ''' default.
    ''' </summary>
    Friend Class AFTGraphForceInfo
        Friend ForceSetIDs As New Generic.List(Of Integer)
        Friend XUnits, YUnits, Y2Units As String
        Friend IncludeMomentum As Boolean = True
        Friend IncludeFriction As Boolean = True
        Public Sub New(XUnitsIn As String, YUnitsIn As String, Y2UnitsIn As String)
            XUnits = XUnitsIn
            YUnits = YUnitsIn
            Y2Units = Y2UnitsIn
        End Sub
    End Class

    ''' <summary>
    ''' Describes a pump-versus-system graph. Per-pump curve choices and the valves to ignore are
    ''' keyed by junction tag. It also holds the flow range, curve generation options and slurry
    ''' settings, plus working data that is not stored.
    ''' </summary>
    <Serializable>
    Friend Class AFTGraphInstruction_PumpvSystem
        Inherits AFTGraphInstruction

        Friend Enum PumpSystemCurveTypeEnum
            SinglePump
            Parallel
            Series
            InterstageBleed
        End Enum
        Friend PumpSysCurveType As PumpSystemCurveTypeEnum
        Friend PumpCurveSetByTag As Generic.Dictionary(Of Integer, PumpSystemCurveSeriesSet)

        Friend FlowType As FlowTypeEnum 'hold this object type constant to make unit property retrieval easier during deserialization
        Friend FlowUnits As String
        Friend PressureType As PressureTypeEnum 'Hold this variable constant so the units are easy to retirevfor 
        Friend PressureUnits As String

        Friend IgnoreControlValveByTag As Generic.Dictionary(Of Integer, Boolean)
        ''' <summary>
        ''' The tuple holds a Boolean and two Single values. It has no initializer, so it is Nothing
        ''' until assigned.
        ''' </summary>
        Friend FlowRange As Tuple(Of Boolean, Single, Single)

        Friend CurveGenerationType As PumpSystemCurveGenerationEnum
        Friend ShowEfficiencyCurves As Boolean
        Friend NumberOfPointsPerCurve As Integer
        Friend ShowIndividualPumpCurves As Boolean
        Friend ShowCompositeCurveCombinations As Boolean
        Friend Enum PumpSystemCurveGenerationEnum
            Enhanced
            Traditional
        End Enum

        'Properties not stored
        Friend PumpData() As GraphData_Form.JctInfo
        Friend PumpStationInfo As List(Of PumpStationClass)

        Friend CurveExplanation As New System.Text.StringBuilder

        Friend AORPORProc As New Graph.AORPORProcessor

        Friend SlurryInfo As SlurryInfo
        Friend SlurryFlowPath As AFTGraphFunctions.AFTGraphInstruction_Standard.FlowPathSimple
        Friend SlurryFlowParamName As String
        Friend SlurryPressureParamName As String
        Friend SlurryShowWaterCurve As Boolean
        Friend SlurryShowPumpCurve As Boolean

        ''' <summary>
        ''' Only the two tag dictionaries are created here, so the lookup methods can enumerate them
        ''' right away. PumpData and PumpStationInfo stay Nothing until filled in.
        ''' </summary>
        Public Sub New()
            IgnoreControlValveByTag = New Generic.Dictionary(Of Integer, Boolean)
            PumpCurveSetByTag = New Generic.Dictionary(Of Integer, PumpSystemCurveSeriesSet)
        End Sub

        ''' <summary>
        ''' Scans PumpData linearly and returns the first entry whose Number equals the tag. If
        ''' PumpData is Nothing, the For Each throws NullReferenceException.
        ''' </summary>
        Friend Function GetPumpData(PumpTag As Integer) As GraphData_Form.JctInfo
            For Each Pump In PumpData
                If Pump.Number = PumpTag Then
                    Return Pump
                End If
            Next
        End Function
        ''' <summary>
        ''' Returns Nothing when no station list is loaded or EnableMisaVoFeatures is off. Otherwise
        ''' it converts the tag to a junction index and returns the first station whose PumpJctIndex
        ''' matches it.
        ''' </summary>
        Friend Function GetPumpStationData(PumpTag As Integer) As PumpStationClass
            If PumpStationInfo Is Nothing Then Return Nothing
            If EnableMisaVoFeatures Then
                Dim PumpJctIndex As Integer = JctIndexFromTag(PumpTag)
                For Each PSData In PumpStationInfo
                    If PSData.PumpJctIndex = PumpJctIndex Then
                        Return PSData
                    End If
                Next
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the first key in the dictionary's enumeration order, or -1 when the dictionary
        ''' is empty.
        ''' </summary>
        Friend Function GetFirstCurveSetPumpTag() As Integer
            For Each PumpTag In PumpCurveSetByTag.Keys
                Return PumpTag
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Copies the current state of every valve listed in IgnoreControlValveByTag into a
        ''' temporary junction keyed by its tag. Each Boolean value is ignored, so only the presence
        ''' of the key matters.
        ''' </summary>
        Friend Function CreateControlValveRestorationPoints() As Dictionary(Of Integer, JunctionCommon)
            Dim ReturnDict As New Dictionary(Of Integer, JunctionCommon)
            For Each ValveTag In IgnoreControlValveByTag.Keys
                Dim ValveIndex As Integer = JctIndexFromTag(ValveTag)
                ' The entry is added before it is set up, so a tag that appears twice cannot occur
                ' here because dictionary keys are unique.
                ReturnDict.Add(ValveTag, New JunctionCommon)
                ' The junction type is set before CopyMeFrom runs, and the object is flagged as
                ' temporary, so the copy starts from an initialized object of that type.
                ReturnDict(ValveTag).InitializeJctType(9)
                ReturnDict(ValveTag).ThisIsATempObj = True
                ReturnDict(ValveTag).CopyMeFrom(JctObj(ValveIndex), 5)
            Next
            Return ReturnDict
        End Function

        ''' <summary>
        ''' Same copy pattern as the valve method, but for a single pump index, with type 17 passed
        ''' to InitializeJctType.
        ''' </summary>
        Friend Function CreatePumpRestorationPoint(PumpIndex As Integer) As JunctionCommon
            CreatePumpRestorationPoint = New JunctionCommon
            CreatePumpRestorationPoint.InitializeJctType(17)
            CreatePumpRestorationPoint.ThisIsATempObj = True
            CreatePumpRestorationPoint.CopyMeFrom(JctObj(PumpIndex), 5)
        End Function

        ''' <summary>
        ''' Builds one temporary pump copy per key in PumpCurveSetByTag.
        ''' </summary>
        Friend Function CreatePumpRestorationPoints() As Dictionary(Of Integer, JunctionCommon)
            Dim ReturnDict As New Dictionary(Of Integer, JunctionCommon)
            For Each BaseTag In PumpCurveSetByTag.Keys
                Dim Index As Integer = JctIndexFromTag(BaseTag)
                ' Tags that resolve to a negative index are skipped, so the result can have fewer
                ' entries than PumpCurveSetByTag.
                If Index < 0 Then
                    Continue For
                End If
                Dim NewJct As New JunctionCommon
                NewJct.InitializeJctType(17)   'initialize the correct type
                NewJct.ThisIsATempObj = True
                NewJct.CopyMeFrom(JctObj(Index), 5)
                ReturnDict.Add(BaseTag, NewJct)
            Next
            Return ReturnDict
        End Function

        ''' <summary>
        ''' Takes the curve set stored under key 99999999 out of PumpCurveSetByTag and returns it.
        ''' Later loops over the dictionary, such as GetFirstCurveSetPumpTag and
        ''' CreatePumpRestorationPoints, no longer see it. A second call returns Nothing.
        ''' </summary>
        Friend Function GetCompositeCurveSetAndDetach() As PumpSystemCurveSeriesSet
            If Not PumpCurveSetByTag.ContainsKey(99999999) Then
                Return Nothing
            End If
            GetCompositeCurveSetAndDetach = PumpCurveSetByTag(99999999)
            PumpCurveSetByTag.Remove(99999999)
        End Function

        ''' <summary>
        ''' With EnableMisaVoFeatures on, it returns True as soon as any curve set has ShowCorrected
        ''' set (when CheckCorrections is True) or ShowCatalog set (when it is False). With the
        ''' features off, only ShowIndividualPumpCurves counts, and a corrections check always gives
        ''' False.
        ''' </summary>
        Friend Function AreAnyIndividualPumpsShown(CheckCorrections As Boolean) As Boolean
            If EnableMisaVoFeatures Then
                For Each ShownPumpTag In PumpCurveSetByTag.Keys
                    If CheckCorrections Then
                        If PumpCurveSetByTag(ShownPumpTag).ShowCorrected Then
                            Return True
                        End If
                    Else
                        If PumpCurveSetByTag(ShownPumpTag).ShowCatalog Then
                            Return True
                        End If
                    End If
                Next
            Else
                If ShowIndividualPumpCurves Then
                    If CheckCorrections Then Return False
                    Return True
                End If
            End If
            Return False
        End Function
        ''' <summary>
        ''' Returns True only when EnableMisaVoFeatures is on and at least one curve set has
        ''' Show100Curve set. With the features off it always returns False.
        ''' </summary>
        Friend Function AreAnyFullSpeedPumpsShown() As Boolean
            If EnableMisaVoFeatures Then
                For Each ShownPumpTag In PumpCurveSetByTag.Keys
                    If PumpCurveSetByTag(ShownPumpTag).Show100Curve Then
                        Return True
                    End If
                Next
            Else
                Return False
            End If
            Return False
        End Function
        ''' <summary>
        ''' Same rule as the full-speed check, applied to ShowMinCurve.
        ''' </summary>
        Friend Function AreAnyMinSpeedPumpsShown() As Boolean
            If EnableMisaVoFeatures Then
                For Each ShownPumpTag In PumpCurveSetByTag.Keys
                    If PumpCurveSetByTag(ShownPumpTag).ShowMinCurve Then
                        Return True
                    End If
                Next
            Else
                Return False
            End If
            Return False
        End Function

        ''' <summary>
        ''' Holds the display choices for one pump's curves. ShowCurve defaults to True, and the
        ''' last three flags default to False because they have no initializer.
        ''' </summary>
        Friend Class PumpSystemCurveSeriesSet
            Friend ShowCurve As Boolean = True
            Friend Show100Curve As Boolean = False
            Friend ShowMinCurve As Boolean = False
            Friend ShowAOR As Boolean = False
            Friend ShowPOR As Boolean = False
            Friend ShowCatalog As Boolean
            Friend ShowCorrected As Boolean
            Friend ShowCorrection As Boolean

            ''' <summary>
            ''' Returns one list per curve to draw, keyed 0, 1, 2 and so on in the order added:
            ''' minimum speed, then 100 percent, then the defined or catalog curve. Each list starts
            ''' with the curve and is followed by its overlays. No flags set gives an empty
            ''' dictionary.
            ''' </summary>
            Friend Function GetCurvesToPlotByLoop(PumpIndex As Integer) As Generic.Dictionary(Of Integer, Generic.List(Of PlotType))
                Dim ReturnDict As New Generic.Dictionary(Of Integer, Generic.List(Of PlotType))
                If EnableMisaVoFeatures Then
                    If ShowMinCurve Then
                        ' Using ReturnDict.Count as the new key keeps the keys consecutive, and
                        ' Count - 1 always points at the list just added.
                        ReturnDict.Add(ReturnDict.Count, New Generic.List(Of PlotType))
                        ReturnDict(ReturnDict.Count - 1).Add(PlotType.CurveAtMin)
                        If ShowAOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.AOR)
                        If ShowPOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.POR)
                    End If
                    If Show100Curve Then
                        ReturnDict.Add(ReturnDict.Count, New Generic.List(Of PlotType))
                        ReturnDict(ReturnDict.Count - 1).Add(PlotType.CurveAt100)
                        If ShowAOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.AOR)
                        If ShowPOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.POR)
                    End If
                    If ShowCatalog Then
                        ReturnDict.Add(ReturnDict.Count, New Generic.List(Of PlotType))
                        ReturnDict(ReturnDict.Count - 1).Add(PlotType.CurveAsDefined)
                        ' The catalog curve gets the same overlays whatever the pump speed; only
                        ' their place in the list changes. For example, with ShowAOR and
                        ' ShowCorrected set, Speed 1 gives [CurveAsDefined, AOR, Corrected], while
                        ' Speed 0.8 gives [CurveAsDefined, Corrected, AOR].
                        If JctObj(PumpIndex).JPump.Speed = 1 Then
                            If ShowAOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.AOR)
                            If ShowPOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.POR)
                        End If
                        If ShowCorrected Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.Corrected)
                        If ShowCorrection Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.Correction)
                        If ShowAOR AndAlso JctObj(PumpIndex).JPump.Speed <> 1 Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.AOR)
                        If ShowPOR AndAlso JctObj(PumpIndex).JPump.Speed <> 1 Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.POR)
                    End If
                Else   'original curve showing behavior
                    ' This branch uses ShowCurve instead of ShowCatalog and never adds Corrected
                    ' or Correction entries.
                    If ShowMinCurve Then
                        ReturnDict.Add(ReturnDict.Count, New Generic.List(Of PlotType))
                        ReturnDict(ReturnDict.Count - 1).Add(PlotType.CurveAtMin)
                        If ShowAOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.AOR)
                        If ShowPOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.POR)
                    End If
                    If Show100Curve Then
                        ReturnDict.Add(ReturnDict.Count, New Generic.List(Of PlotType))
                        ReturnDict(ReturnDict.Count - 1).Add(PlotType.CurveAt100)
                        If ShowAOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.AOR)
                        If ShowPOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.POR)
                    End If
                    If ShowCurve Then
                        ReturnDict.Add(ReturnDict.Count, New Generic.List(Of PlotType))
                        ReturnDict(ReturnDict.Count - 1).Add(PlotType.CurveAsDefined)
                        If ShowAOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.AOR)
                        If ShowPOR Then ReturnDict(ReturnDict.Count - 1).Add(PlotType.POR)
                    End If
                End If
                Return ReturnDict
            End Function
        End Class
        Friend Enum PlotType
            CurveAsDefined
            CurveAt100
            CurveAtMin
            AOR
            POR
            Corrected
            Correction
        End Enum

    End Class
    ''' <summary>
    ''' One plotted line: matched X and Y point lists, the parameter it belongs to, and the axis it
    ''' is drawn on (1 by default, 2 for the second Y axis). IsDesignAlertSeries controls its
    ''' position in AFTGraphData.ReorderDesignAlertSeries.
    ''' </summary>
    <Serializable>
    Friend Class AFTSeries
        Friend Name As String
        Friend XData As Generic.List(Of Single)
        Friend YData As Generic.List(Of Single)
        Friend ParameterInfo As AFTGraphParameterInfo  'object in objects collection that links this data to a parameter and stores/retrieves preference fields
        Friend DisplayAxis As Integer
        Friend IsDesignAlertSeries As Boolean = False
        Friend ScenarioIndex As Integer  'Specifies which group of series this series is associated with. Would help to separate the initial set added as sim runs complete and the subsequently added series tied to markers or animation
        Friend PlotSeries As Boolean = True
        Public Sub New()
            Name = ""
            XData = New Generic.List(Of Single)
            YData = New Generic.List(Of Single)
            ParameterInfo = New AFTGraphParameterInfo
            DisplayAxis = 1
            ScenarioIndex = -1
        End Sub
        ''' <summary>
        ''' Copies the incoming point lists, so later changes to the caller's lists do not affect
        ''' this series. ParameterInfoIn is stored by reference, and ScenarioIndex is left at 0.
        ''' </summary>
        Public Sub New(NameIn As String, XDataIn As Generic.List(Of Single), YDataIn As Generic.List(Of Single), ParameterInfoIn As AFTGraphParameterInfo, GraphTypeIn As GraphTypeEnum, Optional DisplayAxisIn As Integer = 1)
            Name = NameIn
            XData = New Generic.List(Of Single)
            XData.AddRange(XDataIn)
            YData = New Generic.List(Of Single)
            YData.AddRange(YDataIn)
            ParameterInfo = ParameterInfoIn
            DisplayAxis = DisplayAxisIn
        End Sub

        ''' <summary>
        ''' Returns the largest or smallest value in XData or YData and skips infinities. NaN never
        ''' wins, because comparisons with NaN are False. An empty list leaves the starting value,
        ''' Single.MinValue for a maximum or Single.MaxValue for a minimum.
        ''' </summary>
        Friend Function MaxOrMinXOrY(MaxMinFlag As MaxMinEnum, isX As Boolean, Optional ForceYTo0 As Boolean = True) As Single
            MaxOrMinXOrY = If(MaxMinFlag = MaxMinEnum.MaxFlag, Single.MinValue, Single.MaxValue)
            For Each PointVal In If(isX, XData, YData)
                If IsNumeric(PointVal) And Not Single.IsInfinity(PointVal) Then
                    If MaxMinFlag = MaxMinEnum.MaxFlag Then
                        If PointVal > MaxOrMinXOrY Then MaxOrMinXOrY = PointVal
                    Else
                        If PointVal < MaxOrMinXOrY Then MaxOrMinXOrY = PointVal
                    End If
                End If
            Next
            ' A positive minimum is replaced by 0 whenever ForceYTo0 is True, whether X or Y is
            ' being read. For example, YData {3, 5, 7} gives a minimum of 0 and a maximum of 7,
            ' and an empty list also gives a minimum of 0.
            If MaxMinFlag = MaxMinEnum.MinFlag And ForceYTo0 Then If MaxOrMinXOrY > 0 Then Return 0
        End Function
    End Class

    <Serializable>
    Partial Friend Class AFTGraphData
        Friend Title As String
        Friend XTitle As String
        Friend YTitles As Generic.List(Of String)
        Friend FormatIndex As Integer
        Friend Series As Generic.List(Of AFTSeries)
        Friend JunctionLabelInfo As Hashtable
        Friend GraphInstruction As AFTGraphInstruction
        Friend AnySkipped As Boolean = False
        ''' <summary>
        ''' Starts at 1, meaning no thinning.
        ''' </summary>
        Friend MaxNumSkipped As Integer = 1   'The most thinning that has happened by a skip factor
        Public Sub New()
            Title = ""
            XTitle = ""
            YTitles = New Generic.List(Of String)
            Series = New Generic.List(Of AFTSeries)
        End Sub
        ''' <summary>
        ''' Folds the per-series maximum or minimum into one value. With isY2 set, only axis-2
        ''' series count. For Y without isY2, axis-2 series are left out. For X, every series
        ''' counts.
        ''' </summary>
        Friend Function MaximumOrMinimumXValueInAnySeries(MaxMinFlag As MaxMinEnum, IsX As Boolean, Optional isY2 As Boolean = False) As Single
            MaximumOrMinimumXValueInAnySeries = If(MaxMinFlag = MaxMinEnum.MaxFlag, Single.MinValue, Single.MaxValue)
            Dim SeriesVal As Single
            For Each GraphSeries In Series
                If isY2 And GraphSeries.DisplayAxis <> 2 Then
                    Continue For
                ElseIf Not IsX And Not isY2 Then
                    If GraphSeries.DisplayAxis = 2 Then
                        Continue For
                    End If
                End If
                ' Calls MaxOrMinXOrY with its default ForceYTo0, so every minimum contributed here
                ' is 0 or below.
                SeriesVal = GraphSeries.MaxOrMinXOrY(MaxMinFlag, IsX)
                If MaxMinFlag = MaxMinEnum.MaxFlag Then
                    If SeriesVal > MaximumOrMinimumXValueInAnySeries Then MaximumOrMinimumXValueInAnySeries = SeriesVal
                Else
                    If SeriesVal < MaximumOrMinimumXValueInAnySeries Then MaximumOrMinimumXValueInAnySeries = SeriesVal
                End If
            Next
            ' A result at or below the value returned by GetSpecialOutputFlags(3, False) is
            ' replaced by 1 for a maximum or 0 for a minimum.
            If MaximumOrMinimumXValueInAnySeries <= GetSpecialOutputFlags(3, False) Then MaximumOrMinimumXValueInAnySeries = If(MaxMinFlag = MaxMinEnum.MaxFlag, 1, 0)
            ' If no series changed the starting value, for example when there are no series or
            ' none on the chosen axis, the result falls back to 1 for a maximum or 0 for a
            ' minimum.
            If MaximumOrMinimumXValueInAnySeries = If(MaxMinFlag = MaxMinEnum.MaxFlag, Single.MinValue, Single.MaxValue) Then MaximumOrMinimumXValueInAnySeries = If(MaxMinFlag = MaxMinEnum.MaxFlag, 1, 0)
        End Function

        ''' <summary>
        ''' Performs a stable partition that keeps ordinary series first and design-alert series
        ''' last, with relative order kept in each group. For example, [A, DA1, B, DA2] becomes [A,
        ''' B, DA1, DA2].
        ''' </summary>
        Friend Sub ReorderDesignAlertSeries()
            Dim ReorderedSeries As New Generic.List(Of AFTSeries)
            For TypeOrder = 0 To 1
                For Each Ser In Series
                    If TypeOrder = 0 And Ser.IsDesignAlertSeries Then
                        Continue For
                    ElseIf TypeOrder = 1 And Not Ser.IsDesignAlertSeries Then
                        Continue For
                    End If
                    ReorderedSeries.Add(Ser)
                Next
            Next
            ' Series is replaced with a new list rather than changed in place, so any earlier
            ' reference to the old list keeps the old order.
            Series = ReorderedSeries
        End Sub

    End Class
#End Region


End Module
