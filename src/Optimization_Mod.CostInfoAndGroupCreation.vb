Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid.Classic
Imports System.Windows.Forms.DataVisualization.Charting
Partial Module Optimization_Mod

    Friend Structure CostInfoType
        Dim CostLevel As Integer 'Cost level (0=low, 1=med, 2=high)
        Dim CostDataType As optobjCategoryEnum
        Dim NumCostTypes As Integer 'number of cost types for cost data object
        Dim CostType() As optobjCostTypeEnum '(use constants optobjCostTypeXXXX)
        Dim SystemLife As Single 'system life in years
        Dim SystemLifeUnits As String 'units life is measured in
        Dim InterestRate As Single 'interest rate (%)
        Dim InflationRate As Single 'inflation rate (%)
        Dim RatePerPeriod As String
        Dim MaxInitialCost As Single
        Dim MaxInitialCostUnits As String
        Dim EnergyCostSource As Integer
        Dim EnergyCostValue As Single
        Dim EnergyCostUnits As String
        Dim EnergyCostPerUnits As String
        Dim WarnForNoPipeSubCosts As Integer
        Dim UserCostUnits As String 'Epanet units for cost report
        Friend Sub Initialize()
            ReDim CostType(14)
        End Sub
        Friend Sub CopyMeFrom(OtherCostInfo As CostInfoType, Optional RefreshDefaultOutputParams As Boolean = False)
            ' Initialize gives this copy its own CostType array. Without it the copy would share
            ' the source's array, and changes to one would show in the other.
            Initialize()
            CostLevel = OtherCostInfo.CostLevel
            CostDataType = OtherCostInfo.CostDataType
            NumCostTypes = OtherCostInfo.NumCostTypes
            ' CostType is sized 0 to 14 and index 0 is unused, so NumCostTypes must not exceed 14
            ' or this loop runs out of range.
            For N = 1 To NumCostTypes
                CostType(N) = OtherCostInfo.CostType(N)
            Next
            SystemLife = OtherCostInfo.SystemLife
            SystemLifeUnits = OtherCostInfo.SystemLifeUnits
            InterestRate = OtherCostInfo.InterestRate
            InflationRate = OtherCostInfo.InflationRate
            RatePerPeriod = OtherCostInfo.RatePerPeriod
            MaxInitialCost = OtherCostInfo.MaxInitialCost
            MaxInitialCostUnits = OtherCostInfo.MaxInitialCostUnits
            EnergyCostSource = OtherCostInfo.EnergyCostSource
            EnergyCostValue = OtherCostInfo.EnergyCostValue
            EnergyCostUnits = OtherCostInfo.EnergyCostUnits
            EnergyCostPerUnits = OtherCostInfo.EnergyCostPerUnits
            WarnForNoPipeSubCosts = OtherCostInfo.WarnForNoPipeSubCosts
            UserCostUnits = OtherCostInfo.UserCostUnits
            ' Report defaults are reset only on request, so a plain copy keeps the current report
            ' units.
            If RefreshDefaultOutputParams Then
                SetCostReportDefault(OutputData, -1, 0) 'set report units corresponding to defaults
            End If
        End Sub
    End Structure
    ''' <summary>
    ''' Controller parameter info. The ParamIndex is a unique ID for the controller #. It is used by the RegressionDxDy object to identify the controller. 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class OptCtrlInfo
        Friend Property ParamIndex As Integer
        Friend Property ParamType As ParamTypeEnum
        Friend Property ParamVal As Double
        Friend Property ParamName As String
        Friend Property ParamDescription As String
        Friend Sub New()
        End Sub
        Friend Sub New(ParamIndex As Integer, ParamType As ParamTypeEnum, ParamName As String, ParamDescription As String)
            Me.ParamIndex = ParamIndex
            Me.ParamType = ParamType
            Me.ParamName = ParamName
            Me.ParamDescription = ParamDescription
        End Sub
        ''' <summary>
        ''' The copy constructor also copies ParamVal. The four-argument constructor leaves ParamVal
        ''' at 0.
        ''' </summary>
        Friend Sub New(OtherOptCtrlInfo As OptCtrlInfo)
            ParamIndex = OtherOptCtrlInfo.ParamIndex
            ParamType = OtherOptCtrlInfo.ParamType
            ParamVal = OtherOptCtrlInfo.ParamVal
            ParamName = OtherOptCtrlInfo.ParamName
            ParamDescription = OtherOptCtrlInfo.ParamDescription
        End Sub
    End Class
    Partial Friend Structure OptimizationInfo
        Dim GeneralStrategy As Integer
        Dim OptimizeLevel As Integer 'needs data (1-5, see above), or data and decisions made by optimizer (10-14, see above)
        Dim Method As Integer 'optimization method (1=golden secant, 2=constrained method, see above)
        Dim MinMaxFlag As Integer 'switch for minimization (0) or maximization (1)
        Dim ObjectiveCategory As optobjCategoryEnum 'single data type to optimize (use constants optobjDataTypeXXXX)
        Dim NumObjectiveCostTypes As Integer 'located in OptObjPtr in the cost data type object
        Dim ObjectiveCostType() As optobjCostTypeEnum '(only used for CostTarget and CostOptimization)
        Dim CostSettingType As costsettingtypeEnum
        Dim DependentDesignCase As Integer
        Dim DerivativeMethod As Integer
        Dim InfoOnlyCostTypes As List(Of optobjCostTypeEnum)
        Dim MaterialOptLevel As optlevelEnum 'used for monetary type objectives
        Dim InstallOptLevel As optlevelEnum 'used for monetary type objectives
        Dim EnergyOptLevel As optlevelEnum 'used for monetary type objectives
        Dim MaintOptLevel As optlevelEnum 'used for monetary type objectives
        Dim NumDOTCtrlData As Integer
        Dim DOTCtrlData() As OptCtrlInfo
        Dim NumGACtrlData As Integer
        Dim GACtrlData() As OptCtrlInfo
        Dim PSCtrlData As Dictionary(Of PSCtrlEnum, OptCtrlInfo)
        Dim CommonSizeGroupType As comsizegroupEnum
        Dim LockAfterRun As Boolean
        Dim PanelLockStatus() As Boolean
        Dim OptLevelIsDiscrete As Boolean 'True if OptLevel equals optlevelCommonSizeGroup (10), OptlevelDiscreteSizes (11) or OptlevelDiscretePSRanges (13)
        Dim ShowOnlyCommonSizingMethods As Boolean
        Dim DependentDesignJctMgr As DependentDesignJunctionManager
        Dim OptIterIsFunctionCall As Boolean 'True if the optimizer was called from a function (e.g. CPNET DLL)
        Dim ObjScaleFactor As Single 'Objective Scale Factor
    End Structure

