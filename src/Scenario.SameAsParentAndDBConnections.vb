Option Explicit On

Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Partial Friend Class Scenario
    'a full file path including the name of the file and extension
    'from last saved location, or the0 might be a path used in the save as dialog
    '(unsure about last part, especially for archive files with full path and name



    ''' <summary>
    ''' Rewrites each stored junction and pipe string in the current format, by parsing it as the
    ''' original application and version and then building it again. Cancelling stops part way,
    ''' leaving earlier entries converted and later ones still in the original format.
    ''' </summary>
    Friend Sub RebuildFullDataStrings(ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single)

        'for an app specific file (like a .grn file) convert the old file to the new file
        Dim PipeObj As Pipe_Cls = Nothing
        Dim NewJctType As Integer

        Dim OrigJctType As Integer
        Dim JctCount As Integer
        Dim PipeCount As Integer
        Dim TempDataString As String

        ' Slot 0 of JctObj holds the temporary junction. This makes sure the slot exists when the
        ' array has none.
        If MaxJctIndex = 0 Then ReDim JctObj(0)

        For JctCount = 0 To NumScenarioJctsTotal - 1
            ' Lets the cancel form process clicks during a long conversion.
            Application.DoEvents()
            If FormCancelGlobal IsNot Nothing Then If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Sub
            OrigJctType = mvarScenarioJctTypeTotal(JctCount)
            ' The type is converted before parsing. The object is initialised with the new type,
            ' while ParseData still receives the original type.
            NewJctType = ComponentData.GetJctTypeFromOtherApp(OrigFileAppNum, OrigFileVer, OrigJctType)
            mvarScenarioJctTypeTotal(JctCount) = NewJctType

            'fill TempDataString to get rid of any previous characters from data
            TempDataString = mvarScenarioJctDataTotal(JctCount)

            'do not bother copying in any data for deleted components
            If TempDataString.Substring(0, 7) = "DELETED" Then
                ' The stored string is left as it was; only entries that are not deleted get
                ' rewritten.
                TempDataString = ""
            Else
                JctObj(0) = New JunctionCommon
                With JctObj(0)
                    .ThisIsATempObj = True
                    .InitializeJctType(NewJctType)

                    ' Points at slot 0, where this temporary junction lives.
                    .SpecificJunctionType.ParentJctIndex = 0

                    ' Impulse files at version 4.0 or below go through ImpulseImport. All other
                    ' sources use the object's ParseData with the original app and version.
                    If OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 4.0 Then
                        ImpulseImport.ParseDataJctCommonFromImpulse(JctObj(0), TempDataString, False, OrigFileAppNum, OrigFileVer, OrigJctType)
                    Else
                        .ParseData(TempDataString, False, OrigFileAppNum, OrigFileVer, OrigJctType)
                    End If

                    mvarScenarioJctDataTotal(JctCount) = .BuildData(False, False)

                End With
                ' Slot 0 is cleared so the next junction starts from a new object.
                JctObj(0) = Nothing
            End If

        Next JctCount

        ' After the loop, slot 0 holds a new junction again. A cancel inside the junction loop
        ' returns before this line.
        JctObj(0) = New JunctionCommon

        For PipeCount = 0 To NumScenarioPipesTotal - 1
            Application.DoEvents()
            If FormCancelGlobal IsNot Nothing Then If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Sub
            'fill TempDataString to get rid of any previous characters from data
            TempDataString = mvarScenarioPipeDataTotal(PipeCount)

            'do not bother copying in any data for deleted components
            If TempDataString.StartsWith("DELETED") Then
                TempDataString = ""
            Else
                PipeObj = New Pipe_Cls
                With PipeObj
                    .ThisIsATempObj = True

                    If OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 4.0 Then
                        ImpulseImport.ParsePipeDataFromImpulse(PipeObj, TempDataString)
                    Else
                        .ParseData(TempDataString, OrigFileAppNum, OrigFileVer)
                    End If

                    ' Pipes use the same parse-then-build round trip as junctions.
                    mvarScenarioPipeDataTotal(PipeCount) = .BuildData(False)

                End With
                PipeObj = Nothing
            End If

        Next PipeCount

    End Sub

    ''' <summary>
    ''' Each section copies only when CopyLevel names it or is ALL. In EXE mode a failing assignment
    ''' is skipped and the following ones still run.
    ''' </summary>
    Friend Sub SetSolutionControlSettingsSameAsParent(ByRef CopyLevel As SolutionControlSameAsParentSection, SolutionControlData As AnalysisSetup.SolutionControlData)
        If EXE_Mode Then
            On Error Resume Next
        End If


        Select Case CopyLevel
            Case SolutionControlSameAsParentSection.Tolerance, SolutionControlSameAsParentSection.ALL
                With SolutionControlData.SolutionCtrlInfo
                    .PressureType = mvarParentSolutionCtrl.PressureType
                    .AbsPressureType = mvarParentSolutionCtrl.AbsPressureType
                    .AbsPressure = mvarParentSolutionCtrl.AbsPressure
                    .PressureUnits = mvarParentSolutionCtrl.PressureUnits
                    .RelPressure = mvarParentSolutionCtrl.RelPressure
                    .UseExhaustivePressureTolerance = mvarParentSolutionCtrl.UseExhaustivePressureTolerance

                    .TemperatureEnthalpyType = mvarParentSolutionCtrl.TemperatureEnthalpyType
                    .AbsTemperatureEnthalpy = mvarParentSolutionCtrl.AbsTemperatureEnthalpy
                    .TemperatureEnthalpyUnits = mvarParentSolutionCtrl.TemperatureEnthalpyUnits
                    .RelTemperatureEnthalpy = mvarParentSolutionCtrl.RelTemperatureEnthalpy

                    .FlowType = mvarParentSolutionCtrl.FlowType
                    .AbsFlowType = mvarParentSolutionCtrl.AbsFlowType
                    .AbsFlow = mvarParentSolutionCtrl.AbsFlow
                    .FlowUnits = mvarParentSolutionCtrl.FlowUnits
                    .RelFlow = mvarParentSolutionCtrl.RelFlow

                    .ConcentrationType = mvarParentSolutionCtrl.ConcentrationType
                    .AbsConcentration = mvarParentSolutionCtrl.AbsConcentration
                    .ConcentrationUnits = mvarParentSolutionCtrl.ConcentrationUnits
                    .RelConcentration = mvarParentSolutionCtrl.RelConcentration
                End With
        End Select

        Select Case CopyLevel
            Case SolutionControlSameAsParentSection.Relaxation, SolutionControlSameAsParentSection.ALL
                With SolutionControlData.SolutionCtrlInfo
                    .RelaxationType = mvarParentSolutionCtrl.RelaxationType
                    .FlowRelaxation = mvarParentSolutionCtrl.FlowRelaxation
                    .PressureRelaxation = mvarParentSolutionCtrl.PressureRelaxation
                    .ResistanceRelaxation = mvarParentSolutionCtrl.ResistanceRelaxation
                    .UseAutoRelaxWhenFixed = mvarParentSolutionCtrl.UseAutoRelaxWhenFixed
                End With

        End Select

        Select Case CopyLevel
            Case SolutionControlSameAsParentSection.Iterations, SolutionControlSameAsParentSection.ALL
                With SolutionControlData.SolutionCtrlInfo
                    .MaxIterations = mvarParentSolutionCtrl.MaxIterations
                    .Max_Local_Iterations = mvarParentSolutionCtrl.Max_Local_Iterations
                    .MaxIterBetweenFlowChangeLowering = mvarParentSolutionCtrl.MaxIterBetweenFlowChangeLowering
                    .SolverNonProgressIterations = mvarParentSolutionCtrl.SolverNonProgressIterations
                    .MatrixMethod = mvarParentSolutionCtrl.MatrixMethod
                    .ToleranceOnLocalIteration = mvarParentSolutionCtrl.ToleranceOnLocalIteration
                    .MaxLocalIterationRetries = mvarParentSolutionCtrl.MaxLocalIterationRetries
                    .KeepHistory = mvarParentSolutionCtrl.KeepHistory

                End With
        End Select

        Select Case CopyLevel
            Case SolutionControlSameAsParentSection.TemperaturePressureLimits, SolutionControlSameAsParentSection.ALL
                With SolutionControlData.SolutionCtrlInfo
                    .MaxTemperatureLimit = mvarParentSolutionCtrl.MaxTemperatureLimit
                    .MinTemperatureLimit = mvarParentSolutionCtrl.MinTemperatureLimit
                    .MaxMinTemperatureLimitUnits = mvarParentSolutionCtrl.MaxMinTemperatureLimitUnits

                    .MaxPressureLimit = mvarParentSolutionCtrl.MaxPressureLimit
                    .MinPressureLimit = mvarParentSolutionCtrl.MinPressureLimit
                    .MaxMinPressureLimitUnits = mvarParentSolutionCtrl.MaxMinPressureLimitUnits
                End With
        End Select

        If CopyLevel = SolutionControlSameAsParentSection.SolutionMethod Or CopyLevel = SolutionControlSameAsParentSection.ALL Then
            With SolutionControlData.SolutionCtrlInfo
                .UseRecommendedMethod = mvarParentSolutionCtrl.UseRecommendedMethod
                .SolutionMethod = mvarParentSolutionCtrl.SolutionMethod
                .MachSize = mvarParentSolutionCtrl.MachSize
                .LengthSegments = mvarParentSolutionCtrl.LengthSegments
                .LengthSegmentUnits = mvarParentSolutionCtrl.LengthSegmentUnits
                .IsothermalTemperature = mvarParentSolutionCtrl.IsothermalTemperature
                .IsothermalTemperatureUnits = mvarParentSolutionCtrl.IsothermalTemperatureUnits
                .IsothermalTemperatureDegR = mvarParentSolutionCtrl.IsothermalTemperatureDegR
                .NumInternalSectionsForSimpliedMethods = mvarParentSolutionCtrl.NumInternalSectionsForSimpliedMethods
                .UsePipeIsothermalWhenAvailable = mvarParentSolutionCtrl.UsePipeIsothermalWhenAvailable

                .UseLumpedMethodToInitialize = mvarParentSolutionCtrl.UseLumpedMethodToInitialize
                ' This must follow the SolutionMethod copy. For methods 6 and 7, the copied value
                ' is always replaced by False.
                If .SolutionMethod = 6 Or .SolutionMethod = 7 Then .UseLumpedMethodToInitialize = False
            End With
        End If

        Select Case CopyLevel
            Case SolutionControlSameAsParentSection.AdvancedControls, SolutionControlSameAsParentSection.ALL
                With SolutionControlData.SolutionCtrlInfo
                    .FlowBalance = mvarParentSolutionCtrl.FlowBalance
                    .EnergyBalance = mvarParentSolutionCtrl.EnergyBalance
                    .GSRelax = mvarParentSolutionCtrl.GSRelax
                    ' This is also copied in the Iterations section, so ALL writes it twice with
                    ' the same parent value.
                    .MaxIterBetweenFlowChangeLowering = mvarParentSolutionCtrl.MaxIterBetweenFlowChangeLowering
                    .VsmMultiplier = mvarParentSolutionCtrl.VsmMultiplier
                    .NumPipeThermSections = mvarParentSolutionCtrl.NumPipeThermSections
                    .NumHEXThermSections = mvarParentSolutionCtrl.NumHEXThermSections
                    .CheckRelaxResistance = mvarParentSolutionCtrl.CheckRelaxResistance
                    .ResistanceTol = mvarParentSolutionCtrl.ResistanceTol
                    .DisableEnthalpyMatchLogic = mvarParentSolutionCtrl.DisableEnthalpyMatchLogic
                    .UseImprovedStagStaticMethod = mvarParentSolutionCtrl.UseImprovedStagStaticMethod
                    .PressureMinAllowed = mvarParentSolutionCtrl.PressureMinAllowed

                    .KnownCvxTTurbulentTolerance = mvarParentSolutionCtrl.KnownCvxTTurbulentTolerance
                End With
        End Select
    End Sub


    ''' <summary>
    ''' Values come from the parent's solution control data. Only AdvancedParameters,
    ''' HeatTransferSectioning and ALL_SECTIONS_IN_GROUP change MiscData.
    ''' </summary>
    Friend Sub SetMiscSettingsSameAsParent(Section As AnalysisSetup.Section, ByRef MiscData As AnalysisSetup.MiscData)

        If EXE_Mode Then
            On Error Resume Next
        End If

        If Section = AnalysisSetup.Section.AdvancedParameters Or Section = AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Then
            With MiscData
                .FlowBalance = mvarParentSolutionCtrl.FlowBalance
                .EnergyBalance = mvarParentSolutionCtrl.EnergyBalance
                .CheckRelaxResistance = mvarParentSolutionCtrl.CheckRelaxResistance
                .ResistanceTol = mvarParentSolutionCtrl.ResistanceTol
                .DisableEnthalpyMatchLogic = mvarParentSolutionCtrl.DisableEnthalpyMatchLogic
                .UseImprovedStagStaticMethod = mvarParentSolutionCtrl.UseImprovedStagStaticMethod
                .PressureMinAllowed = mvarParentSolutionCtrl.PressureMinAllowed

                .KnownCvxTTurbulentTolerance = mvarParentSolutionCtrl.KnownCvxTTurbulentTolerance

            End With
        End If

        If Section = AnalysisSetup.Section.NFPA Or Section = AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Then
        End If

        If Section = AnalysisSetup.Section.HeatTransferSectioning Or Section = AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Then
            With MiscData
                .NumPipeThermSections = mvarParentSolutionCtrl.NumPipeThermSections
                .NumHEXThermSections = mvarParentSolutionCtrl.NumHEXThermSections
            End With

        End If

        If Section = AnalysisSetup.Section.ArtificialTransientDetection Or Section = AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Then
            With mvarParentTransientControlData


            End With

        End If

        If Section = AnalysisSetup.Section.Threading Or Section = AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Then

        End If
    End Sub

    ''' <summary>
    ''' DBMatch works inverted. True means a difference from the parent was found and the connection
    ''' lines must be rewritten. False means nothing differs, and the method returns at the check
    ''' after the comparison.
    ''' </summary>
    Private Sub SetUpDBConnections(Optional ByRef SettingToParent As Boolean = False)
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim DBMatch As Boolean = False
        Dim LongDBToCheck As String
        Dim LongParentDB As String
        Dim ParseData As String
        Dim TempStr As String
        Dim nLines As Integer
        Dim Line As Integer
        Dim LineCounter As Integer
        Dim DBCounter As Integer
        Dim ChangedSystemDatabases As Boolean
        Dim DBConnectionLine() As String
        Dim DBConnectionData() As String

        '   Check for no scenario Database Connections
        If mvarNumScenarioDBConnects = 0 Then
            Exit Sub
        End If

        'Does the number of scenario databases match the number of parent databases?
        If ComponentData.NumDatabases - ComponentData.NumStaticDatabases <> mvarNumScenarioDBConnects Then
            ' A different count always forces a rewrite without comparing contents.
            DBMatch = True
        ElseIf SettingToParent Then
            DBMatch = True
        Else
            'number of databases match so check values
            'in databases
            For LineCounter = ComponentData.NumStaticDatabases + 1 To ComponentData.NumDatabases
                With ComponentData.DatabaseObj(LineCounter)
                    DBCounter = 0
                    'Find this database
                    For scenDBCounter = 1 To mvarNumScenarioDBConnects
                        ' Matching is by Description only, and the first scenario entry with that
                        ' description is the one compared.
                        If .Description = ScenarioDBObjs(scenDBCounter).Description Then
                            DBCounter = scenDBCounter
                            Exit For
                        End If

                    Next
                    'If Database description not found - exit with
                    'Database match = false
                    If DBCounter = 0 Then
                        DBMatch = True
                        Exit For
                    End If


                    LongDBToCheck = ScenarioDBObjs(DBCounter).BuildDBString
                    LongParentDB = .BuildDBString

                    ParseData = ScenarioDBObjs(DBCounter).BuildScenarioData(2, 1, LongDBToCheck, 1, LongParentDB, 0, "")

                    'Check each Database information against it's counterpart
                    'If all values are the same the DBMatch = false
                    If Not CommonStrings.AreAllFieldsNull(ParseData, 0) Then
                        DBMatch = True
                    End If

                End With
                ' One differing database is enough, so the remaining ones are not compared.
                If DBMatch Then Exit For

            Next
        End If
        If Not DBMatch Then Exit Sub    'we didn't detect any difference so just quit


        ' Index 0 is never used, index 1 holds the count line, and indexes 2 to count+1 hold
        ' databases. For example, 3 connections use indexes 0 to 4.
        ReDim DBConnectionLine(mvarNumScenarioDBConnects + 1)
        ReDim DBConnectionData(mvarNumScenarioDBConnects + 1)


        DBConnectionLine(1) = "Number of Databases"
        DBConnectionData(1) = ToSTR(mvarNumScenarioDBConnects)
        'set the next database line to reference - DO NOT INCLUDE UnitsDatabase or HEXLibrary
        'in this procedure - ONLY General Purpose Databases are set up in this procedure.
        Line = 1
        ' Lines are written grouped by category: category 1 first, then categories 2, 3 and 4 in
        ' stored order, then category 5. Other categories are never written. Database numbers are
        ' Line - 1, so the first line written is Database1.
        For LineCounter = 1 To mvarNumScenarioDBConnects
            If ScenarioDBObjs(LineCounter).DBCategory = 1 Then
                Line += 1
                DBConnectionLine(Line) = "Database" & ToSTR(Line - 1)
                DBConnectionData(Line) = ScenarioDBObjs(LineCounter).BuildDBString
            End If
        Next

        ChangedSystemDatabases = False
        For LineCounter = 1 To mvarNumScenarioDBConnects
            'Get a database object of this parent and child database that is
            'being checked.
            If ScenarioDBObjs(LineCounter).DBCategory = 2 Then
                Line += 1
                DBConnectionLine(Line) = "Database" & ToSTR(Line - 1)
                DBConnectionData(Line) = ScenarioDBObjs(LineCounter).BuildDBString
            ElseIf ScenarioDBObjs(LineCounter).DBCategory = 3 And MeansCostDataAvailable Then
                Line += 1
                DBConnectionLine(Line) = "Database" & ToSTR(Line - 1)
                DBConnectionData(Line) = ScenarioDBObjs(LineCounter).BuildDBString
            ElseIf ScenarioDBObjs(LineCounter).DBCategory = 3 And Not ChangedSystemDatabases Then
                TempStr = "You cannot connect to a Means Cost Library beacuse you do not have a valid license for it."
                ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ChangedSystemDatabases = True

            ElseIf ScenarioDBObjs(LineCounter).DBCategory = 4 Then
                Line += 1
                DBConnectionLine(Line) = "Database" & ToSTR(Line - 1)
                DBConnectionData(Line) = ScenarioDBObjs(LineCounter).BuildDBString
            End If
        Next

        'set the next database line to reference - DO NOT INCLUDE UnitsDatabase or HEXLibrary
        'in this procedure - ONLY General Purpose Databases are set up in this procedure.
        For LineCounter = 1 To mvarNumScenarioDBConnects
            If ScenarioDBObjs(LineCounter).DBCategory = 5 Then
                Line += 1
                DBConnectionLine(Line) = "Database" & ToSTR(Line - 1)
                DBConnectionData(Line) = ScenarioDBObjs(LineCounter).BuildDBString
            End If
        Next
        If ChangedSystemDatabases Then
            ' Only a skipped category 3 entry reaches here. The count becomes the number of
            ' database lines actually written. For example, 4 connections with one skipped end
            ' with Line = 4 and a count of 3.
            DBConnectionData(1) = ToSTR(Line - 1)   'set number of Databases to value without those added in above errors

        End If

        nLines = Line
        PutLinesStored(nLines, DBConnectionLine, DBConnectionData)

        TempStr = "Reading Database Connections"
        DBConnectRead(0, TempStr)
        ' Any text left in TempStr after the read is reported as an error message.
        If Not String.IsNullOrEmpty(TempStr) Then DispErrMsg(TempStr, appNumbers.appNumberCurrent, 0, "")
        ' When setting to the parent, the indexes are not rebuilt.
        If SettingToParent Then Exit Sub


        'Rebuild proper references to databases in Global DatabaseObj Array
        'This procedure makes sure that all Databases used in analysis point to a unique Database connection
        RebuildIndexes()


    End Sub

    ''' <summary>
    ''' A full build stores every current dynamic database in the dictionary. Otherwise only entries
    ''' that differ from the parent are stored, plus parent entries the scenario lacks, marked with
    ''' "-1,".
    ''' </summary>
    Friend Sub UpdateCurrentScenarioDBConnections(Optional ByRef ForceFullBuild As Boolean = False)
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim FullBuild As Boolean = False

        'update a scenario's own data set the scenario's DB data in the form of a Dictionary (mvarNumDBConnections, mvarDBConnection()
        'from the current Database connection data that has been read into the code
        Dim ParentDBFlag() As Boolean
        Dim scenDBCounter As Integer
        Dim DBCounter As Integer
        Dim LongDBToCheck As String
        Dim LongParentDB As String
        Dim ChangedIndex As Integer
        Dim TempLongData As String
        Dim ParseData As String
        Dim desiredCategory As Integer
        Dim pDBCounter As Integer
        'dim to check to see if this file's index is 1 which holds the current database
        If ComponentData.ScenarioMgr.GetScenarioIndex(FullPath) = 1 Then
            FullBuild = True
        Else
            If ForceFullBuild Then
                FullBuild = True
            Else
                If Me.DisconnectedFlag Then
                    FullBuild = True
                End If
            End If
        End If
        'Build the  scenario database array, using the parent database connection information array.
        mvarNumScenarioDBConnects = ComponentData.NumDatabases - ComponentData.NumStaticDatabases
        ' Entries are new DatabaseObject instances parsed from each database string. Slot 0 is
        ' unused.
        ReDim ScenarioDBObjs(mvarNumScenarioDBConnects)
        Dim ScenarioDBCount = 0
        For DBCounter = ComponentData.NumStaticDatabases + 1 To ComponentData.NumDatabases
            ScenarioDBCount += 1
            With ComponentData.DatabaseObj(DBCounter)
                TempLongData = .BuildDBString
                ScenarioDBObjs(ScenarioDBCount) = New DatabaseObject
                ScenarioDBObjs(ScenarioDBCount).ParseDBInfo(TempLongData, "", False)
            End With
        Next
        If FullBuild Then
            If mvarNumScenarioDBConnects > 0 Then
                If mvarDBConnection.ContainsKey(ToUpperAFT("Number of Databases")) Then
                    mvarDBConnection(ToUpperAFT("Number of Databases")) = ToSTR(mvarNumScenarioDBConnects)
                Else
                    mvarDBConnection.Add(ToUpperAFT("Number of Databases"), ToSTR(mvarNumScenarioDBConnects))
                End If
                For DBCounter = 1 To mvarNumScenarioDBConnects
                    If mvarDBConnection.ContainsKey(ToUpperAFT("Database" & ToSTR(DBCounter))) Then
                        mvarDBConnection(ToUpperAFT("Database" & ToSTR(DBCounter))) = ScenarioDBObjs(DBCounter).BuildDBString
                    Else
                        mvarDBConnection.Add(ToUpperAFT("Database" & ToSTR(DBCounter)), ScenarioDBObjs(DBCounter).BuildDBString)
                    End If
                Next
            Else
                ' With no dynamic databases the dictionary is emptied, count entry included.
                mvarDBConnection.Clear()
            End If

        Else
            'only update if the databases are different

            'Change any database connections the same - do not update those database connections
            ReDim ParentDBFlag(mvarNumParentDBConnects)
            For DBCounter = 1 To mvarNumParentDBConnects
                ParentDBFlag(DBCounter) = False
            Next
            ' Walking categories 1 to 5 stores differing entries in category order. Entries with
            ' any other category are never stored.
            For desiredCategory = 1 To 5
                'For every child database (Scenario), search through all of the parent databases with the desired Database.Category.
                For scenDBCounter = 1 To mvarNumScenarioDBConnects
                    'Get a database object of this parent and child database that is
                    'being checked.
                    If ScenarioDBObjs(scenDBCounter).DBCategory <> desiredCategory Then Continue For
                    ChangedIndex = 0
                    'search through ALL parent databases: none match
                    For pDBCounter = 1 To mvarNumParentDBConnects
                        'Find this database
                        If ScenarioDBObjs(scenDBCounter).Description = mvarParentDBObjs(pDBCounter).Description Then
                            ' Marks the parent entry as still present, so the loop below does not
                            ' write it as removed.
                            ParentDBFlag(pDBCounter) = True
                            ChangedIndex = pDBCounter
                            Exit For
                        End If
                        'Continue searching through remaining parent databases
                    Next pDBCounter

                    If ChangedIndex > 0 Then
                        'When this description has been found then modify the scenario's
                        'Database so that it matches the parent's Database if they are the same
                        LongDBToCheck = ScenarioDBObjs(scenDBCounter).BuildDBString
                        LongParentDB = mvarParentDBObjs(ChangedIndex).BuildDBString

                        ParseData = ScenarioDBObjs(scenDBCounter).BuildScenarioData(2, 1, LongDBToCheck, 1, LongParentDB, 0, "")

                        'if they are all the same then do not copy into
                        'the scenariosDBConnects Dictionary
                        If Not CommonStrings.AreAllFieldsNull(ParseData, 0) Then
                            ChangedIndex = 0
                        End If
                    End If

                    ' Written when no parent entry has the same description or when its contents
                    ' differ. Dictionary.Add throws on an existing key, so NumDBConnectionLines
                    ' must give a new key on each call.
                    If ChangedIndex = 0 Then mvarDBConnection.Add("Database" & ToSTR(NumDBConnectionLines), ScenarioDBObjs(scenDBCounter).BuildDBString)

                Next scenDBCounter
            Next desiredCategory

            'Get the database description, search for the description in the line.  It is assumed to be the last
            'item in the line.  Then add "-1, " before it.

            For DBCounter = 1 To mvarNumParentDBConnects
                ' Parent entries that no scenario entry matched by description.
                If ParentDBFlag(DBCounter) = False Then
                    LongParentDB = mvarParentDBObjs(DBCounter).BuildDBString
                    ' IndexOf returns -1 when the description is not found in the string.
                    ChangedIndex = CInt(LongParentDB.IndexOf(mvarParentDBObjs(DBCounter).Description))
                    TempLongData = "-1," & RightX(LongParentDB, ChangedIndex)
                    mvarDBConnection.Add("Database" & ToSTR(NumDBConnectionLines), TempLongData)

                End If

            Next

            ' One line or fewer means only the count line would remain.
            If NumDBConnectionLines <= 1 Then
                mvarDBConnection.Remove(ToUpperAFT("Number of Databases"))
                mvarDBConnection.Item("Number of Databases") = ToSTR(0)
            Else
                'Clean up the mvarDBConnection to make sure there aren't any NULL values
                CleanDatabaseConnectionsDictionary()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Drops repeated connection strings and the count entry, then renumbers. The first key
    ''' enumerated keeps a repeated string. For example, three entries with two equal strings leave
    ''' "Number of Databases" = "2", DATABASE1 and DATABASE2.
    ''' </summary>
    Private Sub CleanDatabaseConnectionsDictionary()
        Dim tempDictionary As New Dictionary(Of String, String)
        'Copy over every distinct connection except the number of databases entry
        For Each keyValue In mvarDBConnection.Keys
            If Not tempDictionary.ContainsValue(mvarDBConnection(keyValue)) And
            Not (keyValue = "Number of Databases" Or keyValue = ToUpperAFT("Number of Databases")) Then
                tempDictionary.Add(keyValue, mvarDBConnection(keyValue))

            End If
        Next
        'Clear mvarDBConnection info, set the number of databases and renumber the
        'remaining connections.
        mvarDBConnection.Clear()
        mvarDBConnection("Number of Databases") = ToSTR(tempDictionary.Count)

        For Each keyValue In tempDictionary.Keys
            ' Count already includes the count entry, so numbering starts at DATABASE1.
            mvarDBConnection("DATABASE" & CStr(mvarDBConnection.Count)) = tempDictionary(keyValue)
        Next
    End Sub

    ''' <summary>
    ''' Stores two comma-separated lists, under "&lt;class&gt; Order" and "&lt;class&gt; Units".
    ''' Positions line up, so the nth unit belongs to the nth ParamID. Entries 1 to NumParamsUsed
    ''' are read, and zero gives empty strings. For example, IDs 4 and 9 with units "m" and "s" give
    ''' "4,9" and "m,s".
    ''' </summary>
    Private Sub AddOutputParameterToLists(NumParamsUsed As Integer, CurrentOutputDisplayStruct() As ComponentData.OutputDisplayStruct, OutputClassName As String)
        Dim paramBuilder As New Text.StringBuilder
        For paramIDIndex = 1 To NumParamsUsed
            If paramIDIndex > 1 Then paramBuilder.Append(",")
            paramBuilder.Append(ToSTR(CurrentOutputDisplayStruct(paramIDIndex).ParamID))
        Next
        ' Add throws if this class name was already recorded.
        mvarOutputData.Add(OutputClassName & " Order", paramBuilder.ToString())

        paramBuilder.Clear()
        For paramCount = 1 To NumParamsUsed
            If paramCount > 1 Then paramBuilder.Append(",")
            paramBuilder.Append(CurrentOutputDisplayStruct(paramCount).OutputDisplayUnits)
        Next
        mvarOutputData.Add(OutputClassName & " Units", paramBuilder.ToString())
    End Sub

End Class
