' Keeps a working copy of the solver settings (`SolutionInfo`) copied from `SolutionData`. The
' copy is compared and validated by subsection: solution method, tolerance, iterations,
' pressure/temperature limits and transient initiation. `Status` sends a single subsection to its
' own status function. For the whole group it steps through the `Section` values from
' `SolutionMethod` to `PressureTemperatureLimits`, so those enum members must stay consecutive and
' in that order. The tolerance and iteration status functions build a fresh default setup with
' `LoadSolutionCtrlPrefDefaults` and reuse `IsEquivalentTo` on one subsection to choose between
' default and user-defined.
Imports CodeBase.ComponentData.SolutionInfo

Namespace AnalysisSetup
    Friend Class SolutionControlData
        Inherits DataSection

#Region "shared data"
        Friend SolutionCtrlInfo As SolutionInfo
#End Region

#Region "public methods"

        Public Sub New()

            ' `TransferDataToExternalObjects` writes this copy back to the same shared settings.
            SolutionCtrlInfo.CopyMeFrom(SolutionData)

        End Sub

        Friend Overrides Sub CopyMeFrom(SteadyStateDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

            Dim SolCtrlDataIn As SolutionControlData = TryCast(SteadyStateDataIn, SolutionControlData)
            If SolCtrlDataIn Is Nothing Then Exit Sub

            SolutionCtrlInfo.CopyMeFrom(SolCtrlDataIn.SolutionCtrlInfo)

        End Sub

        Friend Overrides Function IsEquivalentTo(SteadyStateDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean

            Dim SolCtrlDataIn As SolutionControlData = TryCast(SteadyStateDataIn, SolutionControlData)
            If SolCtrlDataIn Is Nothing Then Return True

            With SolCtrlDataIn

                ' Each block runs when the whole group or only its own subsection is requested,
                ' which lets the status functions compare a single subsection.
                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.SolutionMethod Then
                    If IncrementSizeString() <> .IncrementSizeString() Then Return False
                    If Not SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDSolutionMethod, False) = .SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDSolutionMethod, False) Then Return False
                End If

                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Tolerance Then
                    If Not SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDTolerance, False) = .SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDTolerance, False) Then Return False
                End If

                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Iterations Then
                    If Not SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDGeneral, True) = .SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDGeneral, True) Then Return False
                End If

                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.PressureTemperatureLimits Then
                    ' Limits are compared after unit conversion, in
                    ' `PressureTemperatureLimitsDifferent`.
                    If PressureTemperatureLimitsDifferent(SolCtrlDataIn) Then Return False
                End If

                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientSolverInitiation Then
                    'no fields in this section!!
                End If

            End With

            Return True

        End Function

        Friend Overrides Function GetMyDifferencesListRelativeTo(SteadyStateDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As System.Text.StringBuilder

            Dim sb As New System.Text.StringBuilder

            Dim SolCtrlDataIn As SolutionControlData = TryCast(SteadyStateDataIn, SolutionControlData)
            If SolCtrlDataIn Is Nothing Then Return sb

            With SolCtrlDataIn

                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.SolutionMethod Then
                    ' Each difference line shows the argument's value first, then this instance's,
                    ' each quoted on its own line.
                    If Not SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDSolutionMethod, False) = .SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDSolutionMethod, False) Then sb.AppendLine("Solution Method changed from: " & vbNewLine & "'" & .SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDSolutionMethod, False) & "'" & vbNewLine & "to" & vbNewLine & "'" & SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDSolutionMethod, False) & "'")
                    If IncrementSizeString() <> .IncrementSizeString() Then sb.AppendLine("Increment Size changed from: " & vbNewLine & "'" & .IncrementSizeString() & "'" & vbNewLine & "to" & vbNewLine & "'" & IncrementSizeString() & "'")
                End If

                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Tolerance Then
                    If Not SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDTolerance, False) = .SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDTolerance, False) Then sb.AppendLine("Tolerance changed from: " & vbNewLine & "'" & .SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDTolerance, False) & "'" & vbNewLine & "to" & vbNewLine & "'" & SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDTolerance, False) & "'")
                End If

                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Iterations Then
                    If Not SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDGeneral, False) = .SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDGeneral, False) Then sb.AppendLine("General changed from: " & vbNewLine & "'" & .SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDGeneral, False) & "'" & vbNewLine & "to" & vbNewLine & "'" & SolutionCtrlInfo.GetSolutionControlParameterValue(SolutionControlParameterID.SysPropIDGeneral, False) & "'")
                End If

                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.PressureTemperatureLimits Then
                    ' The limits are compared as display strings converted to psia and deg. R, so
                    ' limits that are equal after conversion add no line.
                    If PressureTemperatureLimitsString() <> .PressureTemperatureLimitsString() Then sb.AppendLine(GetDifferenceStringForInput("Pressure/Temperature Limits", .PressureTemperatureLimitsString(), PressureTemperatureLimitsString()))
                End If

                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientSolverInitiation Then
                    'no fields in this section!!
                End If

            End With

            ' The newline is added only when something differs, so an empty result stays empty.
            If sb.Length > 0 Then sb.Insert(0, vbNewLine)

            Return sb

        End Function

        Private Function IncrementSizeString() As String
            With SolutionCtrlInfo
            End With
        End Function

        Friend Overrides Sub TransferDataToExternalObjects(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

            ' Overwrites the shared solver settings with this working copy.
            SolutionData.CopyMeFrom(SolutionCtrlInfo)

        End Sub

        Friend Overrides Function Status(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Status

            Select Case SubSection
                Case Section.SolutionMethod : Return SolutionMethodStatus()
                Case Section.Tolerance : Return ToleranceStatus()
                Case Section.Iterations : Return IterationStatus()
                Case Section.PressureTemperatureLimits : Return PressureTemperatureLimitsStatus()
                Case Section.ALL_SECTIONS_IN_GROUP

                    ' `tmpStatus` starts as `Defined` and can only drop to `Undefined`, so the
                    ' whole group never reports an optional status.
                    Dim tmpStatus As Status = Status.Defined
                    Dim tmpSect As Section = Section.SolutionMethod

                    Do
                        ' Sections not valid for the running application are skipped and cannot
                        ' make the group undefined.
                        If IsAnalysisSetupSectionValidForApp(tmpSect) Then 'don't include this in the definition if the section is invalid
                            ' A subsection counts as complete when it is `Defined`,
                            ' `OptionalDefault` or `OptionalUserDefined`; any other value makes
                            ' the group undefined.
                            If Status(tmpSect) <> Status.Defined And Status(tmpSect) <> Status.OptionalDefault And Status(tmpSect) <> Status.OptionalUserDefined Then
                                tmpStatus = Status.Undefined 'if any is undefined the whole group is undefined
                            End If
                        End If
                        ' The `Section` value is stepped as an integer, so every member between
                        ' `SolutionMethod` and `PressureTemperatureLimits` is visited.
                        tmpSect += 1
                    Loop Until tmpSect > Section.PressureTemperatureLimits

                    Return tmpStatus

            End Select

        End Function

        Private Function SolutionMethodStatus() As [Status]

            'optionaldefault if User did not change solution method from the default.  
            'optional user defined if user DID change any solution method parameter away from the default
            'undefined if unabled to load something from the existing settings
            'defined if method changed and sub-parameters valid but not set to default(whether user defined or found in old setup fil)
            'note changing size is an overall option only.  don't worry about whether it needs to be updated because it's irrelevant to the shortsim data.

            'for steady state, there are no design data issues we need to worry about - the solution data is for all system dt regardless of design state

            Dim LengthSegmentUserDefined As Boolean = False
            ' These are the baseline values for method 5; any other value marks the method as
            ' user-defined.
            Dim LengthSegInitial As Single = 2 'for steady state models
            Dim MachInitial As Single = 0.01

            With SolutionCtrlInfo
                ' Any method code other than 5 counts as user-defined, whatever the segment values
                ' are.
                If .SolutionMethod <> 5 Then
                    LengthSegmentUserDefined = True
                ElseIf .LengthSegments <> LengthSegInitial Or _
                    .MachSize <> MachInitial Or _
                    UnitsExist(.LengthSegmentUnits) Then
                    LengthSegmentUserDefined = True
                End If

                Select Case .SolutionMethod
                    Case 7
                        ' Method 7 needs isothermal temperature units.
                        If String.IsNullOrEmpty(.IsothermalTemperatureUnits) Then Return [Status].Undefined
                    Case 2 To 5
                        ' Methods 3, 4 and 5 need a nonzero segment count, and methods 2, 4 and 5
                        ' need a nonzero Mach size. For example, method 3 with Mach size 0 passes,
                        ' but method 3 with 0 segments is `Undefined`. Other method codes get no
                        ' check here.
                        If .SolutionMethod = 3 OrElse .SolutionMethod >= 4 Then
                            If .LengthSegments = 0 Then Return [Status].Undefined
                        End If
                        If .SolutionMethod = 2 OrElse .SolutionMethod >= 4 Then
                            If .MachSize = 0 Then Return [Status].Undefined
                        End If
                End Select
            End With

            ' The undefined checks run first, so a changed method with missing values reports
            ' `Undefined` rather than user-defined.
            Return If(LengthSegmentUserDefined, [Status].OptionalUserDefined, [Status].OptionalDefault)

        End Function

        Private Function ToleranceStatus() As [Status]

            'optionaldefault if User did not change this from the default
            'optional user defined if user DID change something from the default
            'undefined if there is a problem with something needed - something is not set.


            Dim NewSetup As Boolean = True

            With SolutionCtrlInfo

                ' For each quantity, a type other than 0 requires a nonzero relative value and a
                ' type other than 1 requires a nonzero absolute value. Type 0 therefore needs the
                ' absolute value and type 1 the relative one. For example, `PressureType` 1 with
                ' `RelPressure` 0 makes the result `Undefined`.
                If Not .PressureType = 0 And .RelPressure = 0 Then NewSetup = False
                If Not .PressureType = 1 And .AbsPressure = 0 Then NewSetup = False
                ' Temperature/enthalpy tolerances are checked only when heat transfer is modeled.
                If IsHeatTransferModeled() Then
                    If Not .TemperatureEnthalpyType = 0 And .RelTemperatureEnthalpy = 0 Then NewSetup = False
                    If Not .TemperatureEnthalpyType = 1 And .AbsTemperatureEnthalpy = 0 Then NewSetup = False
                End If
                If Not .FlowType = 0 And .RelFlow = 0 Then NewSetup = False
                If Not .FlowType = 1 And .AbsFlow = 0 Then NewSetup = False
                If Not .ConcentrationType = 0 And .RelConcentration = 0 Then NewSetup = False
                If Not .ConcentrationType = 1 And .AbsConcentration = 0 Then NewSetup = False


            End With


            If NewSetup Then
                ' The defaults are loaded into a fresh `SolutionInfo` and copied over a new
                ' `SolutionControlData`, replacing what its constructor took from `SolutionData`.
                ' Only the `Tolerance` subsection is then compared.
                Dim tmpData As New ComponentData.SolutionInfo
                ComponentData.LoadSolutionCtrlPrefDefaults(tmpData, True)
                Dim tmpAnalysisSetup As New SolutionControlData()
                tmpAnalysisSetup.SolutionCtrlInfo.CopyMeFrom(tmpData)
                If IsEquivalentTo(tmpAnalysisSetup, Section.Tolerance) Then
                    Return [Status].OptionalDefault
                Else
                    Return [Status].OptionalUserDefined
                End If
            Else
                Return [Status].Undefined
            End If

        End Function

        Private Function IterationStatus() As [Status]

            Dim NewSetup As Boolean = True

            With SolutionCtrlInfo

                ' Relaxation factors are checked only when `RelaxationType` is 1; then any zero
                ' factor makes the result `Undefined`.
                If .RelaxationType = 1 And _
                   (.FlowRelaxation = 0 Or .PressureRelaxation = 0 Or .ResistanceRelaxation = 0) Then NewSetup = False

                If .MaxIterations = 0 Then NewSetup = False

                ' The value must be above 10, so exactly 10 already gives `Undefined`.
                If Not .MaxIterBetweenFlowChangeLowering > 10 Then NewSetup = False

                If .Max_Local_Iterations = 0 Then NewSetup = False

            End With

            If NewSetup Then
                Dim tmpData As New ComponentData.SolutionInfo
                ComponentData.LoadSolutionCtrlPrefDefaults(tmpData, True)
                Dim tmpAnalysisSetup As New SolutionControlData()
                tmpAnalysisSetup.SolutionCtrlInfo.CopyMeFrom(tmpData)
                ' The fresh defaults are built the same way as in `ToleranceStatus`, but only the
                ' `Iterations` subsection is compared.
                If IsEquivalentTo(tmpAnalysisSetup, Section.Iterations) Then
                    Return [Status].OptionalDefault
                Else
                    Return [Status].OptionalUserDefined
                End If
            Else
                Return [Status].Undefined
            End If

        End Function

        Private Function PressureTemperatureLimitsStatus() As [Status]

            'optional user defined if the temperatures and pressures have user defined values
            'optional default if they remain at their default values

            If (UnitsExist(SolutionCtrlInfo.MaxMinPressureLimitUnits) AndAlso _
                (Not SolutionCtrlInfo.MaxPressureLimit = ConvertPressure(100000, "psia", SolutionCtrlInfo.MaxMinPressureLimitUnits, -1) Or _
                 Not SolutionCtrlInfo.MinPressureLimit = ConvertPressure(0.001, "psia", SolutionCtrlInfo.MaxMinPressureLimitUnits, -1)) Or _
                (UnitsExist(SolutionCtrlInfo.MaxMinTemperatureLimitUnits) AndAlso _
                    (Not SolutionCtrlInfo.MaxTemperatureLimit = ConvertTemperature(10000, "deg. R", SolutionCtrlInfo.MaxMinTemperatureLimitUnits) Or _
                        Not SolutionCtrlInfo.MinTemperatureLimit = ConvertTemperature(0.00001, "deg. R", SolutionCtrlInfo.MaxMinTemperatureLimitUnits)))) Then

                ' The defaults are 100000 and 0.001 psia, and 10000 and 0.00001 deg. R, each
                ' converted into the stored units before comparing. When the units for pressure or
                ' for temperature are not set, those values are not tested at all.
                Return [Status].OptionalUserDefined

            End If

            Return [Status].OptionalDefault

        End Function

        Friend Function PressureTemperatureLimitsDifferent(ByVal InitialData As SolutionControlData) As Boolean

            With SolutionCtrlInfo

                ' `AndAlso` binds tighter than `OrElse`: the limits differ if the units differ, or
                ' if the units are not "None" and either value differs after converting the
                ' initial value into this instance's units. For example, a max of 500 psia on both
                ' sides is not a difference. Temperature is checked only when pressure matched.
                If Not .MaxMinPressureLimitUnits = InitialData.SolutionCtrlInfo.MaxMinPressureLimitUnits OrElse _
                   Not .MaxMinPressureLimitUnits = "None" AndAlso _
                        (Not .MaxPressureLimit = ConvertPressure(InitialData.SolutionCtrlInfo.MaxPressureLimit, InitialData.SolutionCtrlInfo.MaxMinPressureLimitUnits, .MaxMinPressureLimitUnits, -1) OrElse _
                         Not .MinPressureLimit = ConvertPressure(InitialData.SolutionCtrlInfo.MinPressureLimit, InitialData.SolutionCtrlInfo.MaxMinPressureLimitUnits, .MaxMinPressureLimitUnits, -1)) Then
                    Return True
                ElseIf Not .MaxMinTemperatureLimitUnits = InitialData.SolutionCtrlInfo.MaxMinTemperatureLimitUnits OrElse _
                       Not .MaxMinTemperatureLimitUnits = "None" AndAlso _
                            (Not .MaxTemperatureLimit = ConvertTemperature(InitialData.SolutionCtrlInfo.MaxTemperatureLimit, InitialData.SolutionCtrlInfo.MaxMinTemperatureLimitUnits, .MaxMinTemperatureLimitUnits) OrElse _
                             Not .MinTemperatureLimit = ConvertTemperature(InitialData.SolutionCtrlInfo.MinTemperatureLimit, InitialData.SolutionCtrlInfo.MaxMinTemperatureLimitUnits, .MaxMinTemperatureLimitUnits)) Then
                    Return True
                Else
                    Return False
                End If
            End With

        End Function

        Friend Function PressureTemperatureLimitsString() As String

            Dim limitsString As String

            With SolutionCtrlInfo

                ' A value of -10000 is shown as N/A instead of being converted.
                If Not .MaxPressureLimit = -10000 Then
                    ' The value is converted to psia, so limits stored in different units display
                    ' alike when they are equal after conversion.
                    limitsString = "Maximum Pressure = " & CStr(CSingle(ConvertPressure(.MaxPressureLimit, .MaxMinPressureLimitUnits, "psia", -1), False, False))
                Else
                    limitsString = "Maximum Pressure = N/A"
                End If

                If Not .MinPressureLimit = -10000 Then
                    limitsString &= vbNewLine & "Minimum Pressure = " & CStr(CSingle(ConvertPressure(.MinPressureLimit, .MaxMinPressureLimitUnits, "psia", -1), False, False))
                Else
                    limitsString &= vbNewLine & "Minimum Pressure = N/A"
                End If

                ' The unit label is added only when pressure units are set.
                If UnitsExist(.MaxMinPressureLimitUnits) Then limitsString &= vbNewLine & "(psia)"

                If Not .MaxTemperatureLimit = -10000 Then
                    limitsString &= vbNewLine & "Maximum Temperature = " & CStr(CSingle(ConvertTemperature(.MaxTemperatureLimit, .MaxMinTemperatureLimitUnits, "deg. R"), False, False))
                Else
                    limitsString &= vbNewLine & "Maximum Temperature = N/A"
                End If

                If Not .MinTemperatureLimit = -10000 Then
                    limitsString &= vbNewLine & "Minimum Temperature = " & CStr(CSingle(ConvertTemperature(.MinTemperatureLimit, .MaxMinTemperatureLimitUnits, "deg. R"), False, False))
                Else
                    limitsString &= vbNewLine & "Minimum Temperature = N/A"
                End If

                ' As with pressure, the deg. R label is added only when temperature units are set.
                If UnitsExist(.MaxMinTemperatureLimitUnits) Then limitsString &= vbNewLine & "(deg. R)"

            End With

            ' The string always has four limit lines, plus up to two unit lines.
            Return limitsString

        End Function


#End Region

    End Class
End Namespace
