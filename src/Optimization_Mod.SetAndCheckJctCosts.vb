' Rebuilds each junction's list of cost items from the junction cost database and the energy cost
' data, then checks every post-analysis junction for cost types it still lacks, and converts
' table-usage values to and from display text. SetAndCheckJctCosts works in order: it resets the
' cost flags on every junction, attaches matching items, and then checks only the junctions
' reached through the row map. The check fills NoCostInfo with one line per failing junction and
' puts a help header in front of those lines. It then either asks the user whether to continue or
' appends the lines to a list on the info form.
Option Strict Off
Option Explicit On

Imports WinForms = System.Windows.Forms
Imports DevExpress
Imports DevExpress.XtraCharts
Imports DevExpress.Utils


Partial Module Optimization_Mod

    ''' <summary>
    ''' Returns 0 when the run may go on and -31 when the user cancels the dialog. JctIndexFromRow
    ''' maps a row number from 1 to MaxJctIndex onto a JctObj index, so messages follow row order.
    ''' NoCostInfo is filled from index 1 and grown with ReDim Preserve, so index 0 is left
    ''' untouched. It also sets CostNeeded, CostDataAvailable and the cost item list on every
    ''' junction, which later cost code reads.
    ''' </summary>
    Friend Function SetAndCheckJctCosts(ByRef JctIndexFromRow() As Integer,
                                        ByRef ShowInfoForm As Boolean, ByRef NoCostInfo() As String) As Integer

        Dim JctObjIndex As Integer
        Dim J As Integer
        Dim I As Integer
        Dim JType As Integer
        Dim ErrString, CostItemString, Length, RType As String
        Dim FoundCostType As Boolean
        Dim IsCostUsed As Boolean
        Dim NumMissing As Integer
        Dim NumberOfItemsDontNeedCost As Integer
        Dim NumInfoHeaderLines As Integer
        Dim NumObjectiveCostTypes As Integer
        Dim CostType As optobjCostTypeEnum
        Dim JctIndex As Integer
        Dim SelectedCostSource As optobjCategoryEnum
        Dim ThisCostSettings As CostItem
        Dim J2 As Integer
        Dim Q As Integer
        Dim Received As String
        Dim Remainder As String
        Dim N As Integer

        ' The form is used either as a modal OK/Cancel dialog or only as a holder whose list
        ' receives the message lines, depending on ShowInfoForm.
        Dim GenInfoForm = New General_Info_Form

        ' With both flags set, a runtime error skips to the next statement instead of stopping the
        ' function, so later steps may run on values that were left unset.
        If EXE_Mode And ErrorTrap Then
            On Error Resume Next
        End If

        ' Automated sizing takes its cost category from the optimization objective; otherwise the
        ' general cost settings decide.
        If IsAutomatedSizingUsedAny() Then
            SelectedCostSource = OptimizationData.ObjectiveCategory
        Else
            SelectedCostSource = CostSettings.CostDataType
        End If

        'If cost for optimization is based only on Other Annual Costs and Salvage Value, 
        'then do not check for cost data (and return)
        If SelectedCostSource = optobjCategoryEnum.optobjCatEngineering Then
            ' Returns before any junction flag is reset, so CostNeeded and CostDataAvailable keep
            ' whatever values an earlier call left.
            Return 0
        End If

        NumberOfItemsDontNeedCost = 0
        ErrString = "".PadLeft(5)

        ' Cost durations are set on every energy cost group before any energy item is attached to
        ' a pump below.
        For J = 1 To EnergyCostDatabase.NumberOfCostGroups
            EnergyCostDatabase.CostGroup(J).SetCostDurationHrs()
        Next

        'Initialize flag for whether costs are available for each junction
        For JctObjIndex = 1 To MaxJctIndex
            Dim TempJct = JctObj(JctObjIndex)

            TempJct.CostNeeded = False
            TempJct.CostDataAvailable = False
        Next

        For JctObjIndex = 1 To MaxJctIndex
            Dim TempJct = JctObj(JctObjIndex)

            ' Every junction above the no-optimize level is marked as needing cost, whatever its
            ' type. Types 17 and 9 also look up their pump or control valve list index into J2.
            If TempJct.JctOptimizationLevel > optoptlevelEnum.OptItemNoOptimize Then
                Select Case TempJct.JctType
                    Case 17
                        TempJct.CostNeeded = True
                        J2 = GetPumpListIndex(TempJct.JPump.PumpListName)
                    Case 9
                        TempJct.CostNeeded = True
                        J2 = GetCVListIndex(TempJct.JControlValve.CVListName)
                    Case Else
                        TempJct.CostNeeded = True
                End Select
            End If
        Next JctObjIndex

        Dim AnnualCostsUsed As Boolean
        ' With automated sizing, annual (operation) costs count only if that cost type is
        ' info-only or is used in sizing. Without automated sizing they always count.
        If IsAutomatedSizingUsedAny() Then
            'Annual Costs are used if the Info Table exists or if Oper Cost is used in sizing
            If OptimizationData.InfoOnlyCostTypes.Contains(optobjCostTypeEnum.optobjCostTypeOperation) Then
                AnnualCostsUsed = True
            Else
                If IsCostTypeUsedInSizing(optobjCostTypeEnum.optobjCostTypeOperation) = True Then
                    AnnualCostsUsed = True
                Else
                    AnnualCostsUsed = False
                End If
            End If
        Else
            AnnualCostsUsed = True
        End If

        If AnnualCostsUsed Then
            ' The fixed energy cost is built once as one system-level cost item, and this same
            ' object is attached to every pump below. Its cost type and cost-per basis come from
            ' the helpers that read its CostID.
            If CostSettings.EnergyCostSource = optEnergyCostSourceEnum.EnergyCostSourceSpecified Then
                ThisCostSettings = Nothing
                ThisCostSettings = New CostItem
                With ThisCostSettings
                    .DataVersion = 1
                    .FormatType = costdbFormatEnum.FormatTypeDB
                    .Index = 0   'This is just for consistency
                    .CostFileName = "None" 'This is just for consistency
                    .CostDBDesc = "Fixed Energy Cost"
                    .CostDBIndex = 0
                    .RefersToType = costdbRefersToEnum.RefersToSystem
                    .RefersToName = "None"
                    .Name = "None"
                    .CostID = 10090710
                    .CostType = GetObjectiveCostTypeFromID(.CostID)
                    .CostPer = GetCostPerFromID(.CostID)
                    .UsedByJct = True
                    .UsedByPipe = False
                    .DependentUnits = CostSettings.EnergyCostPerUnits
                    .Dependent2Units = "None"
                    ' CostValue is converted to US dollars only when the energy cost units exist.
                    ' Otherwise it keeps the value the new CostItem starts with.
                    If UnitsExist(CostSettings.EnergyCostUnits) Then
                        .CostValue = CostSettings.EnergyCostValue * Convert_To_USDollars(CostSettings.EnergyCostUnits)
                    End If
                    .MaterialName = "None"
                    .MaterialSize = "None"
                    .MaterialType = "None"
                    .TableUsage = tableUsageEnum.tableUsageNone
                    .SizeScaleTable = "None"
                    .TimeScaleTable = "None"
                    .StartTime = -9999.0F
                    .StopTime = -9999.0F
                End With
            End If
        End If

        For JctObjIndex = 1 To MaxJctIndex
            Dim TempJct = JctObj(JctObjIndex)

            If TempJct.CostNeeded Then
                ' Clears the junction's items first, so calling this again rebuilds the list
                ' rather than adding duplicates.
                TempJct.RemoveAllCostItems()

                For I = 1 To JctCostDatabase.NumberOfCostItems
                    ' Under automated sizing an item is kept only if its cost type is used in
                    ' sizing or is listed as info only.
                    If IsAutomatedSizingUsedAny() Then
                        IsCostUsed = False
                        If IsCostTypeUsedInSizing(JctCostDatabase.CostItem(I).CostType) = True Then IsCostUsed = True
                        If Not IsCostUsed Then
                            If OptimizationData.InfoOnlyCostTypes.Contains(JctCostDatabase.CostItem(I).CostType) Then IsCostUsed = True
                        End If
                    Else
                        IsCostUsed = True
                    End If

                    'When running automated sizing, only add costs whose cost type is used in sizing
                    'or is listed as info only.
                    'When not running automated sizing, add all costs to the junction.
                    If IsCostUsed Then
                        ' Base cost items are tied to one junction. They match only when both the
                        ' junction type and the junction Number (held in ObjTag) are equal.
                        If JctCostDatabase.CostItem(I).IsKBaseCost Then
                            If TempJct.JctType = JctCostDatabase.CostItem(I).JctType Then
                                If TempJct.Number = JctCostDatabase.CostItem(I).ObjTag Then
                                    TempJct.AddCost(JctCostDatabase.CostItem(I), False)
                                    TempJct.CostDataAvailable = True
                                End If
                            End If
                        Else
                            'Is a Cost DB item
                            If TempJct.IsCostDBUsed(JctCostDatabase.CostItem(I).CostDBDesc, False) Then
                                ' RefersToName is a comma-separated reference. The first field is
                                ' a junction type name, turned into JType. The second field is the
                                ' junction's name, which is stored in the Length variable.
                                RType = JctCostDatabase.CostItem(I).RefersToName
                                Length = GetFieldFromReference(1, RType, sepTypeEnum.SepTypeComma)
                                JType = GetJctTypeFromName(Length)
                                Length = GetFieldFromReference(2, RType, sepTypeEnum.SepTypeComma)

                                ' The pump branch is taken only when this junction and the
                                ' reference both have type 17.
                                If (TempJct.JctType = 17) And (TempJct.JctType = JType) Then
                                    ' Only a curve-type pump with more than one configuration
                                    ' needs the configuration part of the reference matched.
                                    If ((TempJct.SpecificJunctionType.NumConfigs > 1) And (TempJct.SpecificJunctionType.PumpType = PumpTypeEnum.PumpTypeCurve)) Then
                                        'At this point - Length contains just Junc(#)_Config(h) (from junc(#)_Config(#) )
                                        SplitPumpConfigRefersTo(Length, Remainder)
                                        ' The code then compares Length with the junction's
                                        ' CustomName and Remainder with configuration text. So the
                                        ' split is relied on to leave the name in Length and the
                                        ' configuration part, if any, in Remainder.
                                        If Not String.IsNullOrEmpty(Remainder) Then
                                            If TempJct.CustomName = Length Then
                                                ' Tries each configuration in turn. The first one
                                                ' whose built reference text equals Remainder adds
                                                ' the item once and ends the search.
                                                For Q = 1 To TempJct.SpecificJunctionType.NumConfigs
                                                    Received = BuildPumpConfigReferToText(TempJct.SpecificJunctionType.PumpConfig(Q))
                                                    If Remainder = Received Then
                                                        TempJct.AddCost(JctCostDatabase.CostItem(I), False)
                                                        TempJct.CostDataAvailable = True
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        Else
                                            'Don't need to find/match config (because pump has only one Highest Efficiency Config
                                            If TempJct.CustomName = Length Then
                                                TempJct.AddCost(JctCostDatabase.CostItem(I), False)
                                                TempJct.CostDataAvailable = True
                                            End If
                                        End If
                                    Else
                                        'Pump has only one Highest Efficiency Config
                                        If TempJct.CustomName = Length Then
                                            TempJct.AddCost(JctCostDatabase.CostItem(I), False)
                                            TempJct.CostDataAvailable = True
                                        End If
                                    End If
                                Else 'Not a pump
                                    ' For a junction that is not a pump, both the name and the
                                    ' referenced type must match.
                                    If (TempJct.CustomName = Length) And (TempJct.JctType = JType) Then
                                        TempJct.AddCost(JctCostDatabase.CostItem(I), False)
                                        TempJct.CostDataAvailable = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next I

                If AnnualCostsUsed Then
                    ' Energy costs are attached only to pumps (type 17). Other junctions never get
                    ' an energy item here.
                    If TempJct.JctType = 17 Then
                        If CostSettings.EnergyCostSource = optEnergyCostSourceEnum.EnergyCostSourceDB Then
                            For I = 1 To EnergyCostDatabase.NumberOfCostItems
                                ' In database mode, every energy item whose RefersToName the
                                ' junction accepts is added, so one pump may receive several.
                                If TempJct.IsCostDBUsed(EnergyCostDatabase.CostItem(I).RefersToName, True) Then
                                    TempJct.AddCost(EnergyCostDatabase.CostItem(I), False)
                                    TempJct.CostDataAvailable = True
                                End If
                            Next
                        Else
                            TempJct.AddCost(ThisCostSettings, False)  'Add cost with one cost item
                            TempJct.CostDataAvailable = True
                        End If
                    End If
                End If

            End If
        Next JctObjIndex

        ' The list of cost types to check comes from the sizing objective or from the cost
        ' settings, using the same test that chose SelectedCostSource.
        If IsAutomatedSizingUsedAny() Then
            NumObjectiveCostTypes = OptimizationData.NumObjectiveCostTypes
        Else
            NumObjectiveCostTypes = CostSettings.NumCostTypes
        End If

        For JctIndex = 1 To MaxJctIndex
            ' Walks junctions in row order through the map, so NoCostInfo entries appear in
            ' display order rather than object order.
            JctObjIndex = JctIndexFromRow(JctIndex)
            'Check only post-analysis best alts
            'Check only those items which are not To Be Removed and which have Costs selected
            If JctObj(JctObjIndex).JctOptimizationLevel >= optoptlevelEnum.OptItemPostAnalysis And _
                        SelectedCostSource = optobjCategoryEnum.optobjCatMonetary Then
                With JctObj(JctObjIndex)
                    CostItemString = ""
                    NumMissing = 0
                    For N = 1 To NumObjectiveCostTypes
                        If IsAutomatedSizingUsedAny() Then
                            CostType = OptimizationData.ObjectiveCostType(N)
                        Else
                            CostType = CostSettings.CostType(N)
                        End If

                        ' If an Annual Cost Type is being considered AND
                        ' the current junction is not a pump, then a Cost Item is not needed
                        ' for the current junction
                        If CostType = optobjCostTypeEnum.optobjCostTypeOperation And Not (.JctType = 17) Then
                            FoundCostType = True
                        Else

                            FoundCostType = False
                            For I = 1 To .NumCostItems
                                If .CostItem(I).CostType = CostType Then
                                    ' A database item on a pump may name a configuration, so it is
                                    ' checked against the pump's current configuration.
                                    If ((.JctType = 17) And (Not .CostItem(I).IsKBaseCost)) Then
                                        'This is a DB-referring Cost Item for a Pump (need to check config)
                                        If (.JPump.CurrentConfig = 0) Or (.JPump.PumpType <> PumpTypeEnum.PumpTypeCurve) Then
                                            FoundCostType = True
                                        Else
                                            'This is a DB-referring Cost Item for a Pump (need to check config)
                                            Length = GetFieldFromReference(2, .CostItem(I).RefersToName, sepTypeEnum.SepTypeComma)
                                            SplitPumpConfigRefersTo(Length, Remainder)
                                            ' A reference with no configuration part fits any
                                            ' configuration.
                                            If String.IsNullOrEmpty(Remainder) Then
                                                FoundCostType = True
                                            Else
                                                ' Otherwise the configuration text must equal the
                                                ' text built from the pump's current configuration.
                                                ' An item for another configuration does not count.
                                                If Remainder = BuildPumpConfigReferToText(.JPump.PumpConfig(.JPump.CurrentConfig)) Then
                                                    FoundCostType = True
                                                End If
                                            End If
                                        End If
                                    Else
                                        If .CostItem(I).IsKBaseCost Then
                                            'Entry is for the current base Junction (e.g. not its reservoir)
                                            If .CostItem(I).KBaseObjIndex = JctObjIndex And .CostItem(I).RefersToType = costdbRefersToEnum.RefersToJunction Then
                                                If .CostItem(I).JctType = .JctType Then
                                                    'This is a base item for the current Junction
                                                    FoundCostType = True
                                                End If
                                            End If
                                        Else
                                            'This is a DB-referring Cost Item
                                            FoundCostType = True
                                        End If
                                    End If
                                    If FoundCostType = True Then Exit For
                                End If
                            Next
                        End If
                        If FoundCostType = False Then
                            ' Joins the names of missing cost types with ", ". For example, with
                            ' two missing types A and B, the first pass gives "A" with NumMissing
                            ' 1, and the second gives "A, B" with NumMissing 2.
                            If NumMissing > 0 Then CostItemString = CostItemString & ", "
                            CostItemString = CostItemString & GetObjectiveCostTypeName(CostType, False)
                            NumMissing = NumMissing + 1
                        End If
                    Next

                    ' Each failing junction adds one line, "<number and name> - <missing types>",
                    ' and its CostDataAvailable is overwritten to match the result of this check.
                    If NumMissing > 0 Then
                        NumberOfItemsDontNeedCost += 1
                        ReDim Preserve NoCostInfo(NumberOfItemsDontNeedCost)
                        NoCostInfo(NumberOfItemsDontNeedCost) = .NumberAndName(True, 1, False) + " - " + CostItemString
                        .CostDataAvailable = False
                    Else
                        .CostDataAvailable = True
                    End If

                End With
            End If
        Next

        ' The header is placed in front of the junction lines. For example, with 2 entries and 13
        ' header lines, the array grows to 15, entry 2 moves to 15 and entry 1 to 14, and the
        ' count becomes 15. Moving from the top down means no entry is overwritten before it has
        ' been copied.
        If NumberOfItemsDontNeedCost > 0 Then
            If IsAutomatedSizingUsedAny() Then
                NumInfoHeaderLines = 13
                ReDim Preserve NoCostInfo(NumberOfItemsDontNeedCost + NumInfoHeaderLines)
                ' Shift entry of cost items needed down
                For J = NumberOfItemsDontNeedCost To 1 Step -1
                    NoCostInfo(J + NumInfoHeaderLines) = NoCostInfo(J)
                Next J
                NumberOfItemsDontNeedCost += NumInfoHeaderLines

                NoCostInfo(1) = "These junctions do not have a cost defined for one or more of the parts of the objective"
                NoCostInfo(2) = "(e.g. Material, Installation, etc.). Costs are defined in one or more Cost Libraries, "
                NoCostInfo(3) = "which are then connected to the model by using the Library Manager."
                NoCostInfo(4) = ""
                NoCostInfo(5) = "Energy Costs can be defined in one of two ways:"
                NoCostInfo(6) = "     1) Created using the Energy Cost Library and then connected to the model using the"
                NoCostInfo(7) = "              Library Manager."
                NoCostInfo(8) = "     2) Specified as a fixed cost on the Sizing Objective Panel."
                NoCostInfo(9) = ""
                NoCostInfo(10) = "If a library name is listed for a junction, that library is not connected or may have been"
                NoCostInfo(11) = "renamed. Please select a new cost library on the Cost tab in the junction's Properties Window."
                NoCostInfo(12) = New String("-"c, 160)
                NoCostInfo(13) = " "
            Else
                ' Without automated sizing, the header depends on the cost calculation mode. In
                ' any other mode no header is added, and the count covers only the junction lines.
                If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                    NumInfoHeaderLines = 13
                    ReDim Preserve NoCostInfo(NumberOfItemsDontNeedCost + NumInfoHeaderLines)
                    ' Shift entry of cost items needed down
                    For J = NumberOfItemsDontNeedCost To 1 Step -1
                        NoCostInfo(J + NumInfoHeaderLines) = NoCostInfo(J)
                    Next J
                    NumberOfItemsDontNeedCost += NumInfoHeaderLines

                    NoCostInfo(1) = "These junctions do not have a cost defined for one or more of the parts selected in the"
                    NoCostInfo(2) = "Cost Settings (e.g. Material, Installation, etc.). Costs are defined in one or more Cost Library"
                    NoCostInfo(3) = "which are then connected to the model using the Library Manager."
                    NoCostInfo(4) = ""
                    NoCostInfo(5) = "Energy Costs are defined in one of two ways:"
                    NoCostInfo(6) = "     1) Created using the Energy Cost Library and then connected to the model using the"
                    NoCostInfo(7) = "              Library Manager."
                    NoCostInfo(8) = "     2) Specified as a fixed cost in the Cost Settings Window."
                    NoCostInfo(9) = ""
                    NoCostInfo(10) = "If a library name is listed for a junction, that library is not connected or may have been"
                    NoCostInfo(11) = "renamed. Please select a new cost library on the Cost tab in the junction's Properties Window."
                    NoCostInfo(12) = New String("-"c, 160)
                    NoCostInfo(13) = " "
                ElseIf FORMMDI.costcalcMode = costcalcmodeEnum.costcalcPumpEnergy Then
                    ' The pump-energy header is shorter (9 lines) and speaks only of energy costs.
                    NumInfoHeaderLines = 9
                    ReDim Preserve NoCostInfo(NumberOfItemsDontNeedCost + NumInfoHeaderLines)
                    ' Shift entry of cost items needed down
                    For J = NumberOfItemsDontNeedCost To 1 Step -1
                        NoCostInfo(J + NumInfoHeaderLines) = NoCostInfo(J)
                    Next J
                    NumberOfItemsDontNeedCost += NumInfoHeaderLines

                    NoCostInfo(1) = "These junctions do not have an energy cost defined. Energy Costs are defined in one of two ways:"
                    NoCostInfo(2) = "     1) Created using the Energy Cost Library and then connected to the model using the"
                    NoCostInfo(3) = "              Library Manager."
                    NoCostInfo(4) = "     2) Specified as a fixed cost in the Cost Settings Window."
                    NoCostInfo(5) = " "
                    NoCostInfo(6) = "If a library name is listed for a junction, that library is not connected or may have been"
                    NoCostInfo(7) = "renamed. Please select a new cost library on the Cost tab in the junction's Properties Window."
                    NoCostInfo(8) = New String("-"c, 160)
                    NoCostInfo(9) = " "
                End If
            End If

            If ShowInfoForm Then
                With GenInfoForm
                    ' A help topic is set only if the form has none yet.
                    If (.HelpTopic = HelpSource.HelpEnum.None) Then .HelpTopic = HelpSource.HelpEnum.Database_Manager
                    .Text = "Insufficient Junction Cost Data"
                    .LBL_Header.Text = "The following junction names do not have the required cost data:"
                    .LBL_Question.Text = "Do you want to continue without costs for these items?"
                    ' Passes the count of filled entries, header included, so the form reads
                    ' indices 1 through that count.
                    .ShowOKCancelWithArray(NoCostInfo, NumberOfItemsDontNeedCost, True, False)
                    GenInfoForm.ShowDialog()
                    ' Cancel disposes the form and returns -31 at once, so the caller can stop. OK
                    ' falls through and returns 0 at the end.
                    If .Cancelled Then
                        GenInfoForm.Dispose()
                        Return -31
                    End If
                End With
                GenInfoForm.Dispose()
            Else
                With GenInfoForm
                    ' Without a dialog, the lines are appended to the form's list, after three
                    ' blank lines if the list already holds text.
                    If .LST_Info.Items.Count > 0 Then
                        For J = 1 To 3
                            .LST_Info.RENVEVIAListAdd("")
                        Next
                    End If
                    For J = 1 To NumberOfItemsDontNeedCost
                        .LST_Info.RENVEVIAListAdd(NoCostInfo(J))
                    Next J
                End With
            End If

        End If
        ' Drops the reference to the fixed energy item. The junctions it was added to still hold
        ' it through AddCost.
        ThisCostSettings = Nothing

        Return 0

    End Function

    ''' <summary>
    ''' Maps the three table-usage values to display text. Any other value gives Nothing, since no
    ''' Case returns.
    ''' </summary>
    Friend Function GetTableUsageText(ByRef Index As tableUsageEnum) As String
        Select Case Index
            Case tableUsageEnum.tableUsageNone : Return "(None)"
            Case tableUsageEnum.tableUsageMultiplier : Return "Table of Multipliers"
            Case tableUsageEnum.tableUsageCost : Return "Table of Costs"
        End Select
    End Function

    ''' <summary>
    ''' Reverse lookup of GetTableUsageText. It returns -1 when no text matches.
    ''' </summary>
    Friend Function GetTableUsageFromText(ByRef InString As String) As tableUsageEnum
        Dim K As tableUsageEnum

        'The following initializes the return value to not found
        GetTableUsageFromText = -1

        ' Tries each value from tableUsageNone up to 2 in order and keeps the first whose text
        ' equals InString exactly.
        For K = tableUsageEnum.tableUsageNone To 2
            If GetTableUsageText(K) = InString Then
                GetTableUsageFromText = K
                Exit For
            End If
        Next K

    End Function

#Region "Optimization Parameters"

#Region "   Functions to Translate Categories from Integer to Text"

#End Region
#End Region

#Region "The Optimization Functions"


#Region "Loading Data into Evolutionary Algorithm Optimization Data"
#End Region

#End Region

End Module