#Region "Public Functions"

    Friend Function MakeCSGorMCG(NewGroupName As String, NewGroupType As Group_Cls.grouptypeEnum) As Boolean
        'Note: this function corresponds to AddGroupToList routine in UNGROUPS.BAS

        'add common size group or max cost group to groups collection
        Dim Result As Boolean = WkspGroups.AddGroup(NewGroupName, NewGroupType, True) 'last flag: check the master registry for an existing group name before adding.
        ' Only a failure on the first group stops the function. Nothing is saved or flagged in
        ' that case.
        If Result = False Then Return Result

        'Add a child group to the scenario collection. 
        'Note that group names are always unique within the groups collections of each of the scenarios. So we can use this result to create a group in each of the scenarios. 
        'Also, the group creation in the child scenarios always starts at the child scenario that is making the group. 
        ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData, NewGroupName, NewGroupType, True)

        Select Case NewGroupType
            ' A pump or control valve max cost group is a set of three groups with the same name:
            ' material, installation and maintenance. Only the material type is passed in by the
            ' caller.
            Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial 'if we just made a max cost pump group, we need to add two more groups
                'for Maint and Install
                Dim Mtype As Group_Cls.grouptypeEnum = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall
                ' The companion groups share the name just accepted and are added without the GUI
                ' name check flag.
                Result = WkspGroups.AddGroup(NewGroupName, Mtype, True)
                'Add a child group to the scenario collection. 
                'Note that group names are always unique within the groups collections of each of the scenarios. So we can use this result to create a group in each of the scenarios. 
                'Also, the group creation in the child scenarios always starts at the child scenario that is making the group. 
                ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData, NewGroupName, Mtype, True)

                Mtype = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint
                Result = WkspGroups.AddGroup(NewGroupName, Mtype, True)
                'Add a child group to the scenario collection. 
                'Note that group names are always unique within the groups collections of each of the scenarios. So we can use this result to create a group in each of the scenarios. 
                'Also, the group creation in the child scenarios always starts at the child scenario that is making the group. 
                ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData, NewGroupName, Mtype, True)

            Case Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial 'if we just made a max cost control valve group, we need to add two more groups
                'for Maint and Install
                Dim Mtype As Group_Cls.grouptypeEnum = Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall
                Result = WkspGroups.AddGroup(NewGroupName, Mtype, True)
                'Add a child group to the scenario collection. 
                'Note that group names are always unique within the groups collections of each of the scenarios. So we can use this result to create a group in each of the scenarios. 
                'Also, the group creation in the child scenarios always starts at the child scenario that is making the group. 
                ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData, NewGroupName, Mtype, True)
                Mtype = Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint
                Result = WkspGroups.AddGroup(NewGroupName, Mtype, True)
                'Add a child group to the scenario collection. 
                'Note that group names are always unique within the groups collections of each of the scenarios. So we can use this result to create a group in each of the scenarios. 
                'Also, the group creation in the child scenarios always starts at the child scenario that is making the group. 
                ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData, NewGroupName, Mtype, True)
        End Select


        FORMSizingPanel.SetModelSaveFlag()

        Return True

    End Function

    Friend Function JustAddObjToCSG(ObjectIndex As Integer, GroupName As String, GroupType As Group_Cls.grouptypeEnum) As Boolean
        'Note: this function corresponds to AddSelectedObjToSelectedGroup 

        Dim CostType As optobjCostTypeEnum
        Dim ObjGroup As Integer

        Dim i = WkspGroups.GetGroupNameIndex(GroupName, GroupType)
        ' Index -1 or 0 means the group was not found, and nothing is added.
        If i = -1 Or i = 0 Then
            'error - should always be a valid group or object type
            Exit Function
        End If

        ' The cost type is only set for max cost groups. For a common size group it keeps its
        ' default and is not used.
        Select Case GroupType
            Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial
                CostType = optobjCostTypeEnum.optobjCostTypeMaterial
            Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall
                CostType = optobjCostTypeEnum.optobjCostTypeInstallation
            Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint
                CostType = optobjCostTypeEnum.optobjCostTypeMaintenance
        End Select

        Select Case GroupType
            ' For a common size group ObjectIndex is a pipe index. In every other case it is a
            ' junction index.
            Case Group_Cls.grouptypeEnum.grouptypeCommonSize
                WkspGroups(i).AddPipe(PipeObj(ObjectIndex).Number)
                ObjGroup = ScenarioMgr.ActiveScenario.GetScenarioGroupIndex(GroupName, GroupType)

                ' The active scenario may not hold this group, and then only the workspace group
                ' and the child scenarios are updated.
                If ObjGroup > 0 Then
                    ScenarioMgr.ActiveScenario.ScenarioGroup(ObjGroup).AddPipe(PipeObj(ObjectIndex).Number)
                End If

                'Put the object in each child scenario if it exists. This is important if the group is already being used in a child scenario. 
                ' It then later gets modified in a child group and the object is added back into the group in a parent scenario. 
                UpdateChildScenarioGroups(GroupType, objtypesEnum.objtypePipe, PipeObj(ObjectIndex).Number, -1, i)

            Case Else
                ' The junction is added to the workspace group only if it is not already there, so
                ' repeated calls do not list it twice.
                If WkspGroups(i).IsJctInGroup(JctObj(ObjectIndex).Number) = False Then
                    WkspGroups(i).AddJct(JctObj(ObjectIndex).Number)
                End If

                ObjGroup = ScenarioMgr.ActiveScenario.GetScenarioGroupIndex(GroupName, GroupType)

                If ObjGroup > 0 Then
                    ScenarioMgr.ActiveScenario.ScenarioGroup(ObjGroup).AddJct(JctObj(ObjectIndex).Number)
                End If

                ' The junction records its group under the cost type worked out above, so each of
                ' the three max cost groups links to its own cost type.
                JctObj(ObjectIndex).SetMaxCostGroup(CostType, GroupName)

                UpdateChildScenarioGroups(GroupType, objtypesEnum.objtypeJct, JctObj(ObjectIndex).Number, -1, i)
        End Select

        FORMSizingPanel.SetModelSaveFlag()

    End Function

    Friend Sub UpdateMonetaryOptLevelVariables()
        ' All four levels are reset first, so a cost type dropped from both lists goes back to
        ' none. Cost types other than these four leave no level set.
        With OptimizationData
            .MaterialOptLevel = optlevelEnum.optlevelNone
            .InstallOptLevel = optlevelEnum.optlevelNone
            .EnergyOptLevel = optlevelEnum.optlevelNone
            .MaintOptLevel = optlevelEnum.optlevelNone

            ' ObjectiveCostType is read from index 1, and index 0 is never used.
            For N = 1 To .NumObjectiveCostTypes
                If .ObjectiveCostType(N) = optobjCostTypeEnum.optobjCostTypeMaterial Then
                    .MaterialOptLevel = optlevelEnum.optlevelDiscrete
                ElseIf .ObjectiveCostType(N) = optobjCostTypeEnum.optobjCostTypeInstallation Then
                    .InstallOptLevel = optlevelEnum.optlevelDiscrete
                ElseIf .ObjectiveCostType(N) = optobjCostTypeEnum.optobjCostTypeOperation Then
                    .EnergyOptLevel = optlevelEnum.optlevelDiscrete
                ElseIf .ObjectiveCostType(N) = optobjCostTypeEnum.optobjCostTypeMaintenance Then
                    .MaintOptLevel = optlevelEnum.optlevelDiscrete
                End If
            Next

            'were any of these requested as information only
            For Each tempCostType As optobjCostTypeEnum In .InfoOnlyCostTypes
                If tempCostType = optobjCostTypeEnum.optobjCostTypeMaterial Then
                    .MaterialOptLevel = optlevelEnum.optlevelCostReportOnly
                ElseIf tempCostType = optobjCostTypeEnum.optobjCostTypeInstallation Then
                    .InstallOptLevel = optlevelEnum.optlevelCostReportOnly
                ElseIf tempCostType = optobjCostTypeEnum.optobjCostTypeOperation Then
                    .EnergyOptLevel = optlevelEnum.optlevelCostReportOnly
                ElseIf tempCostType = optobjCostTypeEnum.optobjCostTypeMaintenance Then
                    .MaintOptLevel = optlevelEnum.optlevelCostReportOnly
                End If
            Next

        End With
    End Sub

