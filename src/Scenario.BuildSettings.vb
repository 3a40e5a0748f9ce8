' Reads a scenario's stored settings by key and writes them into scenario fields and into the
' SolutionInfo passed by reference. SendDataToReadMod first selects whose data is read. Each key
' is then fetched with GetInputLine and converted only when RetVal is above zero, so an absent key
' leaves the incoming value in place or sets a fixed default. Index 0 also reads scenario-wide
' items such as the checklist, analysis type, access levels, workspace view and output file name,
' while a nonzero index sends the background picture values to the parent picture fields.
' ErrLocation is labelled before each parse that can fail and is cleared only on reaching the end,
' so an early exit leaves it non-empty for the caller.
Option Strict Off
Option Explicit On

Partial Friend Class Scenario

    ''' <summary>
    ''' ScenarioIndex 0 reads this scenario's own data, and any other value reads
    ''' ScenarioMgr.Scenario(ScenarioIndex); the index itself is never changed. LocalSettingsUDT is
    ''' filled in place, so each member whose key is missing keeps what the caller passed in, unless
    ''' a default is assigned below.
    ''' </summary>
    Private Sub BuildSettings(ByRef ScenarioIndex As Integer, ByRef LocalSettingsUDT As SolutionInfo, ByRef ErrLocation As String)

        ' Only in EXE mode are runtime errors skipped to the next statement, for example CSng or
        ' CBool failing on text that is not a number or a Boolean; otherwise the error propagates
        ' to the caller and the read stops at that key.
        If EXE_Mode Then On Error Resume Next

        ' RetVal above zero is taken as the key being found, and ReadString then holds that key's
        ' text; both variables are reused by every lookup.
        Dim RetVal As Integer
        Dim ReadString As String
        Dim rowcount As Integer
        ' DontClean stays 0, so each 'RetVal = 0 And DontClean' test is False and a missing key
        ' never ends the read, and the final Not DontClean test is True.
        Dim DontClean As Integer
        DontClean = 0
        RetVal = 0
        ' Starts empty; before each parse that can fail, a label is set in ErrLocation, and that
        ' label is what the caller sees if the method exits early.
        ErrLocation = ""

        ' Picks whose data feeds the GetInputLine lookups below, so it has to run before the first
        ' lookup.
        If ScenarioIndex = 0 Then
            Call SendDataToReadMod(0)
        Else
            Call ScenarioMgr.Scenario(ScenarioIndex).SendDataToReadMod(0)
        End If

        'INPUT
        If ScenarioIndex = 0 Then

            ' Scenario-wide keys, read only for index 0; for any other index these fields are left
            ' untouched.
            Call GetInputLine("ChecklistFlags", RetVal, ReadString, ErrLocation)
            If RetVal = 0 And DontClean Then Exit Sub
            If RetVal > 0 Then

                ' The key name is stored first, so if the rowcount check below exits, the final
                ' clear is skipped and ErrLocation is still non-empty for the caller, unless
                ' GetIntArray has changed it.
                ErrLocation = "ChecklistFlags"
                Call GetIntArray(ReadString, 0, -1, ScenarioChecklist, rowcount, ErrLocation, False)
                If rowcount > 0 Then Exit Sub 'if this value is incorrectly read abort reading of the file

            End If

            Call GetInputLine("AnalysisType", RetVal, ReadString, ErrLocation)
            If RetVal = 0 And DontClean Then Exit Sub
            If RetVal > 0 Then
                ' Types that are not valid for the running program are mapped to 1. Compressible
                ' programs (CSM4COMP, GTMAS4) turn 2 into 1, and other programs turn 3 into 1; for
                ' example, a stored 3 becomes 1 in an incompressible program but is kept in a
                ' compressible one.
                ScenarioAnalysisType = CInteger(ReadString, False)
                If Common_Mod.GetAppNumber("") = AppNumber.CSM4COMP Or Common_Mod.GetAppNumber("") = AppNumber.GTMAS4 Then
                    If ScenarioAnalysisType = 2 Then ScenarioAnalysisType = 1 'Steady State Reverse Pressure drive not valid for Compressible programs
                Else
                    If ScenarioAnalysisType = 3 Then ScenarioAnalysisType = 1 'Sonic Vent Steady State type not valid for incompressible programs
                End If
            Else
                ' With no AnalysisType key, compressible programs default to 3 and all others to
                ' 1.
                If Common_Mod.GetAppNumber("") = AppNumber.CSM4COMP Or Common_Mod.GetAppNumber("") = AppNumber.GTMAS4 Then
                    ScenarioAnalysisType = 3
                Else
                    ScenarioAnalysisType = 1 'Default has changed to Steady State
                End If
            End If

            Call GetInputLine("GSC Access", RetVal, ReadString, ErrLocation)
            If RetVal = 0 And DontClean Then Exit Sub
            If RetVal > 0 Then
                ScenarioGscAccess = CInteger(ReadString, False)
            Else
                ScenarioGscAccess = 2 'Default is full access to GSC
            End If

            ' No default here, so a missing SLRModel key leaves ScenarioSSLModel as it was.
            Call GetInputLine("SLRModel", RetVal, ReadString, ErrLocation)
            If RetVal = 0 And DontClean Then Exit Sub
            If RetVal > 0 Then
                ScenarioSSLModel = CInteger(ReadString, False)
            End If

            Call GetInputLine("CostCalcMode", RetVal, ReadString, ErrLocation)
            If RetVal = 0 And DontClean Then Exit Sub
            If RetVal > 0 Then
                ScenarioCostCalcMode = CInteger(ReadString, False)
            Else
                ScenarioCostCalcMode = 0
            End If

            Call GetInputLine("SizingAccess", RetVal, ReadString, ErrLocation)
            If RetVal = 0 And DontClean Then Exit Sub
            If RetVal > 0 Then
                ScenarioSizingAccess = CInteger(ReadString, False)
            Else
                ScenarioSizingAccess = 1
            End If


            ' Always set to 0 for index 0 and never read from a key.
            ScenarioPFAAccess = 0

        End If

        ' These four picture keys are read for every index. In each single-line If, the Else
        ' belongs to the inner index test: a found value goes to the Scenario picture field for
        ' index 0 and to the mvarParent field otherwise, and a missing key changes neither.
        Call GetInputLine("BackgroundPicturePath", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then If ScenarioIndex = 0 Then ScenarioBackgroundPicturePath = ReadString.Trim Else mvarParentBackgroundPicturePath = ReadString.Trim
        Call GetInputLine("BackgroundPictureHeight", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        ' CSng and CBool are the standard VB conversions, so non-numeric or non-Boolean text
        ' raises an error, and EXE_Mode decides whether it is skipped.
        If RetVal > 0 Then If ScenarioIndex = 0 Then ScenarioBackgroundPictureHeight = CSng(ReadString.Trim) Else mvarParentBackgroundPictureHeight = CSng(ReadString.Trim)
        Call GetInputLine("BackgroundPictureWidth", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then If ScenarioIndex = 0 Then ScenarioBackgroundPictureWidth = CSng(ReadString.Trim) Else mvarParentBackgroundPictureWidth = CSng(ReadString.Trim)
        Call GetInputLine("BackgroundPictureKeepRatio", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then If ScenarioIndex = 0 Then ScenarioBackgroundPictureKeepRatio = CBool(ReadString.Trim) Else mvarParentBackgroundPictureKeepRatio = CBool(ReadString.Trim)

        If ScenarioIndex = 0 Then

            ' Workspace position and zoom are read only for index 0; missing keys keep the
            ' previous values.
            Call GetInputLine("LastWorkspaceXValue", RetVal, ReadString, ErrLocation)
            If RetVal = 0 And DontClean Then Exit Sub
            If RetVal > 0 Then
                ScenarioLastWorkspaceXValue = CSingle(ReadString, True, False)
            End If

            Call GetInputLine("LastWorkspaceYValue", RetVal, ReadString, ErrLocation)
            If RetVal = 0 And DontClean Then Exit Sub
            If RetVal > 0 Then
                ScenarioLastWorkspaceYValue = CSingle(ReadString, True, False)
            End If

            Call GetInputLine("Zoom", RetVal, ReadString, ErrLocation)
            If RetVal = 0 And DontClean Then Exit Sub
            If RetVal > 0 Then
                ScenarioLastZoom = CSingle(ReadString, True, False)
            End If

        End If

        ' From here on, every key fills LocalSettingsUDT whatever the index.
        Call GetInputLine("PresTolType", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.PressureType = CInteger(ReadString, False)
        End If

        Call GetInputLine("PresAbsTolType", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.AbsPressureType = CInteger(ReadString, False)
        End If

        ' The absolute tolerance text holds both a value and its units. Reading goes on only when
        ' SplitValueAndUnits leaves ErrLocation empty; otherwise the label set here stays and the
        ' method ends.
        Call GetInputLine("PresAbsTol", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ErrLocation = "Absolute Pressure Tolerance"
            Call SplitValueAndUnits(ReadString, LocalSettingsUDT.AbsPressure, LocalSettingsUDT.PressureUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
            ' When units are present, their family overrides the PresAbsTolType just read: units
            ' in family 0 give Absolute and any other units give Gauge. This check must stay after
            ' the PresAbsTolType read, or that read would undo it.
            If UnitsExist(LocalSettingsUDT.PressureUnits) Then
                If IsUnitsInFamily(0, LocalSettingsUDT.PressureUnits) Then LocalSettingsUDT.AbsPressureType = eSolutionMode.Absolute Else LocalSettingsUDT.AbsPressureType = eSolutionMode.Gauge
            End If
        End If

        Call GetInputLine("PresRelTol", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.RelPressure = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("Exhaustive", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.UseExhaustivePressureTolerance = CBoolean(ReadString)
        End If

        Call GetInputLine("EnthTolType", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.TemperatureEnthalpyType = CInteger(ReadString, False)
        End If

        Call GetInputLine("EnthAbsTol", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ErrLocation = "Absolute Enthalpy Tolerance"
            Call SplitValueAndUnits(ReadString, LocalSettingsUDT.AbsTemperatureEnthalpy, LocalSettingsUDT.TemperatureEnthalpyUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        Call GetInputLine("EnthRelTol", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.RelTemperatureEnthalpy = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("FlowTolType", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.FlowType = CInteger(ReadString, False)
        End If

        Call GetInputLine("FlowAbsTolType", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.AbsFlowType = CInteger(ReadString, False)
        End If

        Call GetInputLine("FlowAbsTol", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ErrLocation = "Absolute Flow Tolerance"
            Call SplitValueAndUnits(ReadString, LocalSettingsUDT.AbsFlow, LocalSettingsUDT.FlowUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
            ' Same rule as for pressure but with family 4: flow units in that family set Absolute
            ' and other known units set Gauge, replacing the FlowAbsTolType read above.
            If UnitsExist(LocalSettingsUDT.FlowUnits) Then
                If IsUnitsInFamily(4, LocalSettingsUDT.FlowUnits) Then LocalSettingsUDT.AbsFlowType = eSolutionMode.Absolute Else LocalSettingsUDT.AbsFlowType = eSolutionMode.Gauge
            End If
        End If

        Call GetInputLine("FlowRelTol", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.RelFlow = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("ConsTolType", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.ConcentrationType = CInteger(ReadString, False)
        End If

        Call GetInputLine("ConsAbsTol", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ErrLocation = "Absolute Consentration Tolerance"
            Call SplitValueAndUnits(ReadString, LocalSettingsUDT.AbsConcentration, LocalSettingsUDT.ConcentrationUnits, ErrLocation)
            ' Unlike the other tolerances, a failed split does not end the read. The units fall
            ' back to Percent, and ErrLocation keeps its label until the final clear.
            If Not String.IsNullOrEmpty(ErrLocation) Then
                LocalSettingsUDT.ConcentrationUnits = "Percent" 'older format file does not have units
            End If
        End If

        Call GetInputLine("ConsRelTol", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.RelConcentration = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("Recommended Method", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.UseRecommendedMethod = CBoolean(ReadString)
        End If

        Call GetInputLine("Method", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ' Any method outside 2 to 7 becomes 5; for example, a stored 1 or 8 is read as 5 and a
            ' stored 6 is kept.
            LocalSettingsUDT.SolutionMethod = CInteger(ReadString, False)
            'Only Use Shooting or Newtown Simultaneous Equations
            If LocalSettingsUDT.SolutionMethod < 2 Or LocalSettingsUDT.SolutionMethod > 7 Then LocalSettingsUDT.SolutionMethod = 5 'Default
        End If

        Call GetInputLine("Increment Type", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.IncremType = CInteger(ReadString, False)
        End If

        Call GetInputLine("Segment Units", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.LengthSegmentUnits = ReadString.Trim
        End If

        Call GetInputLine("Segments", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ' A count below 1 is raised to 2 only when the units are None. Segment Units is read
            ' just above, so this test sees this file's units, or the incoming ones if that key is
            ' missing; for example, 0.5 with None becomes 2, and 0.5 with other units is kept.
            LocalSettingsUDT.LengthSegments = CSingle(ReadString, True, False)
            If LocalSettingsUDT.LengthSegments < 1 And LocalSettingsUDT.LengthSegmentUnits = "None" Then LocalSettingsUDT.LengthSegments = 2
        End If

        Call GetInputLine("Mach Size", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.MachSize = CSingle(ReadString, True, False)
        End If

        ' The recommended method stays on only for method 5 with either 2 segments or a Mach size
        ' exactly equal to 0.01 as a Single. For example, method 5 with 4 segments and Mach 0.02
        ' turns it off, method 5 with 2 segments and Mach 0.05 keeps it, and any other method
        ' turns it off.
        If LocalSettingsUDT.SolutionMethod <> 5 Or (LocalSettingsUDT.SolutionMethod = 5 And (LocalSettingsUDT.LengthSegments <> 2 And LocalSettingsUDT.MachSize <> 0.01F)) Then LocalSettingsUDT.UseRecommendedMethod = False

        Call GetInputLine("IsothermalTemp", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.IsothermalTemperature = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("IsothermalTempUnits", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.IsothermalTemperatureUnits = ReadString.Trim
        End If

        Call GetInputLine("UsePipeIsothermal", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.UsePipeIsothermalWhenAvailable = CBoolean(ReadString)
        End If

        ' Read before the method check below, which turns this off for methods 6 and 7 whatever
        ' the file holds.
        Call GetInputLine("UseLumpedMethodToInitialize", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.UseLumpedMethodToInitialize = CBoolean(ReadString)
        End If

        'SIMNR does not work well if the lumped method is used to initialize
        If LocalSettingsUDT.SolutionMethod = 6 Or LocalSettingsUDT.SolutionMethod = 7 Then
            LocalSettingsUDT.UseLumpedMethodToInitialize = False
        End If

        Call GetInputLine("RelaxationType", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.RelaxationType = CInteger(ReadString, False)
        End If


        Call GetInputLine("FlowRelaxation", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.FlowRelaxation = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("PresRelaxation", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.PressureRelaxation = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("ResistRelaxation", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.ResistanceRelaxation = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("TempLimitUpper", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ErrLocation = "Upper Temperature Limit"
            ' Both temperature limits share one units field, so the lower limit's units replace
            ' the upper's. If either split fails, the read ends with that limit's label in
            ' ErrLocation.
            Call SplitValueAndUnits(ReadString, LocalSettingsUDT.MaxTemperatureLimit, LocalSettingsUDT.MaxMinTemperatureLimitUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        Call GetInputLine("TempLimitLower", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ErrLocation = "Lower Temperature Limit"
            Call SplitValueAndUnits(ReadString, LocalSettingsUDT.MinTemperatureLimit, LocalSettingsUDT.MaxMinTemperatureLimitUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        Call GetInputLine("PresLimitUpper", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ErrLocation = "Upper Pressure Limit"
            ' As with temperature, both pressure limits write the same units field, and a failed
            ' split ends the read with its label left in ErrLocation.
            Call SplitValueAndUnits(ReadString, LocalSettingsUDT.MaxPressureLimit, LocalSettingsUDT.MaxMinPressureLimitUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        Call GetInputLine("PresLimitLower", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ErrLocation = "Lower Pressure Limit"
            Call SplitValueAndUnits(ReadString, LocalSettingsUDT.MinPressureLimit, LocalSettingsUDT.MaxMinPressureLimitUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        Call GetInputLine("FlowBalance", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.FlowBalance = CBoolean(ReadString)
        End If

        Call GetInputLine("EnergyBalance", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.EnergyBalance = CBoolean(ReadString)
        End If

        Call GetInputLine("ConcentrationBalance", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.ConcentrationBalance = CBoolean(ReadString)
        End If

        Call GetInputLine("Maximum Iterations", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.MaxIterations = CInteger(ReadString, False)
        End If

        Call GetInputLine("Maximum Local Iterations", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.Max_Local_Iterations = CLong(ReadString, False)
        End If

        Call GetInputLine("MaxLocalIterationRetries", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.MaxLocalIterationRetries = CInteger(ReadString, False)
        End If

        Call GetInputLine("NumInternalSectionsSimplied", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.NumInternalSectionsForSimpliedMethods = CInteger(ReadString, False)
        End If

        Call GetInputLine("Local Iteration Tolerance", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.ToleranceOnLocalIteration = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("SolverNonProgress", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.SolverNonProgressIterations = CLong(ReadString, False)
        End If

        Call GetInputLine("Keep Iteration History", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.KeepHistory = CInteger(ReadString, False)
        End If

        Call GetInputLine("Matrix Method", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.MatrixMethod = CInteger(ReadString, False)
        End If

        Call GetInputLine("GS Relax", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.GSRelax = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("AutoDetect", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.MaxIterBetweenFlowChangeLowering = CInteger(ReadString, False)
        End If

        Call GetInputLine("AutoRelax", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.UseAutoRelaxWhenFixed = CInteger(ReadString, False)
        End If
        ' Called on every read, whether or not the AutoRelax or other iteration keys were found,
        ' and always with these fixed arguments.
        Call SetLocalIterationVars(2, -1, True)    'Default

        Call GetInputLine("NumHEXThermSections", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.NumHEXThermSections = CInteger(ReadString, False)
        End If

        Call GetInputLine("CheckRelaxResistance", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.CheckRelaxResistance = CBoolean(ReadString)
        End If

        Call GetInputLine("ResistanceTol", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.ResistanceTol = CSingle(ReadString, True, False)
        End If


        Call GetInputLine("DisableEnthalpyMatchLogic", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.DisableEnthalpyMatchLogic = CBoolean(ReadString)
        End If

        Call GetInputLine("UseImprovedStagStaticMethod", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.UseImprovedStagStaticMethod = CBoolean(ReadString)
        End If

        Call GetInputLine("PressureMinAllowed", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            LocalSettingsUDT.PressureMinAllowed = CSingle(ReadString, True, False)
        End If

        Call GetInputLine("KnownCvxTTurbulentTolerance", RetVal, ReadString, ErrLocation)
        If RetVal = 0 And DontClean Then Exit Sub
        If RetVal > 0 Then
            ' The only value in this read converted with CDecimalRead rather than the CSingle or
            ' CInteger helpers.
            LocalSettingsUDT.KnownCvxTTurbulentTolerance = CDecimalRead(ReadString)
        End If


        ' The output file name is handled only for index 0. A name already held in
        ' mvarScenarioOutputFileName takes priority over the file's value, and in both paths the
        ' name is emptied when OutputFileNameDifferentFromInput returns True.
        If ScenarioIndex = 0 Then
            Call GetInputLine("OutputFile", RetVal, ReadString, ErrLocation) 'Get Output file name used by Console Batches
            If RetVal = 0 And DontClean Then Exit Sub
            If Not EmptyString(mvarScenarioOutputFileName) Then
                If OutputFileNameDifferentFromInput(mvarScenarioOutputFileName) Then mvarScenarioOutputFileName = "" 'set this value on post read to scenario pre-settings
            Else
                ' RetVal > 0 is tested together with the text because ReadString is shared by all
                ' lookups; the text counts only when this key was found.
                If Not EmptyString(ReadString) And RetVal > 0 Then
                    mvarScenarioOutputFileName = ReadString
                    If OutputFileNameDifferentFromInput(mvarScenarioOutputFileName) Then mvarScenarioOutputFileName = "" 'set this value on post read to scenario pre-settings
                Else
                    mvarScenarioOutputFileName = "" 'default
                End If
            End If
        End If

        ' Reaching the end clears ErrLocation, including a label left by a failed concentration
        ' split, so an empty value tells the caller that every key was processed.
        If Not DontClean Then ErrLocation = "" 'Clear flag to skip remainder if file OK so far

    End Sub

End Class
