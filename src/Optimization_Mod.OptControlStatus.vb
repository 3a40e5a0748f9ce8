' Checks the sizing and cost-calculation setup and records the result in seven check slots,
' numbered 0 to 6, each holding a pass flag and a list of messages. SetOptControlStatus passes
' these slots to the sizing panel and to an indexed FORMMDI entry. Which checks run depends on
' whether automated sizing is used, on the optimization level and on the objective category, all
' read from shared globals such as OptimizationData, CostSettings, the pipe and junction arrays
' and the design requirement sets. GetSizingCostString supplies the objective label used in
' messages, and GetNumCostDBs counts cost-capable databases for "%ALL%" library checks.
' CheckCostReportConsistency and SetCostReportParamAvailibility change which cost report
' parameters are kept, or marked with DisplayStatus -1, for the chosen category and cost mode.
#Region "Option Statements"
Option Strict Off
Option Explicit On
#End Region

Partial Module Optimization_Mod

    ''' <summary>
    ''' Status and ErrorMessage are parallel arrays. A check only ever sets its slot to False and
    ''' appends text, so a slot stays True unless some check fails. The checks cover cost settings
    ''' in slot 0, objects chosen for sizing or the report in slot 1, candidate sets in slot 2,
    ''' design requirements in slot 3 and cost libraries in slot 4. Nothing below sets slots 5 or 6
    ''' to False, so they always pass and always get the closing "All ... items defined." message.
    ''' </summary>
    Friend Sub SetOptControlStatus()

        'UPGRADE_WARNING: Array has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED7F7D-F8CF-43D0-BC5C-8A0DE4A82B90"'
        Dim ErrorMessage(6) As List(Of String)

        Dim LoopC, i As Integer

        ' Each list has to be created before any check calls Add, because the elements of a new
        ' array of List start as Nothing.
        For LoopC = 0 To 6
            ErrorMessage(LoopC) = New List(Of String)()
        Next LoopC

        Dim ResultStatus As Boolean
        Dim CostExists As Boolean
        Dim EnergyCostExists As Boolean

        ' When EXE_Mode is set, a runtime error skips to the next statement instead of stopping
        ' the sub. A failing check therefore leaves its slot as it was at that point, and the
        ' remaining checks still run.
        If EXE_Mode Then On Error Resume Next

        ''Setup Error Checking as either good, or set it to bad
        Dim Status(6) As Boolean
        ' Every slot starts as passing, so an area with no applicable checks reports as defined.
        For i = 0 To 6
            Status(i) = True
        Next i
        ''Check whether values are good or bad

        If IsAutomatedSizingUsedAny() Then 'Optimization is being done For more stuff.

            ' With no optimization level, none of the slot 0 cost checks run and slot 0 stays
            ' True.
            If OptimizationData.OptimizeLevel = GlobalDeclarations.optlevelEnum.optlevelNone Then
            Else
                With OptimizationData
                    If .ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
                        'Always have a Engineering Objective defined 
                    ElseIf .ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then

                        EnergyCostExists = False
                        CostExists = False

                        'Make sure a cost type is selected
                        If .NumObjectiveCostTypes <= 0 And (.OptimizeLevel = GlobalDeclarations.optlevelEnum.optlevelContinous Or .OptimizeLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete) Then  'Resizing, but no cost settings defined
                            Status(0) = False
                            ErrorMessage(0).Add("'Perform Sizing' is selected, but no costs have been included in the sizing objective.")
                        End If

                        ' The cost-report-only level needs at least one info-only cost type, for
                        ' the same reason.
                        If .InfoOnlyCostTypes.Count <= 0 And .OptimizeLevel = optlevelEnum.optlevelCostReportOnly Then
                            Status(0) = False
                            ErrorMessage(0).Add("'Calculate Cost, Do Not Size' is selected, but no costs have been included in the cost report.")
                        End If


                        ''First, check for definition of Energy cost and system Life
                        ''They can either be from the objective cost list, or they can be from the cost report only list


                        If .OptimizeLevel = GlobalDeclarations.optlevelEnum.optlevelContinous Or .OptimizeLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete Then
                            'Check the Objective cost list (this list is not included in Automated sizing runs
                            Dim LoopC1 As Integer
                            ' The objective cost list is 1-based, up to NumObjectiveCostTypes. An
                            ' Operation cost type sets both flags, so an energy cost also counts
                            ' as a recurring cost that needs a system life.
                            For LoopC1 = 1 To .NumObjectiveCostTypes
                                If .ObjectiveCostType(LoopC1) = optobjCostTypeEnum.optobjCostTypeOperation Then
                                    CostExists = True
                                    EnergyCostExists = True
                                End If
                            Next

                            If .InfoOnlyCostTypes.Contains(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation) Then
                                CostExists = True
                                EnergyCostExists = True
                            End If
                        Else
                            ' At the cost-report-only level the objective list is ignored, and
                            ' only the info-only list is searched.
                            If .InfoOnlyCostTypes.Contains(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation) Then
                                CostExists = True
                                EnergyCostExists = True
                            End If

                        End If


                        'Check both lists for a Recurring cost type (this is sufficient as the system adds in 
                        'recurring cost types automatically
                        If .OptimizeLevel = GlobalDeclarations.optlevelEnum.optlevelContinous Or .OptimizeLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete Then
                            Dim LoopC1 As Integer
                            ' A Maintenance cost type sets only CostExists. For example, a
                            ' discrete run with the objective list {Maintenance} and no info-only
                            ' types leads to system life being checked but not the energy cost
                            ' settings.
                            For LoopC1 = 1 To .NumObjectiveCostTypes
                                If .ObjectiveCostType(LoopC1) = optobjCostTypeEnum.optobjCostTypeMaintenance Then
                                    CostExists = True
                                End If
                            Next

                            If .InfoOnlyCostTypes.Contains(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance) Then
                                CostExists = True
                            End If
                        Else
                            If .InfoOnlyCostTypes.Contains(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance) Then
                                CostExists = True
                            End If

                        End If


                        'Now check the validity of the cost settings
                        If EnergyCostExists Then

                            With CostSettings
                                ' Energy cost units and value are validated only when the energy
                                ' cost source is internal; other sources skip these three checks.
                                If .EnergyCostSource = CostSourceTypeEnuM.CostSourceInternal Then
                                    If Not UnitsExist(.EnergyCostUnits) Then
                                        Status(0) = False
                                        ErrorMessage(0).Add("No units given for Energy Cost.")
                                    End If

                                    If Not UnitsExist(.EnergyCostPerUnits) Then
                                        Status(0) = False
                                        ErrorMessage(0).Add("No units given for Energy Cost Per.")
                                    End If

                                    ' The test is written as Not > 0.0, so zero, negative values
                                    ' and NaN all fail.
                                    If Not .EnergyCostValue > 0.0 Then
                                        Status(0) = False
                                        ErrorMessage(0).Add("Energy Cost value is invalid.")
                                    End If
                                End If
                            End With
                        End If

                        If CostExists Then
                            With CostSettings
                                ' A recurring cost of either kind needs both system life units and
                                ' a system life period.
                                If Not UnitsExist(.SystemLifeUnits) Then
                                    ErrorMessage(0).Add("Recurring cost types are included, but system life units have not been specified.")
                                    Status(0) = False
                                End If

                                ' A negative SystemLife is reported as not specified and zero gets
                                ' its own message; only a positive value passes.
                                If .SystemLife < 0 Then
                                    ErrorMessage(0).Add("Recurring cost types are included, but the system life period has not been specified.")
                                    Status(0) = False
                                ElseIf .SystemLife = 0 Then
                                    ErrorMessage(0).Add("System life cannot be 0.")
                                    Status(0) = False
                                End If

                            End With
                        End If



                        ' A MaxInitialCost of zero or less means no initial cost limit, so units
                        ' are required only when a positive limit is set.
                        If CostSettings.MaxInitialCost > 0.0 Then
                            If UnitsExist(CostSettings.MaxInitialCostUnits) Then

                            Else
                                Status(0) = False
                                ErrorMessage(0).Add("Initial Cost Limit is selected, but no units were given.")
                            End If
                        End If
                    Else
                        ' An objective category that is neither engineering nor monetary fails
                        ' slot 0 without adding a message.
                        Status(0) = False
                    End If
                End With
            End If
        Else    'Do Not Differentiate Optimization from Cost Calc Only

            ' Without automated sizing, slot 0 depends only on the cost calculation mode and
            ' CostSettings.
            If (FORMMDI.costcalcMode = costcalcmodeEnum.costcalcDoNotCalc) Then
                Status(0) = True
            Else
                With CostSettings
                    If .CostLevel = GlobalDeclarations.optlevelEnum.optlevelNone Then                       'No Optimization Selected
                        Status(0) = True            ' nothing needs to be done
                    Else

                        ' A CostDataType of zero or a NumCostTypes of zero fails slot 0 without
                        ' adding a message.
                        If (.CostDataType = 0) Then
                            Status(0) = False
                        End If

                        If (.NumCostTypes = 0) Then
                            Status(0) = False
                        End If

                        CostExists = False


                        If (.CostDataType = optobjCategoryEnum.optobjCatMonetary) Then

                            For LoopC = 1 To .NumCostTypes
                                If .CostType(LoopC) = optobjCostTypeEnum.optobjCostTypeMaintenance Then CostExists = True
                                If .CostType(LoopC) = optobjCostTypeEnum.optobjCostTypeOperation Then CostExists = True
                            Next LoopC
                        End If

                    End If

                End With
            End If
        End If


        ' Slot 1 requires that at least one object takes part at the selected level. Each search
        ' stops at the first match, and an empty model (a MaxPipeIndex of 0) always fails.
        If IsAutomatedSizingUsedAny() Then
            If ((OptimizationData.OptimizeLevel = optlevelEnum.optlevelDiscrete) Or (OptimizationData.OptimizeLevel = optlevelEnum.optlevelContinous)) Then
                If (OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering) Then



                    'At least one pipe has to be sized
                    ResultStatus = False
                    For i = 1 To MaxPipeIndex
                        ' This relies on the enum ordering: a flag above CostReportOnly counts as
                        ' the pipe being sized.
                        If (PipeObj(i).OptimizeFlag > optlevelEnum.optlevelCostReportOnly) Then
                            ResultStatus = True
                            Exit For
                        End If
                    Next

                    If Not ResultStatus Then
                        Status(1) = False
                        ErrorMessage(1).Add("'Perform Sizing' Objective is selected, but no pipes are set to Automatically Size.")

                    End If
                Else        'OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary

                    ResultStatus = False
                    For i = 1 To MaxPipeIndex
                        If PipeObj(i).OptimizeFlag > optlevelEnum.optlevelCostReportOnly Then
                            ResultStatus = True
                            Exit For
                        End If
                    Next

                    ' For monetary sizing a sized junction also satisfies the check, so junctions
                    ' are searched only when no pipe was found.
                    If Not ResultStatus Then
                        For i = 1 To MaxJctIndex
                            If JctObj(i).SpecificJunctionType.OptimizeFlag > optlevelEnum.optlevelCostReportOnly Then
                                ResultStatus = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not ResultStatus Then
                        Status(1) = False
                        ErrorMessage(1).Add("'Perform Sizing' Objective is selected, but no objects are set to Automatically Size.")
                    End If
                End If
            ElseIf OptimizationData.OptimizeLevel = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly Then
                If (OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering) Then
                    ResultStatus = False
                    For i = 1 To MaxPipeIndex
                        ' For a report-only run an object counts when its flag is above None,
                        ' unless it is marked DependentDesignCase.
                        If (PipeObj(i).OptimizeFlag > GlobalDeclarations.optlevelEnum.optlevelNone) And Not (PipeObj(i).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase) Then
                            ResultStatus = True
                            Exit For
                        End If
                    Next

                    If Not ResultStatus Then
                        Status(1) = False
                        ' The label comes from GetSizingCostString(False). For example, an
                        ' engineering objective whose first cost type is PipeWeight gives "'Pipe
                        ' Weight Report Only' Objective is selected, but no pipes are included in
                        ' the Pipe Weight Report."
                        ErrorMessage(1).Add("'" & GetSizingCostString(False) & " Report Only' Objective is selected, but no pipes are included in the " & GetSizingCostString(False) & " Report.")
                    End If
                Else
                    ResultStatus = False
                    For i = 1 To MaxPipeIndex
                        If (PipeObj(i).OptimizeFlag > GlobalDeclarations.optlevelEnum.optlevelNone) And Not (PipeObj(i).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase) Then
                            ResultStatus = True
                            Exit For
                        End If
                    Next

                    If Not ResultStatus Then    'NO pipes are set
                        For i = 1 To MaxJctIndex
                            If (JctObj(i).SpecificJunctionType.OptimizeFlag > optlevelEnum.optlevelNone) And Not (JctObj(i).SpecificJunctionType.OptimizeFlag = optlevelEnum.optlevelDependentDesignCase) Then
                                ResultStatus = True
                                Exit For
                            End If
                        Next
                    End If

                    If Not ResultStatus Then
                        Status(1) = False
                        ErrorMessage(1).Add("'" & GetSizingCostString(False) & " Report Only' Objective is selected, but no objects are included in the " & GetSizingCostString(False) & " Report.")
                    End If
                End If


            End If
        End If

        Status(2) = True        'Sizing Constraints
        Status(4) = True        'Sizing Objectives

        If ((OptimizationData.OptimizeLevel = optlevelEnum.optlevelDiscrete) Or (OptimizationData.OptimizeLevel = optlevelEnum.optlevelContinous)) Then
            'Check for a candidate set assignment for each pipe being sized
            For i = 1 To MaxPipeIndex
                ' A pipe with an empty or "None" range name has no candidate set. This is an error
                ' in slot 2 only when its flag is above CostInObjective. A report-only pipe in the
                ' same state is checked for a cost library instead, and any error goes to slot 4.
                If PipeObj(i).PipeSizeRangeName = "" Or PipeObj(i).PipeSizeRangeName = "None" Then
                    If PipeObj(i).OptimizeFlag > optlevelEnum.optlevelCostInObjective Then
                        ErrorMessage(2).Add(PipeObj(i).NumberAndName(True, 1, False) & " is being sized, but has no candidate set assigned.")
                        Status(2) = False
                    ElseIf PipeObj(i).OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly And PipeObj(i).NumCostDBsUsed = 0 Then
                        If (OptimizationData.OptimizeLevel <> optlevelEnum.optlevelNone) Then
                            ErrorMessage(4).Add(PipeObj(i).NumberAndName(True, 1, False) & " is being included in the cost report, but has no cost library assigned.")
                            Status(4) = False
                        End If
                    End If

                End If

            Next
        End If

        If (OptimizationData.OptimizeLevel = optlevelEnum.optlevelContinous) Or (OptimizationData.OptimizeLevel = optlevelEnum.optlevelDiscrete) Then
            If (OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary) Then

                ' Each pipe size range, indexed 1 to NumberOfProjectPipeSizeRanges, needs at least
                ' one cost library. When its first library description is "%ALL%", at least one
                ' database with cost fields connected must exist, as counted by
                ' GetNumCostDBs(False).
                For LoopC = 1 To NumberOfProjectPipeSizeRanges
                    With PipeSizeRange(LoopC)
                        If .NumCostDBsUsed = 0 Then
                            ErrorMessage(4).Add(PipeSizeRange(LoopC).Name & " does not have a cost library assigned.")
                            Status(4) = False
                        Else
                            If .CostDBDesc(1) = "%ALL%" Then
                                If GetNumCostDBs(False) <= 0 Then
                                    Status(4) = False
                                    ErrorMessage(4).Add(PipeSizeRange(LoopC).Name & " does not have a cost library assigned.")

                                End If
                            End If

                        End If

                    End With
                Next

                'Now do for the rest of the pipes not in a pipe size range
                For LoopC = 1 To MaxPipeIndex
                    If PipeObj(LoopC).OptimizeFlag <> GlobalDeclarations.optlevelEnum.optlevelNone Then
                        ' A group index below 1 means the pipe is in no size range. Pipes that are
                        ' in a range were covered by the range loop above, so only these are
                        ' checked one by one.
                        If GetGroupIndexFromPipeIndex(LoopC) < 1 Then

                            If PipeObj(LoopC).NumCostDBsUsed = 0 Then
                                ErrorMessage(4).Add(PipeObj(LoopC).NumberAndName(True, 1, False) & " does not have a cost library assigned.")
                                Status(4) = False
                            Else
                                If PipeObj(LoopC).CostDBDesc(1) = "%ALL%" Then
                                    If GetNumCostDBs(False) <= 0 Then
                                        Status(4) = False
                                        ErrorMessage(4).Add(PipeObj(LoopC).NumberAndName(True, 1, False) & " does not have a cost library assigned.")

                                    End If
                                End If

                            End If
                        End If
                    End If
                Next

            End If

        ElseIf OptimizationData.OptimizeLevel = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly And OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
            ' For a monetary report-only run, every pipe whose flag is not None is checked
            ' directly, whether or not it belongs to a size range.
            For LoopC = 1 To MaxPipeIndex
                If PipeObj(LoopC).OptimizeFlag <> GlobalDeclarations.optlevelEnum.optlevelNone Then
                    If PipeObj(LoopC).NumCostDBsUsed = 0 Then
                        ErrorMessage(4).Add(PipeObj(LoopC).NumberAndName(True, 1, False) & " does not have a cost library assigned.")
                        Status(4) = False
                    Else
                        If PipeObj(LoopC).CostDBDesc(1) = "%ALL%" Then
                            If GetNumCostDBs(False) <= 0 Then
                                Status(4) = False
                                ErrorMessage(4).Add(PipeObj(LoopC).NumberAndName(True, 1, False) & " does not have a cost library assigned.")

                            End If
                        End If

                    End If
                End If
            Next

        End If


        ' Each requirement set must have at least one parameter. Each parameter value equal to
        ' Single.MinValue counts as missing and adds its own message, so a set with three unset
        ' values adds three identical messages to slot 3.
        If PipeConstraints IsNot Nothing Then

            For LoopC = 1 To PipeConstraints.NumConstraintSets
                If PipeConstraints.ConstraintSet(LoopC).NumConstraintParams = 0 Then
                    Status(3) = False
                    ErrorMessage(3).Add("Pipe Design Requirement " & PipeConstraints.ConstraintSet(LoopC).SetName & " does not have a parameter.")
                Else
                    For i = 1 To PipeConstraints.ConstraintSet(LoopC).NumConstraintParams
                        If PipeConstraints.ConstraintSet(LoopC).ConstraintValue(i) = Single.MinValue Then
                            Status(3) = False
                            ErrorMessage(3).Add("Pipe Design Requirement " & PipeConstraints.ConstraintSet(LoopC).SetName & " does not have a value.")
                        End If
                    Next i

                End If
            Next
        End If

        ' Pump, control valve and junction requirement sets follow the same rules as the pipe sets
        ' and report into slot 3; a collection that is Nothing is skipped.
        If PumpConstraints IsNot Nothing Then
            For LoopC = 1 To PumpConstraints.NumConstraintSets
                If PumpConstraints.ConstraintSet(LoopC).NumConstraintParams = 0 Then
                    Status(3) = False
                    ErrorMessage(3).Add("Pump Design Requirement " & PumpConstraints.ConstraintSet(LoopC).SetName & " does not have a parameter.")
                Else
                    For i = 1 To PumpConstraints.ConstraintSet(LoopC).NumConstraintParams
                        If PumpConstraints.ConstraintSet(LoopC).ConstraintValue(i) = Single.MinValue Then
                            Status(3) = False
                            ErrorMessage(3).Add("Pump Design Requirement " & PumpConstraints.ConstraintSet(LoopC).SetName & " does not have a value.")
                        End If
                    Next i
                End If
            Next
        End If


        If CVConstraints IsNot Nothing Then
            For LoopC = 1 To CVConstraints.NumConstraintSets
                If CVConstraints.ConstraintSet(LoopC).NumConstraintParams = 0 Then
                    Status(3) = False
                    ErrorMessage(3).Add("Control Valve Design Requirement " & CVConstraints.ConstraintSet(LoopC).SetName & " does not have a parameter.")
                Else
                    For i = 1 To CVConstraints.ConstraintSet(LoopC).NumConstraintParams
                        If CVConstraints.ConstraintSet(LoopC).ConstraintValue(i) = Single.MinValue Then
                            Status(3) = False
                            ErrorMessage(3).Add("Control Valve Design Requirement " & CVConstraints.ConstraintSet(LoopC).SetName & " does not have a value.")
                        End If
                    Next i

                End If
            Next
        End If
        If JctConstraints IsNot Nothing Then
            For LoopC = 1 To JctConstraints.NumConstraintSets
                If JctConstraints.ConstraintSet(LoopC).NumConstraintParams = 0 Then
                    Status(3) = False
                    ErrorMessage(3).Add("Junction Design Requirement " & JctConstraints.ConstraintSet(LoopC).SetName & " does not have a parameter.")
                Else
                    For i = 1 To JctConstraints.ConstraintSet(LoopC).NumConstraintParams
                        If JctConstraints.ConstraintSet(LoopC).ConstraintValue(i) = Single.MinValue Then
                            Status(3) = False
                            ErrorMessage(3).Add("Junction Design Requirement " & JctConstraints.ConstraintSet(LoopC).SetName & " does not have a value.")
                        End If
                    Next i

                End If
            Next
        End If

        ''Set for good or bad
        ResultStatus = True
        ' The overall result is True only when all seven slots pass. The loop stops at the first
        ' failing slot.
        For i = 0 To 6
            If Not Status(i) Then
                ResultStatus = False
                Exit For
            End If

        Next i

        ' Each passing slot gets a closing "All ... items defined." message. The slot index is
        ' cast to undefinedSizingItemsEnum to fetch the panel text, so the slot numbers must match
        ' that enum.
        For i = 0 To 6
            If Status(i) Then
                ErrorMessage(i).Add("All " & GetUndefinedSizingPanelText(CType(i, undefinedSizingItemsEnum)) & " items defined.")
            End If
        Next


        ' With automated sizing the result goes to FORMMDI index 4 and the sizing panel gets both
        ' arrays. Otherwise only FORMMDI index 6 is set and the message lists are not passed on.
        If IsAutomatedSizingUsedAny() Then
            FORMMDI(4) = ResultStatus
            FORMSizingPanel.RefreshSizingIconsStatus(ErrorMessage, Status)
        Else
            FORMMDI(6) = ResultStatus
        End If
        'Set panels to good or bad

    End Sub
    ''' <summary>
    ''' Returns the objective label used in messages. A monetary category always gives "Cost".
    ''' Otherwise the first objective cost type picks the label, and SimpleVersion selects the short
    ''' form, for example "Volume" instead of "Flow Volume". With no objective cost types, or any
    ''' other type, the label is "Cost".
    ''' </summary>
    Friend Function GetSizingCostString(Optional SimpleVersion As Boolean = False) As String
        If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
            Return "Cost"
        Else
            If OptimizationData.NumObjectiveCostTypes > 0 Then
                Select Case OptimizationData.ObjectiveCostType(1)
                    Case optobjCostTypeEnum.optobjCostTypePipeWeight
                        If SimpleVersion Then
                            Return "Weight"
                        Else
                            Return "Pipe Weight"
                        End If
                    Case optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                        If SimpleVersion Then
                            Return "Weight"
                        Else
                            Return "Pipe and Fluid Weight"
                        End If
                    Case optobjCostTypeEnum.optobjCostTypeInnerSurface
                        If SimpleVersion Then
                            Return "Area"
                        Else
                            Return "Surface Area"
                        End If
                    Case optobjCostTypeEnum.optobjCostTypeFlowVolume
                        If SimpleVersion Then
                            Return "Volume"
                        Else
                            Return "Flow Volume"
                        End If
                    Case Else
                        Return "Cost"

                End Select
            Else
                Return "Cost"
            End If

        End If
    End Function

    ''' <summary>
    ''' Counts the databases, indexed 1 to NumDatabases, that have at least one of the checked field
    ''' numbers connected. PipeDBsOnly leaves out the last of the three field checks. A missing
    ''' DatabaseObj, or any exception during the scan, returns 0, which callers treat as no cost
    ''' library being available.
    ''' </summary>
    Private Function GetNumCostDBs(ByVal PipeDBsOnly As Boolean) As Integer
        Dim RetVal As Integer = 0
        Dim UsesCost As Boolean = False
        Try

            If DatabaseObj IsNot Nothing Then
                For i = 1 To NumDatabases
                    UsesCost = False
                    If DatabaseObj(i).IsDBFieldConnected(12) Then
                        UsesCost = True
                    ElseIf DatabaseObj(i).IsDBFieldConnected(13) Then
                        UsesCost = True
                    ElseIf Not PipeDBsOnly AndAlso DatabaseObj(i).IsDBFieldConnected(11) Then
                        UsesCost = True
                    End If
                    If UsesCost Then
                        RetVal += 1
                    End If
                Next
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
        Return RetVal
    End Function
    ''' <summary>
    ''' Works out the active parameter category. With automated sizing this is the objective
    ''' category or 12, and otherwise the cost data type or monetary. Both paths exit early when the
    ''' corresponding level is None.
    ''' </summary>
    Friend Sub CheckCostReportConsistency()
        ''Criterion is that any parameters not in the selected parameter group, or in the general group, get set back
        ''in the cost report
        ''Since a parameter can't be used both in the cost display, and in the cost report display, 
        ''make the correct Display Orders for the cost report

        Dim CompParam As Integer

        Dim SelectedParamCat As Integer
        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.OptimizeLevel = optlevelEnum.optlevelNone Then Exit Sub
            If OptimizationData.ObjectiveCategory > 0 Then
                SelectedParamCat = OptimizationData.ObjectiveCategory
            Else
                SelectedParamCat = 12
            End If
        Else
            If CostSettings.CostLevel = optlevelEnum.optlevelNone Then Exit Sub
            If CostSettings.CostDataType > 0 Then
                SelectedParamCat = CostSettings.CostDataType
            Else
                SelectedParamCat = optobjCategoryEnum.optobjCatMonetary
            End If
        End If

        Dim NeedToCheck As Boolean
        Dim ReportParamList(23) As Integer
        Dim ColumnCount As Integer
        Dim CurrColumn As Integer

        ColumnCount = 0
        NeedToCheck = False
        ' Walks the used cost report columns in display order. A column whose parameter belongs to
        ' neither the selected group nor group 0 marks the report for reset. Kept columns are
        ' collected from index 1 upward and get default units whenever their display units fall
        ' outside the parameter's unit family.
        For CurrColumn = 1 To ComponentData.OutputData.NumCostReportParamsUsed
            CompParam = ComponentData.OutputData.DisplayOrderCostReport(CurrColumn).ParamID
            With ComponentData.CostReportOutputParams(CompParam)

                If Not .OutputGroup = SelectedParamCat And Not .OutputGroup = 0 Then
                    NeedToCheck = True
                Else
                    ColumnCount += 1
                    ReportParamList(ColumnCount) = CompParam

                    If .UsesUnits Then
                        If Not IsUnitsInFamily(.UnitType, ComponentData.OutputData.DisplayOrderCostReport(CurrColumn).OutputDisplayUnits) Then
                            ComponentData.OutputData.DisplayOrderCostReport(CurrColumn).OutputDisplayUnits = GetDefaultUnits(.UnitType, ComponentData.ParameterData.UnitSystem, False)
                        End If
                    End If
                End If
            End With

        Next CurrColumn

        ' A single out-of-group column causes the whole cost report to be reset to its defaults,
        ' and the output cost units to be reapplied, rather than only removing that column.
        If NeedToCheck Then
            'Reset the cost report
            SetCostReportDefault(ComponentData.OutputData, -1, 0)

            'Set the cost units to those in the cost info
            SetOutputCostUnits(-1, 0)
        End If
    End Sub


    Friend Sub DispJctOptOutput(ByRef JctType As Integer, ByRef JctIndexFromRow() As Integer)


    End Sub

    ''' <summary>
    ''' Sets DisplayStatus on the 23 cost report parameters for the given category, cost type and
    ''' calculation mode, then sets the sizing message columns for pipes and junctions. Parameters
    ''' in group 0 are never changed by the loops.
    ''' </summary>
    Friend Sub SetCostReportParamAvailibility(LocalCostCalcMode As Integer, ByRef OptCategory As Integer, ByRef OptCostType As GlobalDeclarations.optobjCostTypeEnum)

        If EXE_Mode Then On Error Resume Next
        Dim OptTopIndex As Integer
        Dim LoopC As Integer

        ' In the monetary case, parameters from other non-zero groups get -1. When the mode is not
        ' SizeAndCalc, grouped parameters also get -1, except the pipe and junction operation cost
        ' parameters. A parameter that is still grouped and negative is restored to 0, and a
        ' status of 0 or more is kept. For example, in OnlyCalc mode a negative
        ' pipeOutCostOperation becomes 0.
        If OptCategory = optobjCategoryEnum.optobjCatMonetary Then
            OptTopIndex = 0
            For LoopC = 1 To 23
                With ComponentData.CostReportOutputParams(LoopC)
                    If (.OutputGroup <> OptCategory) And .OutputGroup > 0 Then
                        .DisplayStatus = -1
                    ElseIf LocalCostCalcMode <> costcalcmodeEnum.costcalcSizeAndCalc And Not .ID = OutputParameterIndexEnum.pipeOutCostOperation And Not .ID = OutputParameterIndexEnum.jctOutCostOperation And .OutputGroup > 0 Then
                        .DisplayStatus = -1
                    ElseIf .DisplayStatus < 0 And .OutputGroup > 0 Then
                        .DisplayStatus = 0
                    End If
                End With
            Next LoopC

        Else '(To rest of the cost types)

            ' Maps the engineering cost type to its single report parameter. Any other cost type
            ' leaves OptTopIndex at its default value of 0.
            Select Case OptCostType
                Case optobjCostTypeEnum.optobjCostTypeFlowVolume
                    OptTopIndex = OutputParameterIndexEnum.pipeOutFluidVolume
                Case optobjCostTypeEnum.optobjCostTypeInnerSurface
                    OptTopIndex = OutputParameterIndexEnum.pipeOutPipeSurface

                Case optobjCostTypeEnum.optobjCostTypePipeWeight
                    OptTopIndex = OutputParameterIndexEnum.pipeOutPipeWeight

                Case optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                    OptTopIndex = OutputParameterIndexEnum.pipeOutFluidPipeWeight

            End Select


            ' In the selected group only the OptTopIndex parameter stays available and is restored
            ' to 0 if it was negative. Its siblings with a status of 0 or more get -1, and
            ' parameters in other non-zero groups also get -1.
            For LoopC = 1 To 23
                With ComponentData.CostReportOutputParams(LoopC)
                    If (.DisplayStatus >= 0) And (.OutputGroup = OptCategory) And OptTopIndex <> .ID Then
                        .DisplayStatus = -1
                    ElseIf OptTopIndex = .ID And .DisplayStatus < 0 Then
                        .DisplayStatus = 0
                    ElseIf .OutputGroup <> OptCategory And .OutputGroup > 0 Then
                        .DisplayStatus = -1
                    End If
                End With
            Next LoopC
        End If

        ' The sizing message columns are set to 0 only in SizeAndCalc mode, and to -1 in DoNotCalc
        ' and OnlyCalc. Any other mode leaves them unchanged.
        Select Case LocalCostCalcMode

            Case costcalcmodeEnum.costcalcDoNotCalc
                ComponentData.PipeOutputParams(OutputParameterIndexEnum.pipeOutSizingMsg).DisplayStatus = -1
                ComponentData.JctOutputParams(OutputParameterIndexEnum.jctOutSizingMsg).DisplayStatus = -1
            Case costcalcmodeEnum.costcalcOnlyCalc
                ComponentData.PipeOutputParams(OutputParameterIndexEnum.pipeOutSizingMsg).DisplayStatus = -1
                ComponentData.JctOutputParams(OutputParameterIndexEnum.jctOutSizingMsg).DisplayStatus = -1
            Case costcalcmodeEnum.costcalcSizeAndCalc
                ComponentData.PipeOutputParams(OutputParameterIndexEnum.pipeOutSizingMsg).DisplayStatus = 0
                ComponentData.JctOutputParams(OutputParameterIndexEnum.jctOutSizingMsg).DisplayStatus = 0
        End Select
    End Sub


End Module
