' Reads optimization-control settings for a scenario from model-file input into an
' OptimizationInfo structure passed by reference, along with the lists of GSC variable and goal
' identifiers. Each routine first chooses a scenario and calls its SendDataToReadMod with a
' DataType code. It then asks GetInputLine for named entries one at a time. Delimited entries are
' split into values by GetIntegerData, GetDoubleData or GetBooleanData, which share a running
' IValue cursor and a Separator. An entry that is absent either leaves the field as it was or sets
' a fixed default. ErrLocation is shared with the caller and names the list being parsed when
' reading stops early.
Partial Friend Class Scenario
#Region " Build Optimization Control "
    ''' <summary>
    ''' Fills LocalOptCtrlUDT from the DataType 4 entries. OptimizationLevel is always read. Every
    ''' other setting is read only when any automated sizing is in use. The order of reads matters:
    ''' later entries override earlier ones (Method over GeneralStrategy, slot 20 of DOTCtrlData
    ''' over Perturbation), and each count entry sets how many values the list after it parses.
    ''' </summary>
    Private Sub BuildOptCtrl(ByRef ScenarioIndex As Integer, ByRef LocalOptCtrlUDT As Optimization_Mod.OptimizationInfo, ByRef ErrLocation As String)
        '*****************************************************************************************
        '*  Dimension Variables
        Dim Result As Integer
        Dim ReturnData As String = Nothing
        Dim ErrLevel As Integer = Nothing
        Dim ErrNum As Integer = 0
        Result = 0
        Dim Title As String = Nothing
        Dim ILocalValue As Integer = Nothing
        Dim DLocalValue As Double = Nothing
        ' Cursor into ReturnData for the Get...Data calls. It is reset to 1 before each list so
        ' that parsing begins at the start of the newly read line rather than where the previous
        ' list stopped.
        Dim IValue As Integer
        Dim Separator As Integer = 0
        Dim J As Integer
        Dim NumOfArrays As Integer

        '*****************************************************************************************
        '*  Begin To Read Information
        '*****************************************************************************************
        ErrLocation = ""

        '*  Send Data To Read Module
        If (ScenarioIndex = 0) Then
            ' ScenarioIndex 0 loads this instance's data into the read module; any other index
            ' loads the scenario at that index in ComponentData.ScenarioMgr. The later
            ' GetInputLine calls read from whichever was loaded.
            Call SendDataToReadMod(DataType:=4)
        Else
            Call ComponentData.ScenarioMgr.Scenario(ScenarioIndex).SendDataToReadMod(DataType:=4)
        End If

        '*  Read String Variables
        Title = "OptimizationLevel"
        ' GetInputLine looks up the entry named by Title. Only a positive Result leads to
        ' ReturnData being used, so an absent entry leaves the matching field with the value it
        ' had on entry to this routine.
        Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
        If (ErrNum And (Result = 0)) Then Exit Sub
        If (Result > 0) Then LocalOptCtrlUDT.OptimizeLevel = CommonNumbers.CInteger(ReturnData, False)

        ' When no automated sizing is used, only OptimizationLevel is taken from the file and
        ' every other field of LocalOptCtrlUDT is left unchanged.
        If GlobalDeclarations.IsAutomatedSizingUsedAny() Then
            'this is an automated sizing related input
            Title = "GeneralStrategy"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then LocalOptCtrlUDT.GeneralStrategy = CommonNumbers.CInteger(ReturnData, False)

            Title = "Method"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then LocalOptCtrlUDT.Method = CommonNumbers.CInteger(ReturnData, False)

            ' GeneralStrategy is read before Method, so this override wins. For example, a file
            ' with GeneralStrategy 3 and Method 7 ends with GeneralStrategy 1, while Method 4
            ' keeps the 3.
            If ((LocalOptCtrlUDT.Method >= 5) And (LocalOptCtrlUDT.Method <= 9)) Then
                LocalOptCtrlUDT.GeneralStrategy = 1
            End If

            Title = "MinMaxFlag"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then LocalOptCtrlUDT.MinMaxFlag = CommonNumbers.CInteger(ReturnData, False)

            Title = "ObjectiveCategory"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            ' The integer is cast straight to the enum with no range check. The legacy branch
            ' below tests this value for optobjCatMonetary, so it must be read first.
            If (Result > 0) Then LocalOptCtrlUDT.ObjectiveCategory = CType(CommonNumbers.CInteger(ReturnData, False), Optimization_Mod.optobjCategoryEnum)

            Title = "NumberOfObjectiveCostTypes"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            ' This count bounds the ObjectiveCostTypes loop below. If the entry is absent, the
            ' count already in the structure is used instead.
            If (Result > 0) Then LocalOptCtrlUDT.NumObjectiveCostTypes = CommonNumbers.CInteger(ReturnData, False)

            Title = "ObjectiveCostTypes"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then
                '*  Initialize Incrimenting Values
                IValue = 1
                ' Names the list for the caller. An Exit Sub inside the loop skips the reset at
                ' the end, so the label remains.
                ErrLocation = "Objective Cost Types"

                '*  Determine Value
                For J = 1 To LocalOptCtrlUDT.NumObjectiveCostTypes
                    ' Values fill ObjectiveCostType from index 1 upward. The value is stored
                    ' before ErrLevel is checked, and the first failed read ends the whole
                    ' routine.
                    Call ModelFileRead_Mod.GetIntegerData(ReturnData, IValue, Separator, ILocalValue, ErrLevel)
                    LocalOptCtrlUDT.ObjectiveCostType(J) = CType(ILocalValue, GlobalDeclarations.optobjCostTypeEnum)

                    If (ErrLevel > 0) Then Exit Sub
                Next J
            End If

            ' Whether this entry is present selects the input style. If it is, the info-only list
            ' comes from the file. If it is absent, the cost types are rebuilt from the four
            ' legacy per-category OptLevel entries.
            Title = "NumberOfInfoOnlyCostTypes"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then
                Dim NumInfoOnly As Integer = CommonNumbers.CInteger(ReturnData, False)
                ' Emptied before adding so that reading again does not append to an earlier list.
                ' It stays empty if InfoOnlyCostTypes is absent or holds fewer values than the
                ' count.
                LocalOptCtrlUDT.InfoOnlyCostTypes.Clear()

                Title = "InfoOnlyCostTypes"
                Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
                If (ErrNum And (Result = 0)) Then Exit Sub
                If (Result > 0) Then
                    '*  Initialize Incrimenting Values
                    IValue = 1
                    ErrLocation = "Info Only Cost Types"

                    '*  Determine Value
                    For J = 1 To NumInfoOnly
                        Call ModelFileRead_Mod.GetIntegerData(ReturnData, IValue, Separator, ILocalValue, ErrLevel)
                        ' Values are appended in file order with no duplicate check. The count
                        ' entry, not the length of the line, decides how many are read.
                        LocalOptCtrlUDT.InfoOnlyCostTypes.Add(CType(ILocalValue, GlobalDeclarations.optobjCostTypeEnum))
                        If (ErrLevel > 0) Then Exit Sub
                    Next J
                End If
                ' Called only on the new-style path, after the info-only list is complete.
                optimization_mod.UpdateMonetaryOptLevelVariables()
            Else 'old style monetary optlevel inputs
                ' Each of the four legacy levels is set only when its entry is present. Absent
                ' ones keep their previous values and still take part in the mapping below.
                Dim monetaryFlag As Boolean = False
                Title = "MaterialOptLevel"
                Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
                If (ErrNum And (Result = 0)) Then Exit Sub
                If (Result > 0) Then
                    LocalOptCtrlUDT.MaterialOptLevel = CType(CommonNumbers.CInteger(ReturnData, False), GlobalDeclarations.optlevelEnum)
                    monetaryFlag = True
                End If
                Title = "InstallOptLevel"
                Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
                If (ErrNum And (Result = 0)) Then Exit Sub
                If (Result > 0) Then
                    LocalOptCtrlUDT.InstallOptLevel = CType(CommonNumbers.CInteger(ReturnData, False), GlobalDeclarations.optlevelEnum)
                    monetaryFlag = True
                End If
                Title = "EnergyOptLevel"
                Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
                If (ErrNum And (Result = 0)) Then Exit Sub
                If (Result > 0) Then
                    LocalOptCtrlUDT.EnergyOptLevel = CType(CommonNumbers.CInteger(ReturnData, False), GlobalDeclarations.optlevelEnum)
                    monetaryFlag = True
                End If
                Title = "MaintOptLevel"
                Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
                If (ErrNum And (Result = 0)) Then Exit Sub
                If (Result > 0) Then
                    LocalOptCtrlUDT.MaintOptLevel = CType(CommonNumbers.CInteger(ReturnData, False), GlobalDeclarations.optlevelEnum)
                    monetaryFlag = True
                End If
                'for legacy reasons, we now need to populate the monetary output data into objective cost types, inforeportonly
                If LocalOptCtrlUDT.ObjectiveCategory = Optimization_Mod.optobjCategoryEnum.optobjCatMonetary Then
                    'need to populate the LocalOptCtrlUDT.NumObjectiveCostTypes and .ObjectiveCostType arrays
                    LocalOptCtrlUDT.NumObjectiveCostTypes = 0
                    ' The cost types are checked in the fixed order Material, Installation,
                    ' Operation (EnergyOptLevel), Maintenance. For example, Material and Energy
                    ' discrete with Install report-only gives NumObjectiveCostTypes 2,
                    ' ObjectiveCostType(1) Material, ObjectiveCostType(2) Operation, and
                    ' InfoOnlyCostTypes holding only Installation.
                    If LocalOptCtrlUDT.MaterialOptLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete Then
                        LocalOptCtrlUDT.NumObjectiveCostTypes += 1
                        LocalOptCtrlUDT.ObjectiveCostType(LocalOptCtrlUDT.NumObjectiveCostTypes) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
                    End If
                    If LocalOptCtrlUDT.InstallOptLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete Then
                        LocalOptCtrlUDT.NumObjectiveCostTypes += 1
                        LocalOptCtrlUDT.ObjectiveCostType(LocalOptCtrlUDT.NumObjectiveCostTypes) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
                    End If
                    If LocalOptCtrlUDT.EnergyOptLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete Then
                        LocalOptCtrlUDT.NumObjectiveCostTypes += 1
                        LocalOptCtrlUDT.ObjectiveCostType(LocalOptCtrlUDT.NumObjectiveCostTypes) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation
                    End If
                    If LocalOptCtrlUDT.MaintOptLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete Then
                        LocalOptCtrlUDT.NumObjectiveCostTypes += 1
                        LocalOptCtrlUDT.ObjectiveCostType(LocalOptCtrlUDT.NumObjectiveCostTypes) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
                    End If
                    ' The info-only list is rebuilt from scratch, taking each level equal to
                    ' optlevelCostReportOnly in the same fixed order. Levels that are neither
                    ' discrete nor report-only appear in neither list.
                    LocalOptCtrlUDT.InfoOnlyCostTypes.Clear()

                    If LocalOptCtrlUDT.MaterialOptLevel = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly Then
                        LocalOptCtrlUDT.InfoOnlyCostTypes.Add(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial)
                    End If
                    If LocalOptCtrlUDT.InstallOptLevel = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly Then
                        LocalOptCtrlUDT.InfoOnlyCostTypes.Add(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation)
                    End If
                    If LocalOptCtrlUDT.EnergyOptLevel = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly Then
                        LocalOptCtrlUDT.InfoOnlyCostTypes.Add(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation)
                    End If
                    If LocalOptCtrlUDT.MaintOptLevel = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly Then
                        LocalOptCtrlUDT.InfoOnlyCostTypes.Add(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance)
                    End If
                End If
            End If

            Title = "CostSettingType"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then LocalOptCtrlUDT.CostSettingType = CType(CommonNumbers.CInteger(ReturnData, False), Optimization_Mod.costsettingtypeEnum)

            Title = "DependentDesign"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then LocalOptCtrlUDT.DependentDesignCase = CommonNumbers.CInteger(ReturnData, False)

            Title = "Perturbation"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            ' The Perturbation entry only seeds DerivativeMethod. When GradientInfo is read below,
            ' slot 20 of DOTCtrlData becomes the final source.
            If (Result > 0) Then LocalOptCtrlUDT.DerivativeMethod = CommonNumbers.CInteger(ReturnData, False)

            '*  Read Array Variables
            Title = "NumGradientInfo"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then
                NumOfArrays = CommonNumbers.CInteger(ReturnData, False)
            Else
                ' If no count is given, the parser tries to fill every DOTCtrlData slot the
                ' structure already declares.
                NumOfArrays = LocalOptCtrlUDT.NumDOTCtrlData
            End If

            '*  If Data Included Then Start Reading Information
            Title = "GradientInfo"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            ' Both the entry and a positive count are required. Otherwise DOTCtrlData is
            ' untouched, and so is DerivativeMethod from Perturbation.
            If (Result > 0 And NumOfArrays > 0) Then
                '*  Initialize Incrimenting Values
                IValue = 1
                ErrLocation = "Gradient Information"

                '*  Determine Value
                For J = 1 To NumOfArrays
                    ' Each slot's declared ParamType decides whether its token is parsed as an
                    ' integer or a double. A failed read leaves that slot's previous ParamVal, and
                    ' the loop goes on to the next slot.
                    Select Case LocalOptCtrlUDT.DOTCtrlData(J).ParamType
                        Case Optimization_Mod.ParamTypeEnum.ParamIsInteger, Optimization_Mod.ParamTypeEnum.ParamIsIntegerOutsideArray
                            Call ModelFileRead_Mod.GetIntegerData(ReturnData, IValue, Separator, ILocalValue, ErrLevel)
                            If (ErrLevel = 0) Then LocalOptCtrlUDT.DOTCtrlData(J).ParamVal = ILocalValue
                        Case Optimization_Mod.ParamTypeEnum.ParamIsReal, Optimization_Mod.ParamTypeEnum.ParamIsRealOutsideArray
                            Call ModelFileRead_Mod.GetDoubleData(ReturnData, IValue, Separator, DLocalValue, ErrLevel)
                            If (ErrLevel = 0) Then LocalOptCtrlUDT.DOTCtrlData(J).ParamVal = DLocalValue
                    End Select
                Next J

                ' A Perturbation of -1 is copied into slot 20 only when slot 20 rounds to 0. For
                ' example, Perturbation -1 with slot 20 at 0 gives -1 in both. Perturbation -1
                ' with slot 20 at 2 gives DerivativeMethod 2.
                If (LocalOptCtrlUDT.DerivativeMethod = -1 And CommonNumbers.NearLong(LocalOptCtrlUDT.DOTCtrlData(20).ParamVal, True) = 0) Then LocalOptCtrlUDT.DOTCtrlData(20).ParamVal = LocalOptCtrlUDT.DerivativeMethod
                ' Slot 20 is copied back, so after gradient data is read, DerivativeMethod always
                ' equals that slot's value truncated by CInt.
                LocalOptCtrlUDT.DerivativeMethod = CInt(LocalOptCtrlUDT.DOTCtrlData(20).ParamVal)
            End If

            Title = "NumGeneticInfo"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then
                NumOfArrays = CommonNumbers.CInteger(ReturnData, False)
            Else
                ' As for gradient data, a missing count falls back to the number of GACtrlData
                ' slots already declared.
                NumOfArrays = LocalOptCtrlUDT.NumGACtrlData
            End If

            '*  If Data Included Then Start Reading Information
            Title = "GeneticInfo"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0 And NumOfArrays > 0) Then
                '*  Initialize Incrimenting Values
                IValue = 1
                ErrLocation = "Genetic Algorithm Information"

                '*  Determine Value
                For J = 1 To NumOfArrays
                    ' Unlike the gradient loop, the parsed value is stored whatever ErrLevel is,
                    ' and the first error ends the whole routine. Slots after the failing one keep
                    ' their old values.
                    Select Case LocalOptCtrlUDT.GACtrlData(J).ParamType
                        Case Optimization_Mod.ParamTypeEnum.ParamIsInteger, Optimization_Mod.ParamTypeEnum.ParamIsIntegerOutsideArray
                            Call ModelFileRead_Mod.GetIntegerData(ReturnData, IValue, Separator, ILocalValue, ErrLevel)
                            LocalOptCtrlUDT.GACtrlData(J).ParamVal = ILocalValue
                        Case Optimization_Mod.ParamTypeEnum.ParamIsReal, Optimization_Mod.ParamTypeEnum.ParamIsRealOutsideArray
                            Call ModelFileRead_Mod.GetDoubleData(ReturnData, IValue, Separator, DLocalValue, ErrLevel)
                            LocalOptCtrlUDT.GACtrlData(J).ParamVal = DLocalValue
                    End Select

                    If (ErrLevel > 0) Then Exit Sub
                Next J
            End If

            Title = "CommonSizeGroupType"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then
                LocalOptCtrlUDT.CommonSizeGroupType = CType(CommonNumbers.CInteger(ReturnData, False), Optimization_Mod.comsizegroupEnum)
            Else
                ' An absent entry resets the group type to comsizegroupAllSame rather than keeping
                ' the prior value.
                LocalOptCtrlUDT.CommonSizeGroupType = Optimization_Mod.comsizegroupEnum.comsizegroupAllSame
            End If

            Title = "LockAfterRun"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            ' An absent entry takes the general preference, not the prior scenario value.
            If (Result > 0) Then LocalOptCtrlUDT.LockAfterRun = CommonNumbers.CBoolean(ReturnData) Else LocalOptCtrlUDT.LockAfterRun = ComponentData.GeneralPref.LockAfterRun

            Title = "PanelLockStatus"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            If (Result > 0) Then
                '*  Initialize Incrimenting Values
                IValue = 1
                ErrLocation = "Sizing Panel Lock Status"

                '*  Determine Value
                For J = 0 To 6
                    ' Exactly seven flags, at indices 0 to 6. Unlike the other lists, this one is
                    ' 0-based and has no count entry.
                    Call ModelFileRead_Mod.GetBooleanData(ReturnData, IValue, Separator, ILocalValue, ErrLevel)
                    ' The boolean is parsed into an Integer and converted back, so any nonzero
                    ' value becomes True.
                    LocalOptCtrlUDT.PanelLockStatus(J) = CBool(ILocalValue)
                    If (ErrLevel > 0) Then Exit Sub
                Next J
            End If

            Title = "OptLevelIsDiscrete"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            ' An absent entry resets this to False.
            If (Result > 0) Then LocalOptCtrlUDT.OptLevelIsDiscrete = CommonNumbers.CBoolean(ReturnData) Else LocalOptCtrlUDT.OptLevelIsDiscrete = False

            Title = "ShowOnlyCommonSizingMethods"
            Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
            If (ErrNum And (Result = 0)) Then Exit Sub
            ' An absent entry resets this to True.
            If (Result > 0) Then LocalOptCtrlUDT.ShowOnlyCommonSizingMethods = CommonNumbers.CBoolean(ReturnData) Else LocalOptCtrlUDT.ShowOnlyCommonSizingMethods = True
        End If

        '*****************************************************************************************
        '*  If Error Did Not Occur Reset Error Location To Nothing
        '*****************************************************************************************
        If Not ErrNum Then ErrLocation = ""
    End Sub
