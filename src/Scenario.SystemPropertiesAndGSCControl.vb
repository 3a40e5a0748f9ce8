' Reads the system-properties block of a model file into a SystemProperties record. It also reads
' and writes per-scenario key/value blocks and archive tables, and builds text summaries of a
' scenario's optimization and cost settings. The key/value blocks (GSC control, Excel export
' apply) sit under bracketed headings: scenario 1 uses a plain heading, and other scenarios use
' one that carries the scenario number and Name. Archive tables (GSC variables, GSC goals, legs,
' cost pipes) are stored as a count line followed by one text line per item per archive set, with
' the archive set as the outer loop. Writers and readers use the same order, so a table written
' here reads back in place. Every archive reader sizes its array from mvarNumArchiveSets, so that
' count must already be set before any of them runs.
Imports System.IO

Imports EGIS.ShapeFileLib

Imports System.Reflection

Imports DevExpress.Utils

Partial Friend Class Scenario

    ''' <summary>
    ''' Reads the system-property lines in a fixed order, after SendDataToReadMod(2) loads the block
    ''' into the read module. A field is overwritten only when GetInputLine found its line
    ''' (ErrStatus &gt; 0), so any line missing from the file leaves the value already in
    ''' LocalSysPropUDT unchanged. Some zero values are then replaced by defaults, and a few fields
    ''' are reconciled with the first project fluid.
    ''' </summary>
    Private Sub BuildSysProps_Arrow(ByRef ScenarioIndex As Integer, ByRef LocalSysPropUDT As ComponentData.SystemProperties, ByRef ErrLocation As String)

        ' In EXE_Mode a failing conversion or call does not abort the read; execution continues
        ' with the next statement.
        If EXE_Mode Then On Error Resume Next
        Dim ErrStatus As Long, LineStr As String, DummySingle As Single
        Dim ErrNumber, ValuesFound, I As Integer, LineText As String, TempFluid As Fluid
        ErrStatus = 0
        ' An empty ErrLocation at exit means success. Only the pressure and temperature splits can
        ' set it here, and when they do, the rest of the block is left unread.
        ErrLocation = ""
        '[SYSTEM PROPERTIES]

        If ScenarioIndex = 0 Then
            ' Scenario 0 primes the read module from this object's own data. Any other index
            ' primes it from that scenario in ScenarioMgr. This must happen before the first
            ' GetInputLine call.
            SendDataToReadMod(2) 'Send first block to model file read module
        Else
            ComponentData.ScenarioMgr.Scenario(ScenarioIndex).SendDataToReadMod(2)
        End If

        '----Fluid Database Source
        GetInputLine("Fluid Database Source", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        ' The same pattern repeats for each field below: the value is assigned only when its line
        ' exists.
        If ErrStatus > 0 Then LocalSysPropUDT.DatabaseSource = CInteger(LineStr, False)

        '----Number of Fluids
        GetInputLine("Number of Fluids", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then
            LocalSysPropUDT.NumberOfProjectFluids = CInteger(LineStr, False)

            ' With a positive count, exactly that many lines named "Fluid 1", "Fluid 2", … are
            ' read into a 1-based array; element 0 is left unused. The database source is then
            ' reconciled with fluid 1. If fluid 1 is named "ASME '97 Steam", or the source is
            ' already 4, both are set to 4; otherwise the source takes fluid 1's type. For
            ' example, source 2 with fluid 1 of type 3 becomes source 3. A count of zero or less
            ' instead creates a single "None" fluid of type 1, so ProjectFluid(1) exists in every
            ' case the branch covers.
            If LocalSysPropUDT.NumberOfProjectFluids > 0 Then
                ReDim LocalSysPropUDT.ProjectFluid(LocalSysPropUDT.NumberOfProjectFluids)
                For ValuesFound = 1 To LocalSysPropUDT.NumberOfProjectFluids
                    GetInputLine("Fluid " & ToSTR(ValuesFound), ErrStatus, LineStr, ErrLocation)
                    LocalSysPropUDT.ProjectFluid(ValuesFound) = New Fluid
                    LocalSysPropUDT.ProjectFluid(ValuesFound).ParseData(LineStr, False, False)
                Next ValuesFound
                'Code for new database source control!
                If LocalSysPropUDT.DatabaseSource <> LocalSysPropUDT.ProjectFluid(1).FluidType Then
                    'check for old .gas files and convert to steam standard
                    If LocalSysPropUDT.ProjectFluid(1).FluidName = "ASME '97 Steam" Or LocalSysPropUDT.DatabaseSource = 4 Then LocalSysPropUDT.DatabaseSource = 4 : LocalSysPropUDT.ProjectFluid(1).FluidType = 4 Else LocalSysPropUDT.DatabaseSource = LocalSysPropUDT.ProjectFluid(1).FluidType
                End If
            Else
                'if the number of fluids=0, look for a gas with the correct database to set to maintain backward compatibility
                LocalSysPropUDT.NumberOfProjectFluids = 1 : ReDim LocalSysPropUDT.ProjectFluid(1) : LocalSysPropUDT.ProjectFluid(1) = New Fluid : LocalSysPropUDT.ProjectFluid(1).FluidType = 1 : LocalSysPropUDT.ProjectFluid(1).FluidName = "None"
            End If

            ' Only for source 1 with a single fluid: state and enthalpy models still held on the
            ' fluid record are moved into the system record and zeroed on the fluid, so they are
            ' applied only once. The StateModel and EnthalpyModel lines read later override them
            ' when present.
            If LocalSysPropUDT.DatabaseSource = 1 And LocalSysPropUDT.NumberOfProjectFluids = 1 Then
                If LocalSysPropUDT.ProjectFluid(1).StateModel_NOTUSED > 0 Then LocalSysPropUDT.StateModel = LocalSysPropUDT.ProjectFluid(1).StateModel_NOTUSED : LocalSysPropUDT.ProjectFluid(1).StateModel_NOTUSED = 0 'If Mod file is 4.2, then set the state model from the first fluid record here
                If LocalSysPropUDT.ProjectFluid(1).EnthalpyModel_NOTUSED > 0 Then LocalSysPropUDT.EnthalpyModel = LocalSysPropUDT.ProjectFluid(1).EnthalpyModel_NOTUSED : LocalSysPropUDT.ProjectFluid(1).EnthalpyModel_NOTUSED = 0 'If Mod file is 4.2, then set the state model from the first fluid record here
            End If
        End If
        ' Set to 2 unconditionally, whatever the file contains.
        LocalSysPropUDT.HeatXferAvailable = 2

        '----Interpolation Accuracy
        GetInputLine("Interpolation Type", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.InterpolationAccuracy = CInteger(LineStr, False)
        ' A zero from the file, or a field left at zero because its line is missing, becomes the
        ' default 2. Gamma and sonic accuracy below follow the same rule.
        If LocalSysPropUDT.InterpolationAccuracy = 0 Then LocalSysPropUDT.InterpolationAccuracy = 2

        '----Ambient Pressure
        GetInputLine("Ambient Pressure", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then
            ' ErrLocation is set before the split so that a failure reports this field. If it is
            ' non-empty after the call, the read stops here.
            ErrLocation = "Ambient Pressure"
            Call SplitValueAndUnits(LineStr, LocalSysPropUDT.AmbientPressure, LocalSysPropUDT.AmbientPressureUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
            ' The psia copy is refreshed only when the units string is recognised. Otherwise
            ' PAmbientPSIA keeps its earlier value while AmbientPressure changes.
            If UnitsExist(LocalSysPropUDT.AmbientPressureUnits) Then
                LocalSysPropUDT.PAmbientPSIA = ConvertPressure(LocalSysPropUDT.AmbientPressure, LocalSysPropUDT.AmbientPressureUnits, "psia", -1)
            End If
        End If

        '----StateModel
        GetInputLine("StateModel", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        ' This line is read after the fluid-record migration above, so a value from the file takes
        ' precedence over the one moved from fluid 1.
        If ErrStatus > 0 Then LocalSysPropUDT.StateModel = CSingle(LineStr, False, False)

        '----EnthalpyModel
        GetInputLine("EnthalpyModel", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.EnthalpyModel = CSingle(LineStr, False, False)

        '----Gamma Accuracy (Also used as the gamma accurracy for the Sonic Speed calculation)
        GetInputLine("Gamma Accuracy", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.GammaAccuracy = CInteger(LineStr, False)
        If LocalSysPropUDT.GammaAccuracy = 0 Then LocalSysPropUDT.GammaAccuracy = 2

        '----Sonic Accuracy (Sonic Speed for compressible materials, not at the sonic speed for the flow)
        GetInputLine("Sonic Accuracy", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.SonicSpeedAccuracy = CInteger(LineStr, False)
        If LocalSysPropUDT.SonicSpeedAccuracy = 0 Then LocalSysPropUDT.SonicSpeedAccuracy = 2

        'Gamma Source Input Check
        GetInputLine("Gamma Source", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.GammaSource = CInteger(LineStr, False)

        '----Gamma or Gamma/Z User (for computing Ks)
        GetInputLine("Gamma User", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.GammaUser = CSingle(LineStr, True, False)

        '----Z User (for computing Ks)
        GetInputLine("Z User", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.CompressibilityFactorUser = CSingle(LineStr, False, False)
        ' This must come after the Z User read. A zero left after that read, under the Z-constant
        ' state model, is filled from fluid 1. For example, with no Z User line and
        ' StateModelZConstant, CompressibilityFactorUser becomes ProjectFluid(1).Z.
        If LocalSysPropUDT.NumberOfProjectFluids > 0 Then 'only change the Z User if the state model in the project file is Z constant.  This check MUST follow the Z user input read statement
            If LocalSysPropUDT.StateModel = StateModelEnum.StateModelZConstant And LocalSysPropUDT.CompressibilityFactorUser = 0 Then LocalSysPropUDT.CompressibilityFactorUser = LocalSysPropUDT.ProjectFluid(1).Z
        End If

        '-----FractionUnitsType
        GetInputLine("Fraction Units Type", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.FractionUnitsType = CInteger(LineStr, False)

        '----Acceleration Source 
        GetInputLine("Acceleration Source", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.AccelerationSource = CInteger(LineStr, False)

        '----Gravity 
        GetInputLine("Gravity", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.Gravity = CSingle(LineStr, True, False)

        '----ReTransLam
        GetInputLine("ReTransLam", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.ReTransLam = CSingle(LineStr, True, False)

        '----ReTransTurb
        GetInputLine("ReTransTurb", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then LocalSysPropUDT.ReTransTurb = CSingle(LineStr, True, False)

        '----STP Pressure (used for Q, Mass and SCF Flow Rate Reporting)
        GetInputLine("STP Pressure", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then
            ErrLocation = "STP Pressure"
            ' The STP values are kept with their units as read; unlike ambient pressure, no
            ' converted copy is stored.
            Call SplitValueAndUnits(LineStr, LocalSysPropUDT.STPPressure, LocalSysPropUDT.STPPressureUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        '----STP Temperature (used for Q, Mass and SCF Flow Rate Reporting)
        GetInputLine("STP Temperature", ErrStatus, LineStr, ErrLocation)
        If ErrStatus = 0 And ErrNumber <> 0 Then Exit Sub
        If ErrStatus > 0 Then
            ErrLocation = "STP Temperature"
            Call SplitValueAndUnits(LineStr, LocalSysPropUDT.STPTemperature, LocalSysPropUDT.STPTemperatureUnits, ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        ' Reaching this point leaves ErrLocation empty, which the caller reads as success.
        If Not ErrNumber Then
            ErrLocation = vbNullString ' no error has occurred
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when there are no GSC control lines. Otherwise it writes a blank separator
    ''' line, the heading, then one "key = value" line per dictionary entry in the dictionary's
    ''' enumeration order. The heading depends on ScenarioNum and Name, matching what
    ''' ReadScenarioGSCControl searches for. Renaming a scenario between writing and reading
    ''' therefore changes which numbered heading matches.
    ''' </summary>
    Friend Sub WriteScenarioGSCControl(ByRef StreamWriter As System.IO.StreamWriter, ByRef ScenarioNum As Integer)

        If EXE_Mode Then On Error Resume Next
        Dim GSCHeader As String
        If (NumGSCCtrlLines = 0) Then Exit Sub

        If (ScenarioNum = 1) Then
            GSCHeader = "[GSC CONTROL]"
        Else
            GSCHeader = "[GSC CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If

        StreamWriter.WriteLine()
        StreamWriter.WriteLine(GSCHeader)
        For Each key In mvarGSCCtrlData.Keys
            StreamWriter.WriteLine(key & " = " & mvarGSCCtrlData(key))
        Next

    End Sub
    ''' <summary>
    ''' For scenario 1 the plain heading is tried first, then the numbered form as a fallback; other
    ''' scenarios try only the numbered form. NEWLoadHeadingData reports the number of values it
    ''' found. The dictionary is refilled only when that count is above zero, so an absent block
    ''' leaves mvarGSCCtrlData as it was. ErrLocation names this block while reading and is cleared
    ''' at the end.
    ''' </summary>
    Friend Sub ReadScenarioGSCControl(ByRef FileNum As Integer, ByRef ScenarioNum As Integer, ByRef ErrLocation As String)

        'Reads the data in the scenario GSC Control block of the data file
        '------------------------------------------------------------------------
        If EXE_Mode Then On Error Resume Next
        ErrLocation = "Scenario GSC Control"

        Dim Heading As String, NumValues As Integer
        If (ScenarioNum = 1) Then
            Heading = "[GSC CONTROL]"
            NEWLoadHeadingData(FileNum, Heading, NumValues, False, False, True)
            If (NumValues = 0) Then
                Heading = "[GSC CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
                NEWLoadHeadingData(FileNum, Heading, NumValues, False, False, True)
            End If
        Else
            Heading = "[GSC CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
            NEWLoadHeadingData(FileNum, Heading, NumValues, False, False, True)
        End If

        If NumValues > 0 Then
            ReturnLinesStoredAsDictionary(mvarGSCCtrlData)
        End If

        ErrLocation = ""
    End Sub

    ''' <summary>
    ''' Writes "NumberOfArchiveVariables= n", then n lines for each archive set. For example, 2 sets
    ''' of 3 variables give the count line plus 6 lines: variables 1–3 of set 1, then variables 1–3
    ''' of set 2. The set count itself is not written here.
    ''' </summary>
    Friend Sub WriteScenarioArchiveGSCVariableData(ByRef StreamWriter As System.IO.StreamWriter)
        'Purpose:   This writes the GSC variable archive data to the given text file stream.
        '
        '   I/P:    StreamWriter        Text file stream to write it to
        '
        '   O/P:
        '
        '------------------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next
        Dim N As Integer, NN As Integer

        'write the header...

        StreamWriter.WriteLine("NumberOfArchiveVariables= " & ToSTR(mvarNumArchiveGSCVariables))

        For N = 1 To mvarNumArchiveSets
            For NN = 1 To mvarNumArchiveGSCVariables
                StreamWriter.WriteLine(mvarGSCVariableArchiveData(NN, N))
            Next NN
        Next N

    End Sub

    ''' <summary>
    ''' Same layout as the variable archive, with the goal count and goal lines.
    ''' </summary>
    Friend Sub WriteScenarioArchiveGSCGoalData(ByRef StreamWriter As System.IO.StreamWriter)
        'Purpose:   This writes the GSC goal archive data to the given text file stream.
        '
        '   I/P:    StreamWriter        Text file stream to write it to
        '
        '   O/P:
        '
        '------------------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next
        Dim N As Integer, NN As Integer

        'write the header...

        StreamWriter.WriteLine("NumberOfArchiveGoals= " & ToSTR(mvarNumArchiveGSCGoals))

        For N = 1 To mvarNumArchiveSets
            For NN = 1 To mvarNumArchiveGSCGoals
                StreamWriter.WriteLine(mvarGSCGoalArchiveData(NN, N))
            Next NN
        Next N

    End Sub

    ''' <summary>
    ''' Mirrors WriteScenarioArchiveGSCVariableData. It reads the count line, resizes the array,
    ''' then reads lines in set-major order and trims each one. It returns -1 when the count cannot
    ''' be read; in that case the array is not resized.
    ''' </summary>
    Friend Function ReadScenarioArchiveGSCVariableData(ByRef FileNum As Integer) As Integer
        'Purpose:   This reads the GSC variable data.
        '
        '   I/P:    FileNum             File to read to
        '
        '   O/P:    Function            Error code
        '       = -1    Fatal error
        '       = 0     No error
        '
        '------------------------------------------------------------------------
        If EXE_Mode Then On Error Resume Next
        Dim Result As Integer, LineStr As String
        Dim ErrNum As Integer, J As Integer, N As Integer

        Result = 0

        NEWReadNumberOfItems(FileNum, "NumberOfArchiveVariables", mvarNumArchiveGSCVariables, ErrNum, False)

        If ErrNum <> 0 Then GoTo ERR1

        If (mvarNumArchiveGSCVariables > 0) Then
            ' A zero count still allocates one row, so the array exists for later indexing.
            ' Indices start at 1 in both dimensions.
            ReDim mvarGSCVariableArchiveData(mvarNumArchiveGSCVariables, mvarNumArchiveSets)
        Else
            ReDim mvarGSCVariableArchiveData(1, mvarNumArchiveSets)
        End If
        For J = 1 To mvarNumArchiveSets
            For N = 1 To mvarNumArchiveGSCVariables
                LineStr = NewLineInput(FileNum)
                mvarGSCVariableArchiveData(N, J) = LineStr.Trim
            Next N
        Next J

        ReadScenarioArchiveGSCVariableData = Result
        Exit Function

ERR1:
        Result = -1
        ReadScenarioArchiveGSCVariableData = Result
    End Function

    ''' <summary>
    ''' Same procedure as the variable reader, applied to the goal count line and
    ''' mvarGSCGoalArchiveData.
    ''' </summary>
    Friend Function ReadScenarioArchiveGSCGoalData(ByRef FileNum As Integer) As Integer
        'Purpose:   This reads the GSC goal archive data.
        '
        '   I/P:    FileNum             File to read to
        '
        '   O/P:    Function            Error code
        '       = -1    Fatal error
        '       = 0     No error
        '
        '------------------------------------------------------------------------
        If EXE_Mode Then On Error Resume Next
        Dim Result As Integer, LineStr As String
        Dim ErrNum As Integer, J As Integer, N As Integer

        Result = 0

        NEWReadNumberOfItems(FileNum, "NumberOfArchiveGoals", mvarNumArchiveGSCGoals, ErrNum, False)

        If ErrNum <> 0 Then GoTo ERR1

        If (mvarNumArchiveGSCGoals > 0) Then
            ReDim mvarGSCGoalArchiveData(mvarNumArchiveGSCGoals, mvarNumArchiveSets)
        Else
            ReDim mvarGSCGoalArchiveData(1, mvarNumArchiveSets)
        End If
        For J = 1 To mvarNumArchiveSets
            For N = 1 To mvarNumArchiveGSCGoals
                LineStr = NewLineInput(FileNum)
                mvarGSCGoalArchiveData(N, J) = LineStr.Trim
            Next N
        Next J

        ReadScenarioArchiveGSCGoalData = Result
        Exit Function

ERR1:
        Result = -1
        ReadScenarioArchiveGSCGoalData = Result
    End Function

    ''' <summary>
    ''' Returns one summary string selected by textType. When OptimizeLevel is 0, type 1 gives the
    ''' level text and every other type gives "N/A". Otherwise: 3 is the objective category, 4 lists
    ''' the cost type names joined with ", ", and 5 is the category, " -- " and that same list. For
    ''' example, a category C with cost types A and B gives "C -- A, B". Type 6 is system life with
    ''' units. Type 7 is interest rate, inflation rate and maximum initial cost, each followed by
    ''' its units. Types with no assignment return Nothing.
    ''' </summary>
    Friend Function GetScenarioOptDataText(ByRef textType As Integer) As String
        If EXE_Mode Then On Error Resume Next

        Dim objCtr As Integer

        With ScenarioOptCtrl
            If .OptimizeLevel = 0 Then
                Select Case textType
                    Case 1
                        GetScenarioOptDataText = GetOptimizationLevelText(.OptimizeLevel)
                    Case Else
                        GetScenarioOptDataText = "N/A"
                End Select
            Else
                Select Case textType
                    Case 1
                        GetScenarioOptDataText = GetOptimizationLevelText(.OptimizeLevel)
                    Case 2
                        'Not used for now....need to setp up the combobox strings first....
                    Case 3
                        GetScenarioOptDataText = GetObjectiveCategoryName(.ObjectiveCategory)
                    Case 4
                        GetScenarioOptDataText = ""
                        With ScenarioOptCtrl
                            For objCtr = 1 To .NumObjectiveCostTypes
                                If objCtr > 1 Then GetScenarioOptDataText = GetScenarioOptDataText & ", "
                                GetScenarioOptDataText = GetScenarioOptDataText & GetObjectiveCostTypeName(ScenarioOptCtrl.ObjectiveCostType(objCtr), False)
                            Next objCtr
                        End With
                    Case 5
                        GetScenarioOptDataText = GetObjectiveCategoryName(.ObjectiveCategory) & " -- "
                        With ScenarioOptCtrl
                            For objCtr = 1 To .NumObjectiveCostTypes
                                If objCtr > 1 Then GetScenarioOptDataText = GetScenarioOptDataText & ", "
                                GetScenarioOptDataText = GetScenarioOptDataText & GetObjectiveCostTypeName(ScenarioOptCtrl.ObjectiveCostType(objCtr), False)
                            Next objCtr
                        End With
                    Case 6
                        GetScenarioOptDataText = ScenarioCostSettings.SystemLife & " " & ScenarioCostSettings.SystemLifeUnits
                    Case 7
                        GetScenarioOptDataText = ToSTR(ScenarioCostSettings.InterestRate) & " " & ScenarioCostSettings.RatePerPeriod
                        GetScenarioOptDataText = GetScenarioOptDataText & ", " & ToSTR(ScenarioCostSettings.InflationRate) & " " & ScenarioCostSettings.RatePerPeriod
                        GetScenarioOptDataText = GetScenarioOptDataText & ", " & ToSTR(ScenarioCostSettings.MaxInitialCost) & " " & ScenarioCostSettings.MaxInitialCostUnits
                End Select
            End If
        End With

    End Function

    ''' <summary>
    ''' Same scheme as WriteScenarioGSCControl, applied to the Excel export apply dictionary and its
    ''' heading.
    ''' </summary>
    Friend Sub WriteScenarioExcelExportApply(ByRef StreamWriter As System.IO.StreamWriter, ByRef ScenarioNum As Integer)

        If EXE_Mode Then On Error Resume Next
        Dim ExcelExportApplyHeader As String
        If (NumExcelExportApplyLines = 0) Then Exit Sub

        If (ScenarioNum = 1) Then
            ExcelExportApplyHeader = "[EXCEL EXPORT APPLY]"
        Else
            ExcelExportApplyHeader = "[EXCEL EXPORT APPLY -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If

        StreamWriter.WriteLine()
        StreamWriter.WriteLine(ExcelExportApplyHeader)
        For Each key In mvarExcelExportApplyData.Keys
            StreamWriter.WriteLine(key & " = " & mvarExcelExportApplyData(key))
        Next

    End Sub

    ''' <summary>
    ''' Same heading search and fallback as ReadScenarioGSCControl. The Excel export apply
    ''' dictionary is filled only when values were found.
    ''' </summary>
    Friend Sub ReadScenarioExcelExportApply(ByRef FileNum As Integer, ByRef ScenarioNum As Integer, ByRef ErrLocation As String)

        'Reads the data in the scenario Excel Export Apply block of the data file
        '------------------------------------------------------------------------
        If EXE_Mode Then On Error Resume Next
        ErrLocation = "Scenario Excel Export Apply Information"

        Dim Heading As String, NumValues As Integer
        If (ScenarioNum = 1) Then
            Heading = "[EXCEL EXPORT APPLY]"
            NEWLoadHeadingData(FileNum, Heading, NumValues, False, False, True)
            If (NumValues = 0) Then
                Heading = "[EXCEL EXPORT APPLY -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
                NEWLoadHeadingData(FileNum, Heading, NumValues, False, False, True)
            End If
        Else
            Heading = "[EXCEL EXPORT APPLY -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
            NEWLoadHeadingData(FileNum, Heading, NumValues, False, False, True)
        End If

        If NumValues > 0 Then
            ReturnLinesStoredAsDictionary(mvarExcelExportApplyData)
        End If

        ErrLocation = ""
    End Sub

    ''' <summary>
    ''' Returns the stored line only when LegPointer is in 1..mvarNumArchiveLegs and ArchiveNum is
    ''' in 1..mvarNumArchiveSets. Any other pair returns Nothing.
    ''' </summary>
    Friend Property LegArchiveData(LegPointer As Integer, ArchiveNum As Integer) As String
        Get
            If LegPointer > 0 And LegPointer <= mvarNumArchiveLegs And ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
                LegArchiveData = mvarLegArchiveData(LegPointer, ArchiveNum)
            End If
        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' Reads the "NumberOfArchiveLegs" count, then that many trimmed lines per archive set in
    ''' set-major order. Unlike the GSC readers, the array is sized directly from the count, so a
    ''' count of 0 gives a zero-row array and reads no lines. It returns -1 if the count cannot be
    ''' read.
    ''' </summary>
    Friend Function ReadScenarioArchiveLegData(ByVal FileNum As Integer) As Integer
        'Purpose:   This reads the leg archive data.
        '
        '   I/P:    FileNum             File to read to
        '
        '   O/P:    Function            Error code
        '       = -1    Fatal error
        '       = 0     No error
        '
        '------------------------------------------------------------------------
        If EXE_Mode Then On Error Resume Next

        Dim Result As Integer, LineStr As String
        Dim ErrNum As Integer, J As Integer, N As Integer

        Result = 0

        NEWReadNumberOfItems(FileNum, "NumberOfArchiveLegs", mvarNumArchiveLegs, ErrNum, False)

        If ErrNum <> 0 Then GoTo ERR1

        ReDim mvarLegArchiveData(mvarNumArchiveLegs, mvarNumArchiveSets)
        For J = 1 To mvarNumArchiveSets
            For N = 1 To mvarNumArchiveLegs
                LineStr = NewLineInput(FileNum)
                mvarLegArchiveData(N, J) = LineStr.Trim
            Next N
        Next J

        ReadScenarioArchiveLegData = Result
        Exit Function

ERR1:
        Result = -1
        ReadScenarioArchiveLegData = Result
    End Function

    ''' <summary>
    ''' Writes the leg count line, then each set's leg lines in the order ReadScenarioArchiveLegData
    ''' reads them back.
    ''' </summary>
    Friend Sub WriteScenarioArchiveLegData(ByRef StreamWriter As System.IO.StreamWriter)
        'Purpose:   This writes the leg archive data to the given text file stream.
        '
        '   I/P:    StreamWriter        Text file stream to write it to
        '
        '   O/P:
        '
        '------------------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next
        Dim N As Integer, NN As Integer
        'write the header...

        StreamWriter.WriteLine("NumberOfArchiveLegs= " & ToSTR(mvarNumArchiveLegs))

        For N = 1 To mvarNumArchiveSets
            For NN = 1 To mvarNumArchiveLegs
                StreamWriter.WriteLine(mvarLegArchiveData(NN, N))
            Next NN
        Next N

    End Sub

    ''' <summary>
    ''' Reports the leg count set by the last ReadScenarioArchiveLegData call. LegArchiveData uses
    ''' it as its upper bound.
    ''' </summary>
    Friend Overloads Property NumArchiveLegs() As Integer
        Get
            NumArchiveLegs = mvarNumArchiveLegs
        End Get
        Set(value As Integer)
        End Set
    End Property


    ''' <summary>
    ''' Reads the "NumberOfArchiveCostPipes" count, then that many trimmed lines per archive set
    ''' into mvarCostPipeArchiveData. Like the leg reader, it sizes the array directly from the
    ''' count and returns -1 when the count cannot be read.
    ''' </summary>
    Friend Function ReadScenarioArchiveCostPipeData(ByRef FileNum As Integer) As Integer
        'Purpose:   This reads the Cost Pipe archive data for Legs, and by extension, Nodes & Components.
        '
        '   I/P:    FileNum             File to read to
        '
        '   O/P:    Function            Error code
        '       = -1    Fatal error
        '       = 0     No error
        '
        '------------------------------------------------------------------------
        If EXE_Mode Then On Error Resume Next

        Dim Result As Integer, LineStr As String
        Dim ErrNum As Integer, J As Integer, N As Integer

        Result = 0

        NEWReadNumberOfItems(FileNum, "NumberOfArchiveCostPipes", mvarNumArchiveCostPipes, ErrNum, False)

        If ErrNum <> 0 Then GoTo ERR1

        ReDim mvarCostPipeArchiveData(mvarNumArchiveCostPipes, mvarNumArchiveSets)
        For J = 1 To mvarNumArchiveSets
            For N = 1 To mvarNumArchiveCostPipes
                LineStr = NewLineInput(FileNum)
                mvarCostPipeArchiveData(N, J) = LineStr.Trim
            Next N
        Next J

        ReadScenarioArchiveCostPipeData = Result
        Exit Function

ERR1:
        Result = -1
        ReadScenarioArchiveCostPipeData = Result
    End Function


End Class
