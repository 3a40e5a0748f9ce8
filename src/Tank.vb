' Holds a tank junction's input: steady surface, temperature and finite-tank values, up to two
' transient data tables with their event definitions, and per-connected-pipe loss and depth data
' kept in 1-based arrays. SteadyTransientConsistent checks the first transient table against the
' steady inputs and returns a formatted issue list. GetTransientTextData turns the same tables and
' event settings into a tab-separated report. The indexed pipe properties accept only indices from
' 1 to NumJctTypePipes, so that count must be set before they store anything. ParentJctIndex links
' the tank to its JctObj entry, which supplies elevation and pipe numbering and receives
' TransientSpecialCondition.
Option Strict Off
Option Explicit On

Imports System.Text

Imports Arrow.AnalysisCommon
Imports Arrow.Global_Renamed
Imports Arrow.TransientEventMod
Imports GenericFunctions
Imports SharedFossFlowFunctions

Partial Class Tank

	''' <summary>
	''' Units of the PipeDepthElev entries; PipeDepth returns 0 for every pipe unless UnitsExist
	''' accepts this string.
	''' </summary>
	Public DepthUnits As String
	Public SurfacePressure As Single
	Public SurfacePressureUnits As String
	Public Temperature As Single
	Public TemperatureUnits As String
	''' <summary>
	''' When 1, PipeDepth treats each PipeDepthElev entry as an elevation and subtracts it from the
	''' parent junction elevation; any other value treats the entry as a depth.
	''' </summary>
	Public UsePipeElevation As Integer
	''' <summary>
	''' Chooses which steady value SteadyTransientConsistent compares with the transient (0 with
	''' model 1 or 2, 1, or 2), and which column headings GetTransientTextData prints (0 versus any
	''' other value).
	''' </summary>
	Public TankType As Integer
	Public LiquidElevation As Single
	Public LiquidElevationUnits As String
	Public PressureMax As Single
	Public PressureMaxUnits As String
	Public InitialTankVolume As Single
	Public InitialTankVolume_Units As String
	Public FiniteTankHeat_Units As String
	''' <summary>
	''' For TankType 2, KnownHeatAndVolume switches the checked values from relief pressure to
	''' external heat and tank volume.
	''' </summary>
	Public FiniteTankThermodynamics As FiniteTankThermodynamicType

	Private mvarOptimizeFlag As Integer

	'Transient Data For Tank
	Private mvarTransientData() As RawDataSet
	''' <summary>
	''' 1 means the transient Y values are percentages of the steady values, so the initial point
	''' must be exactly 100 and unit checks are skipped.
	''' </summary>
	Public PctDependentValues As Integer

	''' <summary>
	''' Backing field for TransientSpecialCondition; its setter keeps it at 0 or above. A value of 0
	''' enables the consistency checks, and 1 is reported as ignoring the transient data.
	''' </summary>
	Private mvarTransientSpecialCondition As Integer

	''' <summary>
	''' Repeat flag for each transient table, indexed 0 for the first event and 1 for the second.
	''' </summary>
	Private mvarRepeatTransient() As Integer
	''' <summary>
	''' Transient mode as labelled in the report: 0 time data, 1 single event, 2 cyclic dual event,
	''' 3 sequential dual event. Only 2 and 3 use the second table, and only 0 uses the simulation
	''' start time.
	''' </summary>
	Public AbsoluteTime As Integer
	''' <summary>
	''' Event definition arrays, indexed 0 and 1 like the transient tables; for parameter 31 the
	''' operator entry holds a multi-condition list number rather than a comparison operator.
	''' </summary>
	Private mvarEventParameter() As Integer
	Private mvarEventOperator() As Integer

	Private mvarEventValue() As Single
	Private mvarEventValueUnits() As String

	''' <summary>
	''' Location entries equal to 1 are printed as pipe inlet and any other value as outlet; the
	''' object entries hold pipe or junction numbers.
	''' </summary>
	Private mvarEventFirstLocation() As Integer
	Private mvarEventFirstObject() As Integer
	Private mvarEventSecondLocation() As Integer
	Private mvarEventSecondObject() As Integer

	''' <summary>
	''' Picks the report heading for the dependent column when the newer pressure layout is off: 0
	''' none, 1 surface elevation, 2 surface pressure, 3 relief pressure.
	''' </summary>
	Public TransientModel As Integer
    Dim mvarNumMDParameters As Integer
    ''' <summary>
    ''' 1-based, read through MDParam up to mvarNumMDParameters.
    ''' </summary>
    Dim mvarMDParameters() As Integer

    ''' <summary>
    ''' Multiplied by depth in HydroPressAtPipe to get the hydrostatic pressure at a pipe
    ''' connection.
    ''' </summary>
    Public TankDensity As Single

    ''' <summary>
    ''' Index into JctObj; code that reaches the parent checks for a positive value first, except
    ''' PipeElevFt when UpdateElevations is set.
    ''' </summary>
    Public ParentJctIndex As Integer  'header index
    Public NumJctTypePipes As Integer  ' now set by Tank

    'Pipe data -- These data are stored here in this extremely awkward manner
    'to enable the interface with the solver
    ' it is anticipated that pipe data will be moved back to their proper places
    ' after the new solver is written
    Private mvarK_In() As Single
    ''' <summary>
    ''' Like mvarK_In, these per-pipe arrays are 1-based by connection, and their accessors ignore
    ''' indices outside 1 to NumJctTypePipes.
    ''' </summary>
    Private mvarK_Out() As Single
    Private mvarLossType() As Integer
    Private mvarR_D() As Single
    Private mvarPipeDepthElev() As Single
    ''' <summary>
    ''' Looked up in PipeElevFt either by connection position or by matching the parent junction's
    ''' PipeIndex.
    ''' </summary>
    Private mvarPipeElevFt() As Single ' elevation of the pipe relative to ground [ft


    ''' <summary>
    ''' Filled only by TransferXTSAndGSCValuesToSolver, which keeps them separate from the
    ''' user-entered SurfacePressure and Temperature.
    ''' </summary>
    Public SurfacePressureSolver As Single
    Public TemperatureSolver As Single

    ''' <summary>
    ''' Returns True when no check applies or none fails. Otherwise it returns False and
    ''' ErrorMessage holds the issues as a Chr(149)-marked list, wrapped in a heading and a closing
    ''' question unless ReturnIssuesOnly is set. The checks run only for transient analyses with a
    ''' non-empty first table and TransientSpecialCondition 0.
    ''' </summary>
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String, Optional ByVal ReturnIssuesOnly As Boolean = False) As Boolean
        'if appropriate, make sure that steady values and first transient values are consistent

        If ComponentData.ShowTransientFeatures() = False OrElse FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            Return True
        End If

        ' Cleared only after the early exits, so a True returned before this line leaves the
        ' caller's ErrorMessage unchanged.
        ErrorMessage = ""
        Dim ErrorMessageList As New List(Of String)

        ' we only worry about this consistency for the first
        ' transient only
        If mvarTransientData(0).NumDataPoints <= 0 Then
            Return True
        End If

        If TransientSpecialCondition = 0 Then
            Dim PctDependent As Boolean = PctDependentValues = 1
            ' The second data column (temperature or tank volume) is checked only when this is
            ' set: app number 20, or 6 with XTSEnabled.
            Dim ATime As Boolean = GetAppNumber("") = 20 OrElse ((GetAppNumber("") = 6) AndAlso XTSEnabled)
            Dim SteadypValue As Single
            Dim SurgePUnit As String
            Dim ParameterType As String
            Dim SteadyValue2 As Single = Temperature
            Dim SteadyUnit2 As String = TemperatureUnits
            Dim ParameterType2 As String = "temperature"
            ' And binds tighter than Or, so this reads as (TankType 0 and model 2) or TankType 1.
            ' If no branch matches, SteadypValue stays 0 and ParameterType and SurgePUnit stay
            ' Nothing, which then appear in any messages.
            If TankType = 0 And TransientModel = 2 Or TankType = 1 Then
                SteadypValue = SurfacePressure
                SurgePUnit = SurfacePressureUnits
                ParameterType = "pressure"
                SteadyValue2 = Temperature : SteadyUnit2 = TemperatureUnits : ParameterType2 = "temperature"
            ElseIf TankType = 0 And TransientModel = 1 Then
                SteadypValue = LiquidElevation
                SurgePUnit = LiquidElevationUnits
                ParameterType = "liquid surface elevation"
            ElseIf TankType = 2 And FiniteTankThermodynamics <> FiniteTankThermodynamicType.KnownHeatAndVolume Then
                SteadypValue = PressureMax
                SurgePUnit = PressureMaxUnits
                ParameterType = "relief pressure"
            ElseIf TankType = 2 And FiniteTankThermodynamics = FiniteTankThermodynamicType.KnownHeatAndVolume Then
                ' The steady heat is taken as zero, so a KnownHeatAndVolume tank must start its
                ' transient heat at 0 (or 100 when percent-based).
                SteadypValue = 0.0 ' heat is 0 for transient analysis
                SurgePUnit = FiniteTankHeat_Units
                ParameterType = "external heat added"
                SteadyValue2 = InitialTankVolume
                SteadyUnit2 = InitialTankVolume_Units
                ParameterType2 = "tank volume"
            End If

            Dim PUnit1 As String = mvarTransientData(0).YUnits(1)
            Dim PUnit2 As String = mvarTransientData(0).YUnits(2)

            Dim DualEventTransient As Boolean = AbsoluteTime = 2 Or AbsoluteTime = 3

            Dim InitialTime As Single
            Dim timeUnits As String = ComponentData.ParameterData.PreferredUnits(24)
            If AbsoluteTime = 0 Then
                ' Time-based transients start at the simulation start time, converted from seconds
                ' into the preferred time units so it matches the table's X values; event modes
                ' measure from zero.
                InitialTime = ComponentData.TransientControl.StartTimeSeconds * Convert_From_seconds(timeUnits)
            Else
                InitialTime = 0.0
            End If
            Dim timeTrans1T0 As Single = mvarTransientData(0).XValue(1)
            Dim ExtrapolationNote As String
            ' The value checked below is read at InitialTime, so a table whose first X is not at
            ' that time is extended to it; the note is appended to every message to explain where
            ' the value came from.
            If Not (NearRealNumbers(timeTrans1T0, InitialTime, 0.999)) Then
                ExtrapolationNote = " Note: Initial value was determined by extrapolation to " & InitialTime.ToString() & " " & timeUnits
                If AbsoluteTime = 0 Then
                    ExtrapolationNote += " (Simulation Start Time)."
                Else
                    ExtrapolationNote += "."
                End If
            End If

            ' T0 is the first tabulated point, T1 the value at InitialTime, and T2 the last point.
            ' T1 feeds the steady comparison, while T0 and T2 feed the repeat check.
            Dim PValue1T0 As Single = mvarTransientData(0).YValue(1, 1) ' pressure or temperature (surface, heat examples).
            Dim PValue1T1 As Single = mvarTransientData(0).GetInterpolatedValue(InitialTime, 1, True, False, 0)
            Dim PValue1T2 As Single = mvarTransientData(0).YValue(mvarTransientData(0).NumDataPoints, 1)

            Dim PValue2T0 As Single = mvarTransientData(0).YValue(1, 2)
            Dim PValue2T1 As Single = mvarTransientData(0).GetInterpolatedValue( _
                         InitialTime, 2, True, False, 0)
            Dim PValue2T2 As Single = mvarTransientData(0).YValue(mvarTransientData(0).NumDataPoints, 2)


            ' check for repeated data
            Dim PRValue1T0 As Single = mvarTransientData(1).YValue(1, 1)
            Dim PRValue1T1 As Single = mvarTransientData(1).GetInterpolatedValue(InitialTime, 1, True, False, 0)
            Dim PRValue1T2 As Single = mvarTransientData(1).YValue(mvarTransientData(1).NumDataPoints, 1)

            Dim PRValue2T0 As Single = mvarTransientData(1).YValue(1, 2)
            Dim PRValue2T1 As Single = mvarTransientData(1).GetInterpolatedValue(InitialTime, 2, True, False, 0)
            Dim PRValue2T2 As Single = mvarTransientData(1).YValue(mvarTransientData(1).NumDataPoints, 2)

            If PctDependent Then
                ' This is an exact comparison, unlike the NearRealNumbers checks, so a value such
                ' as 99.99 fails.
                If PValue1T1 <> 100 Then
                    ErrorMessageList.Add("The transient is specified as Relative to Steady-State, so the initial transient " & ParameterType & " (" & FormatStandard(PValue1T1, True) & "%) must equal 100%." & ExtrapolationNote)
                End If
                If ATime AndAlso PValue2T1 <> 100 Then
                    ErrorMessageList.Add("The transient is specified as Relative to Steady-State, so the initial transient " & ParameterType2 & " (" & FormatStandard(PValue2T1, True) & "%) must equal 100%." & ExtrapolationNote)
                End If
            Else
                If Not NearRealNumbers(PValue1T1, SteadypValue, 0.999) Then
                    ErrorMessageList.Add("The initial transient " & ParameterType & " (" & FormatStandard(PValue1T1, True) & " " & PUnit1 & ") must equal the steady " & ParameterType & " (" & FormatStandard(SteadypValue, True) & " " & SurgePUnit & ")." & ExtrapolationNote)
                End If
                If ATime AndAlso Not NearRealNumbers(PValue2T1, SteadyValue2, 0.999) Then
                    ErrorMessageList.Add("The initial transient " & ParameterType2 & " (" & FormatStandard(PValue2T1, True) & " " & PUnit2 & ") must equal the steady " & ParameterType2 & " (" & FormatStandard(SteadyValue2, True) & " " & SteadyUnit2 & ")." & ExtrapolationNote)
                End If

            End If

            ' Units:
            If Not PctDependent Then
                ' Units are compared as plain strings, so the same unit written two ways counts as
                ' a mismatch.
                If SurgePUnit <> PUnit1 Then
                    ErrorMessageList.Add("The transient " & ParameterType & " units (" & PUnit1 & ") are not the same as the steady " & ParameterType & " units (" & SurgePUnit & ").")
                End If
                If PctDependent = False Then
                    If ATime Then
                        If SteadyUnit2 <> PUnit2 Then
                            ErrorMessageList.Add("The transient " & ParameterType2 & " units (" & PUnit2 & ") are not the same as the steady " & ParameterType2 & " units (" & SteadyUnit2 & ").")
                        End If
                    End If
                End If
            End If

            'First transient
            If RepeatTransient(0) Then
                If Not NearRealNumbers(PValue1T0, PValue1T2, 0.999) Then
                    ErrorMessageList.Add("The first transient is set to repeat. The first " & ParameterType & " value (" & FormatStandard(PValue1T0, True) & " " & PUnit1 & ") must equal the final " & ParameterType & " value (" & FormatStandard(PValue1T2, True) & " " & PUnit1 & ").")
                End If
                If ATime AndAlso Not NearRealNumbers(PValue2T0, PValue2T2, 0.999) Then
                    ErrorMessageList.Add("The first transient is set to repeat. The first " & ParameterType2 & " value (" & FormatStandard(PValue2T0, True) & " " & PUnit2 & ") must equal the final " & ParameterType2 & " value (" & FormatStandard(PValue2T2, True) & " " & PUnit2 & ").")
                End If

            End If

            'second transient
            If DualEventTransient AndAlso RepeatTransient(1) Then
                If Not NearRealNumbers(PRValue1T0, PRValue1T2, 0.999) Then
                    ErrorMessageList.Add("The second transient is set to repeat. The first " & ParameterType & " value (" & FormatStandard(PRValue1T0, True) & " " & PUnit1 & ") must equal the final " & ParameterType & " value (" & FormatStandard(PRValue1T2, True) & " " & PUnit1 & ").")
                End If
                If ATime AndAlso Not NearRealNumbers(PRValue2T0, PRValue2T2, 0.999) Then
                    ErrorMessageList.Add("The second transient is set to repeat. The first " & ParameterType2 & " value (" & FormatStandard(PRValue2T0, True) & " " & PUnit2 & ") must equal the final " & ParameterType2 & " value (" & FormatStandard(PRValue2T2, True) & " " & PUnit2 & ").")
                End If
            End If


        End If 'If TransientSpecialCondition = 0

        If ErrorMessageList.Count = 0 Then
            Return True
        End If

        ' With ReturnIssuesOnly the text starts with a blank line followed by the bullets and has
        ' no heading or closing question, so a caller can merge it into its own message.
        If Not ReturnIssuesOnly Then
            ErrorMessage = "Transient input has one or more inconsistencies:" & vbCrLf
        End If

        ErrorMessage = ErrorMessage & vbCrLf
        For Each s As String In ErrorMessageList
            ErrorMessage = ErrorMessage & Chr(149) & " " & s & vbCrLf
        Next

        If Not ReturnIssuesOnly Then
            ErrorMessage = ErrorMessage & vbCrLf & _
                "The transient cannot run until these problems are addressed." & vbCrLf & _
                "Would you like to return to the property window?"
        End If
        Return False

    End Function

    ''' <summary>
    ''' Returns an empty string unless some Y column in either of the first two tables varies.
    ''' Otherwise it writes a heading with the parent junction's number and name, notes on the
    ''' special condition and percent mode, and then a block for each table in use.
    ''' </summary>
    Public Function GetTransientTextData() As String

        Dim SB As New System.Text.StringBuilder

        Dim StartData As Integer
        Dim EndData As Integer
        Dim i As Integer
        Dim j As Integer
        If mvarTransientData(0).YDataVaries(1) _
            Or (mvarTransientData(0).YDataVaries(2)) _
            Or mvarTransientData(1).YDataVaries(1) _
            Or mvarTransientData(1).YDataVaries(2) Then
            SB.Append(GlobalDeclarations.JctObj(ParentJctIndex).NumberAndName(True, 1, False)).Append(" Transient Data:")
            If TransientSpecialCondition = 1 Then _
               SB.Append(vbCrLf).Append(vbTab).Append("Transient Special Condition set - transient data will be ignored")
            If PctDependentValues = 1 Then _
               SB.Append(vbCrLf).Append(vbTab).Append("Dependent values are a percent of steady-state values")

            StartData = 0
            EndData = 0
            ' AbsoluteTime 0 and 1 print only table 0; 2 and 3 raise EndData so table 1 is printed
            ' too. Any other value prints no mode line.
            Select Case AbsoluteTime
                Case 0
                    SB.Append(vbCrLf).Append(vbTab).Append("Time Data")
                Case 1
                    SB.Append(vbCrLf).Append(vbTab).Append("Single Event Transient Data")
                Case 2
                    SB.Append(vbCrLf).Append(vbTab).Append("First Event of Cyclic Dual Event Transient Data")
                    EndData = 1
                Case 3
                    SB.Append(vbCrLf).Append(vbTab).Append("First Event of Sequential Dual Event Transient Data")
                    EndData = 1
            End Select
            For i = StartData To EndData
                ' A table whose columns both do not vary is skipped, along with its event text,
                ' even in dual-event modes.
                If (mvarTransientData(i).YDataVaries(1) _
                    Or (mvarTransientData(i).YDataVaries(2))) Then
                    ' print event criteria
                    If i = 1 Then
                        SB.Append(vbCrLf)
                        Select Case AbsoluteTime
                            Case 2
                                SB.Append(vbCrLf).Append(vbTab).Append("Second Event of Cyclic Dual Event Transient Data")
                            Case 3
                                SB.Append(vbCrLf).Append(vbTab).Append("Second Event of Sequential Dual Event Transient Data")
                        End Select
                    End If
                    If AbsoluteTime >= 1 Then
                        SB.Append(vbCrLf).Append(vbTab).Append("Event Parameter: ").Append(Junction_Mod.GetEventText(mvarEventParameter(i), False))
                        ' EventParameterType decides what the location looks like: -1 gives one
                        ' pipe end, -2 gives two pipe ends, and 1 to 3 give a junction number.
                        ' Other results print no location.
                        Select Case EventParameterType(mvarEventParameter(i))
                            Case -1 ' pipe constrained flow
                                SB.Append(vbCrLf).Append(vbTab).Append("Event Location: Pipe ").Append(ToSTR(mvarEventFirstObject(i)))
                                If mvarEventFirstLocation(i) = 1 Then
                                    SB.Append(" inlet")
                                Else
                                    SB.Append(" outlet")
                                End If
                            Case -2  ' any pipe controlled flow
                                SB.Append(vbCrLf).Append(vbTab).Append("Event First Location: Pipe ").Append(ToSTR(mvarEventFirstObject(i)))
                                If mvarEventFirstLocation(i) = 1 Then
                                    SB.Append(" inlet")
                                Else
                                    SB.Append(" outlet")
                                End If
                                SB.Append(vbCrLf).Append(vbTab).Append("Event Second Location: Pipe ").Append(ToSTR(mvarEventSecondObject(i)))
                                If mvarEventSecondLocation(i) = 1 Then
                                    SB.Append(" inlet")
                                Else
                                    SB.Append(" outlet")
                                End If
                            Case 1, 2, 3 ' controlled pump, valve or finite tank
                                SB.Append(vbCrLf).Append(vbTab).Append("Event Location: Junction ").Append(ToSTR(mvarEventFirstObject(i)))
                        End Select
                        ' Parameter 31 is a multi-condition event. Its operator value forms the
                        ' list key, for example 7 gives "M007", and GetMultiConditionEventInfo
                        ' formats that entry in place of a single criterion.
                        If mvarEventParameter(i) <> 31 Then
                            SB.Append(vbCrLf & vbTab & "Event Criteria: ")
                            Select Case mvarEventParameter(i)
                                ' Parameter 31 falls in this range but never reaches it, because
                                ' the If above sends it to the multi-condition branch.
                                Case 0 To 7, 11 To 34
                                    SB.Append(Junction_Mod.GetOperatorText(mvarEventOperator(i))).Append(" ").Append(ToSTR(mvarEventValue(i))).Append(" ").Append(mvarEventValueUnits(i))
                                Case 8, 9
                                    SB.Append(Junction_Mod.GetValveStateText(mvarEventOperator(i), False))
                                Case 10
                                    SB.Append(Junction_Mod.GetValveStateText(mvarEventOperator(i), True))
                            End Select
                        Else
                            SB.Append(GetMultiConditionEventInfo(TransientEventMultiConditionList("M" & Format(mvarEventOperator(i), "000")), 5, TransientEventSimpleList, TransientEventMultiConditionList))
                        End If
                    End If
                    ' Unlike ATime in the consistency check, this layout turns on for app number 6
                    ' without needing XTSEnabled.
                    Dim NewPressure As Boolean = GetAppNumber("") = 6 Or GetAppNumber("") = 20
                    If NewPressure Then
                        SB.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab)
                        ' TankType 0 gets pressure and temperature columns; any other tank type
                        ' gets external heat and volume.
                        If TankType = 0 Then
                            SB.Append("Tank Pressure").Append(vbTab)
                            If PctDependentValues = 0 Then
                                SB.Append(AddParen(SurfacePressureUnits, False))
                            Else
                                SB.Append(AddParen("Percent of Steady Value", False))
                            End If
                            SB.Append(vbTab).Append("Tank Temperature").Append(vbTab)
                            If PctDependentValues = 0 Then
                                SB.Append(AddParen(TemperatureUnits, False))
                            Else
                                SB.Append(AddParen("Percent of Steady Value", False))
                            End If
                        Else
                            SB.Append("External Heat Added").Append(vbTab)
                            If PctDependentValues = 0 Then
                                SB.Append(AddParen(FiniteTankHeat_Units, False))
                            Else
                                SB.Append(AddParen("Percent of Steady Value", False))
                            End If
                            SB.Append(vbTab).Append("Volume").Append(vbTab)
                            If PctDependentValues = 0 Then
                                SB.Append(AddParen(InitialTankVolume_Units, False))
                            Else
                                SB.Append(AddParen("Percent of Steady Value", False))
                            End If
                        End If
                    Else
                        ' The older layout names only one dependent column, although each data row
                        ' below still prints both Y columns.
                        Select Case TransientModel
                            Case 0
                                SB.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("None ")
                            Case 1
                                SB.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("Surface Elev. ")
                            Case 2
                                SB.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("Surface Pressure ")
                            Case 3
                                SB.Append(vbCrLf).Append(vbTab).Append("Time").Append(vbTab).Append("Relief Pressure ")
                        End Select
                        If PctDependentValues = 0 Then
                            Select Case TransientModel
                                Case 0
                                    SB.Append("(None)")
                                Case 1
                                    SB.Append(AddParen(JctObj(ParentJctIndex).ElevationUnits, False))
                                Case 2
                                    SB.Append(AddParen(SurfacePressureUnits, False))
                                Case 3
                                    SB.Append(AddParen(PressureMaxUnits, False))
                            End Select
                        Else
                            SB.Append(AddParen("Percent of Steady Value", False))
                        End If
                    End If
                    For j = 1 To mvarTransientData(i).NumDataPoints
                        ' Each row is X, then Y column 1, then Y column 2, joined by tabs to match
                        ' the header.
                        SB.Append(vbCrLf).Append(vbTab).Append(ToSTR(mvarTransientData(i).XValue(j))).Append(vbTab).Append(ToSTR(mvarTransientData(i).YValue(j, 1))).Append(vbTab).Append(ToSTR(mvarTransientData(i).YValue(j, 2)))
                    Next j
                    If mvarRepeatTransient(i) = True Then
                        SB.Append(vbCrLf).Append(vbTab).Append("Repeat data at end")
                    End If
                End If
            Next i
        End If
        Return SB.ToString

    End Function

    ''' <summary>
    ''' Only solverValueTypeAll and solverValueTypeGSC have an effect. GSCParameter 1 sets
    ''' SurfacePressureSolver and 2 sets TemperatureSolver; any other parameter, including the
    ''' default 0, changes nothing.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0.0)
        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 1
                    SurfacePressureSolver = ValueToSet
                Case 2
                    TemperatureSolver = ValueToSet
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Default indexer over the transient tables with no range check: 0 is the first event and 1
    ''' the second.
    ''' </summary>
    Default Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            TransientData = mvarTransientData(Index)
        End Get
        Set(ByVal Value As RawDataSet)
            mvarTransientData(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Negative values are stored as 0. The value is copied to the parent junction so both objects
    ''' agree, which happens only when ParentJctIndex is positive.
    ''' </summary>
    Public Property TransientSpecialCondition() As Integer
        Get
            Return mvarTransientSpecialCondition
        End Get
        Set(ByVal value As Integer)
            mvarTransientSpecialCondition = value
            If mvarTransientSpecialCondition < 0 Then
                mvarTransientSpecialCondition = 0
            End If
            If ParentJctIndex > 0 Then
                ' to make the UI work
                JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compares the raw PipeDepthElev entries with the first pipe's entry, exactly and before any
    ''' unit or elevation conversion. With zero or one pipe the loop does not run and the result is
    ''' True.
    ''' </summary>
    Public ReadOnly Property AllPipesSameDepth() As Boolean
        Get
            Dim i As Integer
            AllPipesSameDepth = True
            For i = 2 To NumJctTypePipes
                If mvarPipeDepthElev(i) <> mvarPipeDepthElev(1) Then
                    AllPipesSameDepth = False
                    Exit For
                End If
            Next i
        End Get
    End Property

    Public ReadOnly Property NumMDParams() As Integer
        Get
            Return mvarNumMDParameters
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 for an index outside 1 to mvarNumMDParameters. In EXE_Mode any runtime error is
    ''' also skipped and the default 0 comes back.
    ''' </summary>
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hydrostatic pressure at a connection from PipeDepth in feet. A negative depth (pipe above
    ''' the surface) or an out-of-range index gives 0, and the result is never negative.
    ''' </summary>
    Public ReadOnly Property HydroPressAtPipe(ByVal ConnectionIndex As Integer) As Single
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            Dim Depth As Single
            Select Case ConnectionIndex
                Case 1 To NumJctTypePipes
                    Depth = PipeDepth(ConnectionIndex) ' Ft
                    If Depth < 0.0 Then
                        HydroPressAtPipe = 0.0
                    Else
                        ' Density times depth times G, scaled by 0.0069444438888889 and divided by
                        ' 32.17404, giving psig per the trailing comment. If G is 32.17404 the two
                        ' cancel: density 62.4 at 10 ft gives 62.4 * 10 * 0.0069444 ≈ 4.33.
                        HydroPressAtPipe = TankDensity * Depth * G * 0.0069444438888889 / 32.17404 'lb/in^2g
                    End If

                Case Else
                    HydroPressAtPipe = 0.0
            End Select
            If HydroPressAtPipe < 0 Then
                HydroPressAtPipe = 0.0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Like the other per-pipe properties, a get with an index outside 1 to NumJctTypePipes returns
    ''' 0 and a set does nothing, so pipes must be counted first. EXE_Mode also makes any runtime
    ''' error be skipped.
    ''' </summary>
    Public Property K_In(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes Then
                K_In = mvarK_In(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarK_In(Index) = Value
            End If
        End Set
    End Property

    Public Property LossType(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes Then
                LossType = mvarLossType(Index)
            End If
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarLossType(Index) = Value
            End If
        End Set
    End Property

    Public Property R_D(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes Then
                R_D = mvarR_D(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarR_D(Index) = Value
            End If
        End Set
    End Property

    Public Property PipeDepthElev(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes Then
                PipeDepthElev = mvarPipeDepthElev(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarPipeDepthElev(Index) = Value
            End If
        End Set
    End Property

    Public Property K_Out(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes Then
                K_Out = mvarK_Out(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then
                On Error Resume Next
            End If

            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarK_Out(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Converts the stored entry to feet. With UsePipeElevation 1 and a parent, the entry is an
    ''' elevation and depth is measured down from the junction elevation: 100 and 92 give 8. Without
    ''' a parent the converted entry is used as the depth. Unknown units or a bad index give 0.
    ''' </summary>
    Public ReadOnly Property PipeDepth(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 1 And Index <= NumJctTypePipes And UnitsExist(DepthUnits) = True Then
                Dim RelElev As Single = Convert_To_Feet(DepthUnits) * mvarPipeDepthElev(Index)
                If UsePipeElevation = 1 Then
                    If ParentJctIndex > 0 Then
                        PipeDepth = JctObj(ParentJctIndex).JctElevation(1) - RelElev
                    Else
                        PipeDepth = RelElev
                    End If
                Else
                    PipeDepth = RelElev
                End If
            Else
                PipeDepth = 0
            End If

        End Get
    End Property
    ''' <summary>
    ''' Returns a stored pipe elevation in feet, either by connection position (PipeIndex 0 or less)
    ''' or by finding the parent connection whose PipeIndex matches. A failed lookup returns 0.
    ''' </summary>
    Public ReadOnly Property PipeElevFt(ByVal ConnectionIndex As Integer, Optional ByVal PipeIndex As Integer = -1, Optional ByVal UpdateElevations As Boolean = False) As Single
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            ' Elevation data is refreshed first, then the parent's PipeIndex entries are rebuilt
            ' from pipe tags, so the PipeIndex search below works against current numbering.
            If UpdateElevations Then
                SetInitialElevationData()
            End If
            Dim i As Integer
            If UpdateElevations Then
                ' set pipe indices
                With JctObj(ParentJctIndex)
                    For i = 1 To .NumberOfPipes
                        .PipeIndex(i) = PipeIndexFromTag(.PipeNumber(i))
                    Next
                End With
            End If

            If PipeIndex <= 0 Then

                If ConnectionIndex >= 1 And ConnectionIndex <= NumJctTypePipes Then
                    PipeElevFt = mvarPipeElevFt(ConnectionIndex)
                End If
            Else
                If ParentJctIndex > 0 Then
                    With JctObj(ParentJctIndex)
                        For i = 1 To .NumberOfPipes
                            ' The matching connection's position selects the elevation, so
                            ' mvarPipeElevFt must follow the parent's connection order.
                            If .PipeIndex(i) = PipeIndex Then
                                PipeElevFt = mvarPipeElevFt(i)
                                Exit Property
                            End If
                        Next i
                    End With
                End If

            End If
        End Get

    End Property

    ''' <summary>
    ''' Plain stored flag; the set enables On Error Resume Next in EXE_Mode like the other
    ''' accessors.
    ''' </summary>
    Public Property OptimizeFlag() As Integer
        Get
            Return mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then
                On Error Resume Next
            End If
            mvarOptimizeFlag = Value
        End Set
    End Property


End Class