#End Region

#Region " Build Genetic Sim Control Variables "
    ''' <summary>
    ''' Fills the DataType -3 entries: optimization level and gradient data into LocalOptCtrlUDT,
    ''' then the GSC variable and goal identifier lists. This routine has no automated-sizing gate,
    ''' no genetic data and no Perturbation entry.
    ''' </summary>
    Private Sub BuildGSCCtrl(ByRef ScenarioIndex As Integer, ByRef LocalOptCtrlUDT As Optimization_Mod.OptimizationInfo, ByRef LocalGSCVariables As DynamicArray, ByRef LocalGSCGoals As DynamicArray, ByRef ErrLocation As String)
        '*****************************************************************************************
        '*  This Procedure Builds The Optimization Control If It Exists
        '*****************************************************************************************

        '*****************************************************************************************
        '*  Dimension Variables
        Dim Result As Integer
        Dim ReturnData As String = Nothing
        Dim ErrLevel As Integer = Nothing
        Dim ErrNum As Integer = 0
        Result = 0
        Dim Title As String = Nothing
        Dim ILocalValue As Integer = Nothing
        Dim DLocalValue As Double = Nothing
        Dim NumOfArrays As Integer
        Dim IValue As Integer
        Dim Separator As Integer = 0
        Dim J As Integer
        Dim TempVariable As Object

        '*****************************************************************************************
        '*  Begin To Read Information
        '*****************************************************************************************
        ErrLocation = ""

        '*  Send Data To Read Module
        If (ScenarioIndex = 0) Then
            ' Selects the data source in the same way as BuildOptCtrl, but with the DataType -3
            ' code.
            Call SendDataToReadMod(DataType:=-3)
        Else
            Call ComponentData.ScenarioMgr.Scenario(ScenarioIndex).SendDataToReadMod(DataType:=-3)
        End If

        '*  Read String Variables
        Title = "OptimizationLevel"
        Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
        If (ErrNum And (Result = 0)) Then Exit Sub
        If (Result > 0) Then LocalOptCtrlUDT.OptimizeLevel = CommonNumbers.CInteger(ReturnData, False)

        '*  Read Array Variables
        Title = "NumGradientInfo"
        Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
        If (ErrNum And (Result = 0)) Then Exit Sub
        If (Result > 0) Then
            NumOfArrays = CommonNumbers.CInteger(ReturnData, False)
        Else
            ' A missing count falls back to the number of DOTCtrlData slots already declared.
            NumOfArrays = LocalOptCtrlUDT.NumDOTCtrlData
        End If

        '*  If Data Included Then Start Reading Information
        Title = "GradientInfo"
        Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
        If (ErrNum And (Result = 0)) Then Exit Sub
        If (Result > 0 And NumOfArrays > 0) Then
            '*  Initialize Incrimenting Values
            IValue = 1
            ErrLocation = "Gradient Information"

            '*  Determine Value
            For J = 1 To NumOfArrays
                Select Case LocalOptCtrlUDT.DOTCtrlData(J).ParamType
                    Case Optimization_Mod.ParamTypeEnum.ParamIsInteger, Optimization_Mod.ParamTypeEnum.ParamIsIntegerOutsideArray
                        Call ModelFileRead_Mod.GetIntegerData(ReturnData, IValue, Separator, ILocalValue, ErrLevel)
                        If (ErrLevel = 0) Then LocalOptCtrlUDT.DOTCtrlData(J).ParamVal = ILocalValue
                    Case Optimization_Mod.ParamTypeEnum.ParamIsReal, Optimization_Mod.ParamTypeEnum.ParamIsRealOutsideArray
                        Call ModelFileRead_Mod.GetDoubleData(ReturnData, IValue, Separator, DLocalValue, ErrLevel)
                        If (ErrLevel = 0) Then LocalOptCtrlUDT.DOTCtrlData(J).ParamVal = DLocalValue
                End Select
            Next J
            ' With no Perturbation input here, DerivativeMethod is taken from slot 20
            ' unconditionally, but only when gradient data was actually parsed.
            LocalOptCtrlUDT.DerivativeMethod = CInt(LocalOptCtrlUDT.DOTCtrlData(20).ParamVal)
        End If

        ' Both lists are emptied before reading. An absent VariablesApplied or GoalsApplied entry
        ' therefore leaves its list empty instead of keeping earlier contents.
        LocalGSCVariables.ClearAllElements()
        LocalGSCGoals.ClearAllElements()

        Title = "VariablesApplied"
        Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
        If (ErrNum And (Result = 0)) Then Exit Sub
        If (Result > 0) Then
            '*  Initialize Incrimenting Values
            IValue = 1

            '*  Determine Value
            Call ModelFileRead_Mod.GetIntegerData(ReturnData, IValue, Separator, NumOfArrays, ErrLevel)
            ' The first integer on the line is the count of identifiers that follow. If it fails
            ' to parse, no identifiers are read. NumOfArrays is reused here and no longer holds
            ' the gradient count.
            If (ErrLevel = 0) Then
                For J = 1 To NumOfArrays
                    Call ModelFileRead_Mod.GetIntegerData(ReturnData, IValue, Separator, ILocalValue, ErrLevel)
                    ' Any nonzero ErrLevel stops the list, and the identifiers already added are
                    ' kept.
                    If ErrLevel Then Exit For
                    If (ILocalValue > 0) Then TempVariable = ILocalValue : LocalGSCVariables.AddElement(TempVariable, -1) : ILocalValue = CInt(TempVariable)
                Next J
            End If
        End If

        Title = "GoalsApplied"
        Call ModelFileRead_Mod.GetInputLine(Title, Result, ReturnData, ErrLocation)
        If (ErrNum And (Result = 0)) Then Exit Sub
        If (Result > 0) Then
            '*  Initialize Incrimenting Values
            IValue = 1

            '*  Determine Value
            Call ModelFileRead_Mod.GetIntegerData(ReturnData, IValue, Separator, NumOfArrays, ErrLevel)
            If (ErrLevel = 0) Then
                For J = 1 To NumOfArrays
                    Call ModelFileRead_Mod.GetIntegerData(ReturnData, IValue, Separator, ILocalValue, ErrLevel)
                    If ErrLevel Then Exit For
                    ' Goals are parsed by the same rule as variables: a leading count, then
                    ' positive identifiers only, stopping at the first parse error.
                    If (ILocalValue > 0) Then TempVariable = ILocalValue : LocalGSCGoals.AddElement(TempVariable, -1) : ILocalValue = CInt(TempVariable)
                Next J
            End If
        End If

        '*****************************************************************************************
        '*  If Error Did Not Occur Reset Error Location To Nothing
        '*****************************************************************************************
        If Not ErrNum Then ErrLocation = ""
    End Sub
#End Region
End Class
