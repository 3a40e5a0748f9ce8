' Reads sizing preferences from a file, computes an initial material-plus-installation cost, shows
' the sizing parameters dialog, and answers link-group questions over the global PipeObj array.
' Link-group answers include counting linked pipes, widening a selection to whole groups and
' listing basis pipes sorted by tag. AdjustGroupCosts runs two passes over pump and control-valve
' junctions: the first finds each cost group's largest cost, the second raises every member to it,
' and then each group records which junction set its maximum. The remaining helpers check
' unique-pipe cost coverage, convert engineering cost units and name the optimisation methods,
' while RPRM/IPRM and OptimizationUse are state shared within this module.
Option Strict Off
Option Explicit On

Partial Module Optimization_Mod

    '****************************************************************************************************
    '                                    Common Global Variables
    '****************************************************************************************************
    '   These variables use values from the current GSC active window.  Most will be populated just prior
    '   to running this sub.  But some can be determined without running the Gsc sizing subs.
    ''NOTE: this method variable will be replaced when modules are coded.  Currently matched the GSC method variable
    Private Method As Integer
    ''' <summary>
    ''' When this is OptimizationUseGSC, DisplayOptInfo returns at once without building or showing
    ''' its form.
    ''' </summary>
    Friend OptimizationUse As OptimizationUseEnum

    '********************************************************************************************************

    ' Indexes 1 to 20 are used (EraseOptParameters and InitializeDOT zero them, the optimiser calls
    ' copy 20 at a time); the arrays stay allocated from here on.
    Private RPRM(20) As Double
    Private IPRM(20) As Integer

    ''' <summary>
    ''' Skips lines until the exact header "[Sizing Preferences]", then parses the single next line
    ''' as blank-separated tokens in fixed order: level, strategy, method, DOT count, GA count, then
    ''' that many DOT values followed by GA values. For example, "1 0 1 2 1 0.5 3 7" gives level 1,
    ''' strategy 0, method 1, DOT values 0.5 and 3, and GA value 7. DOTCtrlData and GACtrlData must
    ''' already hold at least the counts given in the file.
    ''' </summary>
    Friend Sub ReadOptimizationControlFromFile(ByRef LocalUDT As OptimizationInfo, ByRef FileNum As Integer)

        Dim FileInput As String
        Dim SepChar As GlobalDeclarations.sepTypeEnum
        Dim TI As Integer
        Dim StringVal As String
        Dim IntVal As Integer
        Dim counter As Integer

        'skip to needed section
        FileInput = ""
        ' The header is compared without trimming, so a header line with extra spaces is not
        ' matched; the EOF test stops the scan when the section is absent.
        Do Until FileInput = "[Sizing Preferences]" Or EOF(FileNum)
            FileInput = LineInput(FileNum)
        Loop

        ' Hitting end of file leaves LocalUDT unchanged; this includes a header that is the last
        ' line, because EOF is already true after reading it.
        If EOF(FileNum) Then Exit Sub
        FileInput = LineInput(FileNum)
        FileInput = FileInput.Trim
        SepChar = GlobalDeclarations.sepTypeEnum.septypeBlank
        ' TI starts at the first character, and the same TI is passed to every following
        ' GetStringData call on this line.
        TI = 1
        GetStringData(FileInput, TI, SepChar, StringVal, IntVal, True)
        ' Each token is read as a decimal and then converted to an integer, so a count written as
        ' "2.0" is still accepted.
        LocalUDT.OptimizeLevel = CommonNumbers.CInteger(CommonNumbers.CDecimalRead(StringVal), False)
        GetStringData(FileInput, TI, SepChar, StringVal, IntVal, True)
        LocalUDT.GeneralStrategy = CommonNumbers.CInteger(CommonNumbers.CDecimalRead(StringVal), False)

        ''NOTE: This will need to match whichever of the four possible methods to be used before the modules are converted
        GetStringData(FileInput, TI, SepChar, StringVal, IntVal, True)
        LocalUDT.Method = CommonNumbers.CInteger(CommonNumbers.CDecimalRead(StringVal), False)
        GetStringData(FileInput, TI, SepChar, StringVal, IntVal, True)
        Dim NumDotCtrlParms As Integer = CommonNumbers.CInteger(CommonNumbers.CDecimalRead(StringVal), False)
        GetStringData(FileInput, TI, SepChar, StringVal, IntVal, True)
        Dim NumGACtrlParms As Integer = CommonNumbers.CInteger(CommonNumbers.CDecimalRead(StringVal), False)
        ' Counts of zero or less skip the loop; the control data is filled from index 1.
        For counter = 1 To NumDotCtrlParms
            GetStringData(FileInput, TI, SepChar, StringVal, IntVal, True)
            LocalUDT.DOTCtrlData(counter).ParamVal = CommonNumbers.CDecimalRead(StringVal)
        Next
        For counter = 1 To NumGACtrlParms
            GetStringData(FileInput, TI, SepChar, StringVal, IntVal, True)
            LocalUDT.GACtrlData(counter).ParamVal = CommonNumbers.CDecimalRead(StringVal)
        Next


    End Sub

    ''' <summary>
    ''' Asks CalcAllCosts for only the material and installation cost types, with status-window
    ''' updates on and non-optimised items left out, and returns the TotalCost it fills. In EXE mode
    ''' errors are skipped, so a failure returns whatever TotalCost holds, which is 0 unless it was
    ''' set.
    ''' </summary>
    Friend Function CalcInitalCostOnly() As Double
        If GlobalDeclarations.EXE_Mode = True Then On Error Resume Next

        Dim NumCostTypeNeeded As Integer
        Dim CostTypes() As GlobalDeclarations.optobjCostTypeEnum
        Dim TotalCost As Double
        Dim UpdateStatusWin, IncludeNonOptimized As Boolean

        NumCostTypeNeeded = 2
        ' Slots 0 to 2 exist; slot 0 is left unused so the cost types sit at indexes 1 and 2,
        ' matching NumCostTypeNeeded.
        ReDim CostTypes(NumCostTypeNeeded)
        CostTypes(1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
        CostTypes(2) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
        UpdateStatusWin = True
        IncludeNonOptimized = False
        CalcAllCosts(NumCostTypeNeeded, CostTypes, TotalCost, UpdateStatusWin, IncludeNonOptimized, False)
        Return TotalCost


    End Function

    ''' <summary>
    ''' Exits for GSC use or when no automated sizing is in use. Otherwise it fills the form's list
    ''' with general, cost and detailed optimisation text from SolveMod. When UseCurrentValues is
    ''' set, it then appends IPRM(1..20) followed by RPRM(1..20), and shows the form modally before
    ''' disposing of it.
    ''' </summary>
    Friend Sub DisplayOptInfo(Optional ByRef UseCurrentValues As Boolean = False)

        Dim Index As Integer
        Dim INfoForm As General_Info_Form
        Dim LocalForm As General_Info_Form

        If OptimizationUse = OptimizationUseEnum.OptimizationUseGSC Then
            Exit Sub
        End If

        If IsAutomatedSizingUsedAny() = False Then Exit Sub

        INfoForm = New General_Info_Form
        ' Both variables refer to the same form instance; the list is filled through LocalForm and
        ' the dialog is shown and disposed through INfoForm.
        LocalForm = INfoForm
        SolveMod.DispGenOptInfo(LocalForm.LST_Info)
        SolveMod.DispGenCostInfo(LocalForm.LST_Info)
        SolveMod.DispDetailedOptInfo(LocalForm.LST_Info)
        If UseCurrentValues Then

            With LocalForm.LST_Info
                .Items.Add("")
                .Items.Add("Current Parameters")
                .Items.Add("")
                For Index = 1 To 20
                    .Items.Add("IPRM(" & ToSTR(Index) & ")=" & ToSTR(IPRM(Index)))
                Next Index
                For Index = 1 To 20
                    .Items.Add("RPRM(" & ToSTR(Index) & ")=" & ToSTR(RPRM(Index)))
                Next Index

            End With
        End If

        ' Puts back the default cursor before the modal dialog opens.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        With LocalForm
            .Text = "Sizing Control Parameters"
            .LBL_Header.Text = "These are the parameters being used in this sizing run:"
            .HelpTopic = HelpSource.HelpEnum.Advanced_Optimization_Control_window
            .ShowData(0, 0, False)
        End With

        INfoForm.ShowDialog()
        INfoForm.Dispose()

    End Sub

    ''' <summary>
    ''' Converts the tag to an index and counts every other pipe whose ultimate link index (resolved
    ''' with False) equals it; the pipe itself is never counted. For example, if pipes 3 and 5
    ''' resolve to this pipe and pipe 5 is flagged for control valve design, the result is 2, or 1
    ''' when IgnoreDependentDesignLinks is True.
    ''' </summary>
    Friend Function NumLinkedPipes(ByRef PipeNumber As Integer, Optional ByRef IgnoreDependentDesignLinks As Boolean = False) As Integer

        Dim PipeIndex As Integer
        Dim Index As Integer

        PipeIndex = PipeIndexFromTag(PipeNumber)

        NumLinkedPipes = 0
        For Index = 1 To MaxPipeIndex
            If Index = PipeIndex Then Continue For
            With PipeObj(Index)
                If .GetUltimateLinkPipeIndex(False) = PipeIndex Then
                    If IgnoreDependentDesignLinks = False Or .OptimizeFlag <> GlobalDeclarations.OptFlagEnum.optflagControlValveDesign Then
                        NumLinkedPipes = NumLinkedPipes + 1
                    End If
                End If
            End With
        Next Index

    End Function

    ''' <summary>
    ''' Integer division picks the middle of the discrete sizes: 7 sizes give 3 and 8 give 4. A
    ''' range with 0 or 1 sizes gives 0, which is raised to 1 so the result stays a 1-based index.
    ''' </summary>
    Friend Function GetMidDescreteSize(ByVal PipeSizeRangeIndex As Integer) As Integer
        GetMidDescreteSize = Int(PipeSizeRange(PipeSizeRangeIndex).NumDiscreteSizes \ 2)
        If GetMidDescreteSize < 1 Then GetMidDescreteSize = 1
    End Function

    ''' <summary>
    ''' Widens the current pipe selection to whole link groups. Every selected pipe is first
    ''' deselected; then, for each pipe in the selection list, every pipe whose ultimate link index
    ''' (resolved with True) matches that pipe's is selected. A selected pipe with no positive link
    ''' index is therefore left deselected. SetSelectedArrays is called only after both loops, so
    ''' the second loop reads the same selection list as the first.
    ''' </summary>
    Friend Sub SelectPipesInLinkGroup()
        If EXE_Mode = True Then On Error Resume Next

        Dim PipeIndex, TempPipeIndex As Integer
        Dim LinkPipeIndex As Integer
        Dim Index As Integer
        Dim BasisPipeIndex() As Boolean

        ReDim BasisPipeIndex(GlobalDeclarations.MaxPipeIndex)

        If SelectedObjs.NumSelectedPipes = 0 Then Exit Sub

        'Set selected to false for all pipes that are currently selected
        For Index = 1 To SelectedObjs.NumSelectedPipes
            PipeObj(SelectedObjs.GetSelectedPipe(Index)).Selected = False
        Next Index

        'Now check all selected pipes
        For TempPipeIndex = 1 To SelectedObjs.NumSelectedPipes
            PipeIndex = SelectedObjs.GetSelectedPipe(TempPipeIndex)
            If PipeIndex > 0 Then
                LinkPipeIndex = PipeObj(PipeIndex).GetUltimateLinkPipeIndex(True)
                If LinkPipeIndex > 0 Then
                    ' pipe is a basis pipe or linked to a basis pipe
                    For Index = 1 To MaxPipeIndex
                        If PipeObj(Index).GetUltimateLinkPipeIndex(True) = LinkPipeIndex Then
                            'found a pipe using the same basis pipe
                            PipeObj(Index).Selected = True
                        End If
                    Next Index
                End If
            End If
        Next TempPipeIndex

        SetSelectedArrays()

    End Sub


    ''' <summary>
    ''' A negative NumBasisPipeFound on entry requests a fresh scan; any other value leaves both the
    ''' count and the arrays as passed. A fresh scan gathers every pipe with negative LinkData into
    ''' 1-based BasisPipeIndexes, with its tag in PipeTagArray, then sorts both by tag. For example,
    ''' basis pipes at index 4 (tag 30) and index 7 (tag 12) give indexes 7,4 and tags 12,30. When
    ''' none are found, the count is 0 and both arrays stay sized to MaxPipeIndex.
    ''' </summary>
    Friend Sub SetLinkBasisPipes(ByRef NumBasisPipeFound As Integer, ByRef BasisPipeIndexes() As Integer)

        Dim TempPipeIndex As Integer

        If EXE_Mode Then On Error Resume Next

        If NumBasisPipeFound < 0 Then
            NumBasisPipeFound = 0
            ReDim BasisPipeIndexes(MaxPipeIndex)
            ReDim PipeTagArray(MaxPipeIndex)
            For TempPipeIndex = 1 To MaxPipeIndex
                If PipeObj(TempPipeIndex).LinkData < 0 Then
                    NumBasisPipeFound = NumBasisPipeFound + 1
                    BasisPipeIndexes(NumBasisPipeFound) = TempPipeIndex
                    PipeTagArray(NumBasisPipeFound) = PipeObj(TempPipeIndex).Number
                End If
            Next TempPipeIndex

            If NumBasisPipeFound > 0 Then
                ' Trims both arrays to the found count so the sort works on exactly the filled
                ' slots.
                ReDim Preserve BasisPipeIndexes(NumBasisPipeFound)
                ReDim Preserve PipeTagArray(NumBasisPipeFound)
                'sort tags and pipe indexes in ascending tag number order
                Sort_Integer_Array_With_IntegerData(PipeTagArray, BasisPipeIndexes, NumBasisPipeFound, False)
            End If

        Else
            'This is a reset run, no new basis pipes are found
            'Just use the tags and indexes sent in
        End If

    End Sub

    ''' <summary>
    ''' Makes every pump or control-valve junction in a cost group carry the group's largest cost
    ''' for each cost type. Pass 1 records each group's maximum per-unit cost, the junction that
    ''' holds it and a changed flag. Pass 2 overwrites each qualifying member's cost with that
    ''' maximum, scaled by its cost multiplier and pump count, and moves SolverCost and
    ''' TotalCostValue by the difference. For example, valves costing 100 and 150 with a multiplier
    ''' of 1 both become 150, and the total rises by 50.
    ''' </summary>
    Private Sub AdjustGroupCosts(ByRef NumCostTypes As Integer, ByRef CostTypes() As GlobalDeclarations.optobjCostTypeEnum, ByRef TotalCostValue As Double, ByRef IncludeNonOptimized As Boolean)

        'The group cost will be the value set on the group when the group was created or
        'as set on the group actions dialog box when the library group is used.

        If EXE_Mode = True Then On Error Resume Next

        Dim GroupIndex As Integer
        Dim CostTypeIndex As Integer
        Dim Pass As Integer
        Dim CostGroupIndex As Integer
        Dim TempCost, ComponentCost As Double
        Dim CostMult As Single
        Dim TotalComponentCost As Double
        Dim SizeIndex As Integer
        Dim GroupCost(,) As Double
        Dim GroupCostIndex(,) As Integer
        Dim GroupValueChanged() As Boolean

        ReDim GroupCost(ComponentData.WkspGroups.NumGroups, NumCostTypes)
        ReDim GroupCostIndex(ComponentData.WkspGroups.NumGroups, NumCostTypes)
        ReDim GroupValueChanged(ComponentData.WkspGroups.NumGroups)

        ' The order of passes matters: pass 2 needs every group maximum, and those are complete
        ' only after pass 1 has visited all junctions.
        For Pass = 1 To 2
            For SizeIndex = 1 To MaxJctIndex
                With JctObj(SizeIndex)
                    If .JctType = GlobalDeclarations.objJunctionType.jctFlowControlPump Or .JctType = GlobalDeclarations.objJunctionType.jctFlowControlValve Then
                        ' Junctions below CostReportOnly are always skipped; CostReportOnly
                        ' junctions take part only when IncludeNonOptimized is True.
                        If .JctOptimizationLevel < GlobalDeclarations.optlevelEnum.optlevelCostReportOnly Then
                            Continue For
                        End If
                        If .JctOptimizationLevel = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly And IncludeNonOptimized = False Then
                            Continue For
                        End If
                        For CostTypeIndex = 1 To NumCostTypes
                            ' Reset for each cost type, so a junction with no group name for that
                            ' type is skipped in both passes.
                            CostGroupIndex = 0
                            If EmptyString(.GetMaxCostGroup(CostTypes(CostTypeIndex))) = False Then
                                Select Case .JctType
                                    Case GlobalDeclarations.objJunctionType.jctFlowControlPump
                                        CostGroupIndex = .JPump.GetMaxCostGroupIndex(CostTypes(CostTypeIndex))
                                    Case GlobalDeclarations.objJunctionType.jctFlowControlValve
                                        CostGroupIndex = .JControlValve.GetMaxCostGroupIndex(CostTypes(CostTypeIndex))
                                    Case Else
                                        CostGroupIndex = 0
                                End Select
                                ' The multiplier is only needed when costs are rewritten, so it is
                                ' computed in pass 2 alone.
                                If Pass = 2 Then
                                    CostMult = .GetCostMult(CostTypes(CostTypeIndex)) * Convert_To_Decimal(.CostMultUnits)
                                End If
                            End If
                            If CostGroupIndex > 0 And Pass = 1 Then
                                TempCost = .CostTypeAmount(CostTypeIndex)
                                If .JctType = GlobalDeclarations.objJunctionType.jctFlowControlPump Then
                                    If .JPump.NumPumps <> 0 Then
                                        ' Pump costs are compared per pump: a 300 cost with 2
                                        ' pumps counts as 150. The magnitude of NumPumps is used,
                                        ' and a zero count leaves the full amount.
                                        TempCost = .CostTypeAmount(CostTypeIndex) / Math.Abs(.JPump.NumPumps)
                                    End If
                                End If
                                ' GroupCost starts at 0, so only a positive cost sets a maximum; a
                                ' group whose member costs are all zero or less is never flagged
                                ' as changed.
                                If GroupCost(CostGroupIndex, CostTypeIndex) < TempCost Then
                                    GroupCost(CostGroupIndex, CostTypeIndex) = TempCost
                                    GroupCostIndex(CostGroupIndex, CostTypeIndex) = SizeIndex
                                    GroupValueChanged(CostGroupIndex) = True
                                End If
                            ElseIf CostGroupIndex > 0 And Pass = 2 And .CostTypeAmount(CostTypeIndex) > GetSpecialOutputFlags(0, False) Then
                                ComponentCost = .CostTypeAmount(CostTypeIndex)
                                TotalComponentCost = CostMult * GroupCost(CostGroupIndex, CostTypeIndex)
                                If .JctType = GlobalDeclarations.objJunctionType.jctFlowControlPump Then
                                    If .JPump.NumPumps <> 0 Then
                                        TotalComponentCost = TotalComponentCost * Math.Abs(.JPump.NumPumps)
                                    End If
                                End If
                                .CostTypeAmount(CostTypeIndex) = TotalComponentCost
                                ' Subtracting the old amount and adding the new one keeps
                                ' SolverCost and the running total in step without recalculating
                                ' them.
                                .SolverCost = .SolverCost - ComponentCost + TotalComponentCost
                                TotalCostValue = TotalCostValue - ComponentCost + TotalComponentCost
                            End If
                        Next CostTypeIndex
                    End If
                End With
            Next SizeIndex
        Next Pass
        ' Changed groups get the junction index that set each cost type's maximum; unchanged
        ' groups are reset with 0.
        For GroupIndex = 1 To ComponentData.WkspGroups.NumGroups
            If GroupValueChanged(GroupIndex) = True Then
                With ComponentData.WkspGroups(GroupIndex)
                    ' The per-cost-type junction indexes are reset to NumCostTypes entries before
                    ' being filled, so types with no recorded junction keep the reset value.
                    .ResetCostTypeJctIndex(NumCostTypes)
                    For CostTypeIndex = 1 To NumCostTypes
                        If GroupCostIndex(GroupIndex, CostTypeIndex) > 0 Then
                            .CostTypeJCtIndex(CostTypeIndex) = GroupCostIndex(GroupIndex, CostTypeIndex)
                        End If
                    Next CostTypeIndex
                End With
            Else
                With ComponentData.WkspGroups(GroupIndex)
                    .ResetCostTypeJctIndex(0)
                End With
            End If
        Next GroupIndex

    End Sub


    ''' <summary>
    ''' Builds the list of cost types for the pipe's MST cost check from InfoOnlyCostTypes when the
    ''' level is 2, from the objective cost types under automated sizing, and otherwise from
    ''' CostSettings. Operation cost is always treated as found. An item matches on cost type and
    ''' RefersToType; add-loss items must also match RefersToName and, when CheckSizeFeet is
    ''' nonzero, have no scale table ("None") or a size within the table's X range. Any other
    ''' RefersToType never matches, and UniqPipeIndex 0 reports every non-operation type as missing.
    ''' FoundAnyCosts is only ever set True here, so the caller must clear it first.
    ''' </summary>
    Private Sub CheckUniquePipeCost(ByRef UniqPipeIndex As Integer, ByRef NumMSTCostsNotFound As Integer, ByRef ItemNotFoundString As String, ByRef RefersToType As ComponentData.objtypesEnum, ByRef RefersToName As String, Optional ByRef CheckSizeFeet As Single = 0, Optional ByRef FoundAnyCosts As Boolean = False)
        If EXE_Mode = True And ErrorTrap = True Then On Error Resume Next

        'Summary:
        '   This sub determines for each cost type for this unique pipe item, if there is a
        '   MST cost available.  If not, the list of costtypes added to a string, for use in an error message.
        'Arguments:
        '   UniqPipeIndex (In) - Index to the unique pipe to be verified
        '   NumMSTCostsNotFound (Out) - Number of cost types not found in the MST
        '   ItemNotFoundString (Out) - Comma delimited list of cost types not in MST.

        Dim Index, Index2 As Integer
        Dim found As Boolean
        Dim ScaleTableIndex As Integer
        Dim CheckSize As Single
        Dim NumCostTypes As Integer
        Dim CostTypeName As GlobalDeclarations.optobjCostTypeEnum

        Dim UniqPipe As UniquePipe

        UniqPipe = ComponentData.UniquePipeSet(UniqPipeIndex)
        ItemNotFoundString = ""
        NumMSTCostsNotFound = 0

        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.OptimizeLevel = 2 Then
                NumCostTypes = OptimizationData.InfoOnlyCostTypes.Count - 1
            Else
                NumCostTypes = OptimizationData.NumObjectiveCostTypes
            End If
        Else
            NumCostTypes = CostSettings.NumCostTypes
        End If

        ' InfoOnlyCostTypes is read from index 0 up to Count - 1, so a Count of 3 checks indexes
        ' 0, 1 and 2; the other lists run from 1 to their count.
        For Index = If(IsAutomatedSizingUsedAny() AndAlso OptimizationData.OptimizeLevel = 2, 0, 1) To NumCostTypes

            If IsAutomatedSizingUsedAny() Then
                If OptimizationData.OptimizeLevel = 2 Then
                    CostTypeName = OptimizationData.InfoOnlyCostTypes(Index)
                Else
                    CostTypeName = OptimizationData.ObjectiveCostType(Index)
                End If
            Else
                CostTypeName = CostSettings.CostType(Index)
            End If

            If CostTypeName = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation Then
                found = True
            Else
                If UniqPipeIndex = 0 Then
                    found = False
                Else
                    found = False
                    For Index2 = 1 To UniqPipe.NumCostItems
                        If UniqPipe.CostItem(Index2).CostType = CostTypeName And UniqPipe.CostItem(Index2).RefersToType = RefersToType Then

                            Select Case RefersToType
                                Case ComponentData.objtypesEnum.objtypePipe
                                    found = True
                                Case ComponentData.objtypesEnum.objtypeAddLoss
                                    If UniqPipe.CostItem(Index2).RefersToName = RefersToName Then

                                        If CheckSizeFeet = 0 Then
                                            found = True
                                        Else
                                            If (UniqPipe.CostItem(Index2).SizeScaleTable = "None") Then
                                                found = True
                                            Else
                                                ScaleTableIndex = ComponentData.CostScaleDatabase.GetScaleTableIndex(UniqPipe.CostItem(Index2).CostFileName, UniqPipe.CostItem(Index2).SizeScaleTable)
                                                If ScaleTableIndex > 0 Then
                                                    ' The size in feet is scaled by Convert_From_Feet of
                                                    ' the table's X units, so it is compared with the
                                                    ' table's minimum and maximum in the table's own
                                                    ' units; both bounds are inclusive.
                                                    CheckSize = Convert_From_Feet(ComponentData.CostScaleDatabase.ScaleTableData(ScaleTableIndex).XUnits) * CheckSizeFeet
                                                    If (CheckSize >= ComponentData.CostScaleDatabase.ScaleTableData(ScaleTableIndex).GetMinXValue()) And (CheckSize <= ComponentData.CostScaleDatabase.ScaleTableData(ScaleTableIndex).GetMaxXValue()) Then
                                                        found = True
                                                    End If 'End if size in range
                                                End If 'End ScaleTable Index > 0
                                            End If 'End if no scale table specified for size
                                        End If 'End QuickSize =0
                                    End If 'End scale table is specified
                            End Select
                        End If
                        If found = True Then
                            FoundAnyCosts = True
                            Exit For
                        End If
                    Next Index2
                End If
            End If
            If found = False Then
                ' A separator is added only after the first entry, giving text such as "Material,
                ' Installation".
                If NumMSTCostsNotFound > 0 Then ItemNotFoundString = ItemNotFoundString & ", "
                ItemNotFoundString = ItemNotFoundString & GetObjectiveCostTypeName(CostTypeName, False)
                NumMSTCostsNotFound = NumMSTCostsNotFound + 1
            End If

        Next Index

        UniqPipe = Nothing
    End Sub

    ''' <summary>
    ''' Multiplies CostValue by the factor from cubic feet (flow volume), square feet (inner
    ''' surface) or lbm (pipe and fluid weights) into CostUnits. Any other cost type returns 0.
    ''' </summary>
    Friend Function ConvertEngCostValue(ByRef CostType As GlobalDeclarations.optobjCostTypeEnum, ByRef CostValue As Single, ByRef CostUnits As String) As Single
        Dim ReturnValue As Single

        If EXE_Mode Then On Error Resume Next

        Select Case CostType
            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeFlowVolume
                ReturnValue = Convert_From_Feet_Cubed(CostUnits) * CostValue
            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInnerSurface
                ReturnValue = Convert_From_Feet_Squared(CostUnits) * CostValue
            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeWeight, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                ReturnValue = Convert_From_lbm(CostUnits) * CostValue
        End Select

        Return ReturnValue

    End Function


    ''' <summary>
    ''' Returns the same conversion factors as ConvertEngCostValue, using unit families 2, 1 and 28.
    ''' When Units is not in the cost type's family, the preferred units of that family replace it,
    ''' and because Units is ByRef the caller's string changes too. Other cost types return 0 and
    ''' leave Units as it was.
    ''' </summary>
    Friend Function GetEngUnitConversionFactor(ByRef CostType As GlobalDeclarations.optobjCostTypeEnum, ByRef Units As String) As Single
        Dim ReturnValue As Single
        If EXE_Mode Then On Error Resume Next

        Select Case CostType
            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeFlowVolume
                If IsUnitsInFamily(2, Units) = False Then
                    'the member units, if any, are not valid units for this cost type.
                    Units = ComponentData.ParameterData.PreferredUnits(2)
                End If
                ReturnValue = Convert_From_Feet_Cubed(Units)
            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInnerSurface
                If IsUnitsInFamily(1, Units) = False Then
                    'the member units, if any, are not valid units for this cost type.
                    Units = ComponentData.ParameterData.PreferredUnits(1)
                End If
                ReturnValue = Convert_From_Feet_Squared(Units)
            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeWeight, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                If IsUnitsInFamily(28, Units) = False Then
                    'the member units, if any, are not valid units for this cost type.
                    Units = ComponentData.ParameterData.PreferredUnits(28)
                End If
                ReturnValue = Convert_From_lbm(Units)
        End Select

        Return ReturnValue


    End Function


    ''' <summary>
    ''' Maps a method index to its display name; only index 1 can carry the " (Default)" suffix. An
    ''' unlisted index writes to the log and returns Nothing.
    ''' </summary>
    Friend Function GetOptimizationMethodText(ByRef Index As Integer, Optional ByRef Default_Renamed As Boolean = False) As String
        Select Case Index
            Case 1
                GetOptimizationMethodText = "Modified Method of Feasible Directions"
                If Default_Renamed Then
                    GetOptimizationMethodText = GetOptimizationMethodText & " (Default)"
                End If
            Case 10
                GetOptimizationMethodText = "Particle Swarm"
            Case 2
                GetOptimizationMethodText = "Sequential Linear Programming"
            Case 3
                GetOptimizationMethodText = "Sequential Quadratic Programming"
            Case 4
                GetOptimizationMethodText = "Sequential Unconstrained"
            Case 5
                GetOptimizationMethodText = "Genetic Algorithm"
            Case 6
                GetOptimizationMethodText = "Genetic Algorithm - Start Continuous MMFD"
            Case 7
                GetOptimizationMethodText = "Genetic Algorithm - Start Continuous SQP"
            Case 8
                GetOptimizationMethodText = "Genetic Algorithm - Start Continuous SLP"
            Case 9
                GetOptimizationMethodText = "Genetic Algorithm - Start Continuous SU"
            Case Else
                CommonFiles.WriteLog()
        End Select

    End Function

End Module