#End Region

    ''' <summary>
    ''' Returns 0 if nothing is missing or the user chooses to continue. Returns -30 if the user
    ''' cancels, in batch mode, or when ShowInfoForm is False and anything is missing. NoCostInfo is
    ''' filled from index 1.
    ''' </summary>
    Private Function CheckForPipeEngCosts(ByRef PipeIndexFromRow() As Integer, ByRef ShowInfoForm As Boolean, ByRef NoCostInfo() As String) As Integer
        Dim NumNoCost As Integer = 0
        Dim NumInRange, NoCostFlag As Integer
        Dim MissingText As String
        Dim NumHeaderLines As Integer
        Dim Indent As String
        Dim PipeIndex, UniqueIndex As Integer
        Dim ExtraLines As Integer = 0
        Indent = "".PadLeft(5)
        Dim RangeNum, SizeNum, RowNum, LineNum As Integer
        Dim InfoForm As General_Info_Form

        'check the discrete sizes of the pipe size ranges in use
        If OptimizationData.OptimizeLevel >= 4 Then
            For RangeNum = 1 To NumberOfProjectPipeSizeRanges
                NumInRange = 0
                If IsRangeSetBeingUsed(RangeNum) Then
                    For SizeNum = 1 To PipeSizeRange(RangeNum).NumDiscreteSizes
                        UniqueIndex = PipeSizeRange(RangeNum).DiscreteSizeList(SizeNum).UniquePipeIndex
                        NoCostFlag = 0
                        ' Only the first objective cost type is checked, and only a weight
                        ' objective can flag anything. For any other objective the list stays
                        ' empty and the function returns 0.
                        Select Case OptimizationData.ObjectiveCostType(1)
                            Case optobjCostTypeEnum.optobjCostTypePipeWeight, optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                                If UniquePipeSet(UniqueIndex).LbmMassPerFt <= 0 Then
                                    NoCostFlag = 1
                                    MissingText = "Material density to calculate weight."
                                End If
                        End Select
                        If NoCostFlag > 0 Then
                            NumNoCost += 1
                            NumInRange += 1
                            ReDim Preserve NoCostInfo(NumNoCost)
                            ' The first missing size in a range puts the group name line in front
                            ' of it. NumNoCost counts these name lines as well, so it counts list
                            ' lines, not pipes.
                            If NumInRange = 1 Then
                                NoCostInfo(NumNoCost) = "Common Size Group: " & PipeSizeRange(RangeNum).Name
                                NumNoCost += 1
                                ReDim Preserve NoCostInfo(NumNoCost)
                            End If
                            With UniquePipeSet(UniqueIndex)
                                NoCostInfo(NumNoCost) = Indent & .MaterialName & ", " & .MaterialSize & ", " & .MaterialType & " - " & MissingText
                            End With
                        End If
                    Next
                End If
            Next
        End If

        ' A blank line separates the range lines from the pipe lines. It is only added when there
        ' are range lines.
        If NumNoCost > 0 Then
            ExtraLines = 1
            ReDim Preserve NoCostInfo(NumNoCost + ExtraLines)
            NoCostInfo(NumNoCost + ExtraLines) = " "
        End If

        'check the individual pipes being sized
        For RowNum = 1 To MaxPipeIndex
            PipeIndex = PipeIndexFromRow(RowNum)
            ' OptimizeFlag 2 or 3 marks a pipe as being sized. At OptimizeLevel 2 every row is
            ' checked whatever its flag.
            If PipeObj(PipeIndex).OptimizeFlag = 3 Or PipeObj(PipeIndex).OptimizeFlag = 2 Or OptimizationData.OptimizeLevel = 2 Then
                UniqueIndex = PipeObj(PipeIndex).UniquePipeIndex
                NoCostFlag = 0
                Select Case OptimizationData.ObjectiveCostType(1)
                    Case optobjCostTypeEnum.optobjCostTypePipeWeight, optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                        If UniquePipeSet(UniqueIndex).LbmMassPerFt <= 0 Then
                            NoCostFlag = 1
                            MissingText = "Material density to calculate weight."
                        End If
                End Select
                If NoCostFlag > 0 Then
                    NumNoCost += 1
                    ' Pipe lines go after the range lines and the blank separator, so each is
                    ' written at NumNoCost + ExtraLines. ExtraLines is added to NumNoCost once,
                    ' when the header lines are inserted.
                    ReDim Preserve NoCostInfo(NumNoCost + ExtraLines)
                    NoCostInfo(NumNoCost + ExtraLines) = PipeObj(PipeIndex).NumberAndName(True, 1, False) & " - " & MissingText & " (" & PipeObj(PipeIndex).Material & ", " & PipeObj(PipeIndex).Size & ", " & PipeObj(PipeIndex).MaterialType & ")"
                End If
            End If
        Next

        'make room for the header lines
        If NumNoCost > 0 Then
            NumNoCost += ExtraLines
            NumHeaderLines = 3
            ReDim Preserve NoCostInfo(NumNoCost + NumHeaderLines)
            ' Copy from the last line down to the first, so no line is overwritten before it has
            ' moved 3 places. For example, 2 range lines, the blank and 1 pipe line sit at 1..4
            ' and move to 4..7, and the headers fill 1..3.
            For LineNum = NumNoCost To 1 Step -1
                NoCostInfo(LineNum + NumHeaderLines) = NoCostInfo(LineNum)
            Next
            NumNoCost += NumHeaderLines
            NoCostInfo(1) = "These pipes do not have a density defined. Density is needed to calculate pipe weight. "
            NoCostInfo(2) = "The density is entered in the pipe material library using the Library Manager."
            NoCostInfo(3) = " "
        End If

        InfoForm = New General_Info_Form()
        Using InfoForm
        If NumNoCost > 0 And ShowInfoForm Then
            With InfoForm
                .Text = "Insufficient Pipe Objective Data"
                ' A help topic that is already set is kept.
                If .HelpTopic = -1 Then .HelpTopic = HelpSource.HelpEnum.Using_Cost_Databases
                .LBL_Header.Text = "The following pipes/common size groups do not have the required objective data:"
                .LBL_Question.Text = "Do you want to continue without the data for these items?"
                .ShowOKCancelWithArray(NoCostInfo, NumNoCost, True, False)
                If Not BatchMode Then
                    InfoForm.ShowDialog()
                    If .Cancelled Then Return -30
                Else
                    ' In batch mode nobody can answer the question, so missing data is flagged as
                    ' a batch error and the run stops.
                    BatchFileError = True
                    Return -30
                End If
            End With
        ElseIf NumNoCost > 0 Then
            With InfoForm
                For LineNum = 1 To NumNoCost
                    .LST_Info.RENVEVIAListAdd(NoCostInfo(LineNum))
                Next
            End With
            Return -30
        End If
        End Using

        Return 0
    End Function

End Module
