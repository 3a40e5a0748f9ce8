Option Explicit On
Option Strict On

Partial Module Optimization_Mod
    'SHARED OPTIMIZATION ITEMS

    ''' <summary>
    ''' Returns a bit mask with one bit per problem type. 1 is a common size group problem, 2 is a
    ''' cost junction outside the custom library, 4 is no energy cost source, 8 is a dependent pipe
    ''' length mismatch, 16 is a dependent junction problem, 32 is an invalid max cost group, 64 is
    ''' a group with mixed dependencies and 128 is a pipe without a candidate set. 512 is returned
    ''' alone when the user declines the candidate set correction. For example, a common size
    ''' problem plus an energy problem returns 1 + 4 = 5. PipeIndexFromRow and JctIndexFromRow map
    ''' display rows 1..Max to object indexes, so problems are listed in row order. ErrStrings is
    ''' filled only when ShowInfoForm is False.
    ''' </summary>
    Friend Function CheckModelSetup(ByRef PipeIndexFromRow() As Integer, ByRef JctIndexFromRow() As Integer, ByRef ShowInfoForm As Boolean, ByRef ErrStrings() As String) As Integer
        'This function checks various aspects of the model to determine if the pipe
        'sizes and cost info are set up to run the cases in the program specified

        'LOCAL VARIABLES
        Dim NumInvalid() As Integer
        Dim CandSetGroup As Integer
        Dim p As Integer
        Dim MSTIndex As Integer
        Dim TestFlag As Boolean
        Dim WarningFlag As Boolean
        Dim NumDBL As Integer
        Dim TotalLen As Single
        Dim CostGroup As String
        Dim NumInvalidJcts() As Integer
        Dim GroupMaxCostIndex As Integer
        Dim GroupIndex() As Integer
        Dim GroupObj As Group_Cls
        Dim Index As Integer

        Dim Pipe As Pipe_Cls
        Dim JctObj1 As JunctionCommon
        Dim I As Integer
        Dim J As Integer
        Dim M As Integer
        Dim MaxCostTypeIndex As optobjCostTypeEnum
        Dim z As Integer
        Dim y As Integer

        ' MyWindow collects the messages of every check below. It is shown once at the end, or its
        ' lines are copied to ErrStrings.
        Dim MyWindow As New General_Info_Form
        If EXE_Mode = True Then
            ' In EXE_Mode a runtime error falls through to the next statement. A failing check
            ' then leaves its counter and bit as far as it got.
            On Error Resume Next
        End If
        Dim TempCursor As Windows.Forms.Cursor
        TempCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Each check adds its own power of two at most once, so the sum stays a valid bit mask.
        CheckModelSetup = 0 'no errors

        ' With automated sizing, junction costs are checked only for a monetary objective. Without
        ' it, they are checked only when the cost data type is engineering.
        Dim CheckCost As Boolean = False
        If IsAutomatedSizingUsedAny() = True Then
            If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
                CheckCost = True
            End If
        Else
            If CostSettings.CostDataType = optobjCategoryEnum.optobjCatEngineering Then
                CheckCost = True
            End If
        End If

        'IMPORTANT NOTE: THIS SUBROUTINE MUST DETECT ALL ERRORS, NOT PART OF THE PIPE-SIZE DATA
        'STRUCTURE LOOP DO TO SHARED PIPES, FOR INSTANCE
        'Check pipes in Pipe-Size structures to insure they have their groups shared
        If IsAutomatedSizingUsedAny() = True Then
            ' The common size and candidate set checks run only for a full optimize run at level 4
            ' or above. The cost and group checks further down do not depend on this.
            If OptimizationUse = OptimizationUseEnum.OptimizationUseOptimize And OptimizationData.OptimizeLevel >= 4 Then

                'The next section checks to see if pipes with a defined common
                'size group have the right candidate set type

                'Just change the common size ranges, so all pipes have the same candidate set 
                'when they are linked in a common size group. Do not change the candidate set MSTs.
                ResetLinksFromCustomSizeGroups(False, -1, -1, -1, False)

                ReDim NumInvalid(MaxPipeIndex)
                NumDBL = 0

                For p = 1 To MaxPipeIndex
                    Pipe = PipeObj(p)
                    ' This parses as (OptimizeFlag = optFixed) = False, so only pipes that are not
                    ' fixed are checked. The same test is repeated in the next two loops.
                    If Pipe.IsPipeDiscreteOrDependent = True And PipeObj(p).OptimizeFlag = OptimizeFlagEnum.optFixed = False Then 'If the pipe has a candidate set of pipes
                        If Pipe.LinkData > 0 Then         'The pipe is linked to something (dumb link or pipe with different candidate set)
                            MSTIndex = Pipe.GetUltimateLinkPipeIndex(False)

                            ' Codes are 1 when no valid pipe is reached through the links, 2 when
                            ' this linked pipe's master is itself linked onward (LinkData not -1),
                            ' and 3 when the master is not optLinked. Any nonzero code is listed
                            ' under the same message.
                            If MSTIndex <= 0 Then   'No valid pipe index to linked (dumb link case)
                                NumInvalid(p) = 1
                                NumDBL = NumDBL + 1
                            ElseIf (PipeObj(MSTIndex).LinkData <> -1) And (Pipe.OptimizeFlag = OptimizeFlagEnum.optLinked) Then
                                NumInvalid(p) = 2
                                NumDBL = NumDBL + 1
                            ElseIf PipeObj(MSTIndex).OptimizeFlag <> OptimizeFlagEnum.optLinked Then    'The pipe is not linked to the right candidate set (dumb link case)
                                NumInvalid(p) = 3
                                NumDBL = NumDBL + 1
                            Else
                                ' This step changes the model rather than only reporting on it. A
                                ' linked pipe takes the master's range name. If its own material,
                                ' size and type are not in that range, it also takes the master's
                                ' values, so the candidate set checks below find it valid.
                                If Pipe.PipeSizeRangeName <> PipeObj(MSTIndex).PipeSizeRangeName Then
                                    'At this time set the common group pipe names to the master name.
                                    Pipe.PipeSizeRangeName = PipeObj(MSTIndex).PipeSizeRangeName
                                    If MSTInRangeSet(Pipe.Material, Pipe.Size, Pipe.MaterialType, Pipe.PipeSizeRangeName) = False Then
                                        'Found a different material type for pipes in the pipe-size range set
                                        Pipe.Material = PipeObj(MSTIndex).Material
                                        Pipe.Size = PipeObj(MSTIndex).Size
                                        Pipe.MaterialType = PipeObj(MSTIndex).MaterialType
                                    End If
                                End If
                            End If  'Pipes do not have same pipe-size range
                        End If  'Pipe is linked
                    End If  'Pipe has a pipe-size range

                Next p


                'If any of the pipes in the common size group has a different material type then this is a problem

                'Display messages if NumInvalid() array is non-zero
                If NumDBL > 0 Then
                    With MyWindow
                        If .LST_Info.Items.Count > 0 Then
                            ' The three blank lines separate this block from an earlier check only
                            ' when the list already has text.
                            For m = 1 To 3
                                .LST_Info.RENVEVIAListAdd("")
                            Next
                        End If

                        .HelpTopic = HelpSource.HelpEnum.Common_Size_Group
                        .LST_Info.RENVEVIAListAdd("There is an issue with the Common Size Groups for the following pipes.")
                        .LST_Info.RENVEVIAListAdd("Please check the Common Size Group assignments in the Sizing Window.")
                        .LST_Info.RENVEVIAListAdd(" ")

                        For p = 1 To MaxPipeIndex
                            ' NumInvalid is indexed by pipe index, while the list is walked by
                            ' display row. PipeIndexFromRow must hold a valid index for every row
                            ' from 1 to MaxPipeIndex.
                            If NumInvalid(PipeIndexFromRow(p)) > 0 Then
                                .LST_Info.RENVEVIAListAdd(PipeObj(PipeIndexFromRow(p)).NumberAndName(True, 1, False))
                            End If
                        Next
                    End With    'myWindow

                    ' Bit 1 is set once no matter how many pipes are flagged.
                    CheckModelSetup = CheckModelSetup + 1 'Add to the properly formated binary number

                End If  'numDBL >0


                'Check for pipes without candidate sets assigned
                ReDim NumInvalid(MaxPipeIndex)
                NumDBL = 0

                For p = 1 To MaxPipeIndex
                    Pipe = PipeObj(p)
                    If Pipe.IsPipeDiscreteOrDependent = True And Pipe.OptimizeFlag = OptimizeFlagEnum.optFixed = False Then
                        'Pipe uses a candidate pipe set
                        CandSetGroup = GetPipeSizeRangeNumber(Pipe.PipeSizeRangeName)
                        ' A value of 0 means the pipe's range name matches no defined candidate
                        ' set, for example after the set was renamed.
                        If CandSetGroup = 0 Then
                            NumInvalid(p) = 1
                            NumDBL = NumDBL + 1
                        End If
                    End If
                Next p

                'Display this message if any pipes need to be redefined by the user
                If NumDBL > 0 Then
                    With MyWindow
                        If .LST_Info.Items.Count > 0 Then
                            For m = 1 To 3
                                .LST_Info.RENVEVIAListAdd("")
                            Next
                        End If

                        ' A HelpTopic of -1 means no earlier check has set one, so the first check
                        ' that finds a problem picks the help topic. The common size check sets it
                        ' without testing because it is the first check.
                        If .HelpTopic = HelpSource.HelpEnum.None Then
                            .HelpTopic = HelpSource.HelpEnum.Pipe_Size_Range_Set_Definition
                        End If

                        .LST_Info.RENVEVIAListAdd("These pipes do not have a candidate set assigned.")
                        .LST_Info.RENVEVIAListAdd("The candidate set may have been renamed.")
                        .LST_Info.RENVEVIAListAdd("Please assign each pipe to a new or existing candidate set.")
                        .LST_Info.RENVEVIAListAdd(" ")

                        For p = 1 To MaxPipeIndex
                            If NumInvalid(PipeIndexFromRow(p)) > 0 Then
                                .LST_Info.RENVEVIAListAdd(PipeObj(PipeIndexFromRow(p)).NumberAndName(True, 1, False))
                            End If
                        Next
                    End With    'mywindow
                    ' Bit 128 is the highest bit this function adds to the mask.
                    CheckModelSetup = CheckModelSetup + 128
                End If  'num Bad = 1

                'Check for a candidate set with pipes in it with wrong material

                ReDim NumInvalid(MaxPipeIndex)
                NumDBL = 0

                For p = 1 To MaxPipeIndex
                    Pipe = PipeObj(p)
                    If Pipe.IsPipeDiscreteOrDependent = True And Pipe.OptimizeFlag = OptimizeFlagEnum.optFixed = False Then

                        CandSetGroup = GetPipeSizeRangeNumber(Pipe.PipeSizeRangeName)
                        If CandSetGroup > 0 Then
                            'Found pipe with a candidate pipe set
                            With PipeObj(p)
                                ' Code 1 means the material differs from the set. Code 2 means the
                                ' material matches but no discrete entry has both the same size
                                ' and type. A set with zero discrete sizes always gives code 2.
                                If .Material <> PipeSizeRange(CandSetGroup).Material Then
                                    NumInvalid(p) = 1
                                    NumDBL = NumDBL + 1
                                Else
                                    'Loop through looking for a matching size/type
                                    TestFlag = False
                                    For z = 1 To PipeSizeRange(CandSetGroup).NumDiscreteSizes
                                        If .Size = PipeSizeRange(CandSetGroup).DiscreteSizeList(z).MSize AndAlso .MaterialType = PipeSizeRange(CandSetGroup).DiscreteSizeList(z).MType Then
                                            TestFlag = True
                                            Exit For
                                        End If
                                    Next z
                                    If TestFlag = False Then
                                        NumInvalid(p) = 2
                                        NumDBL = NumDBL + 1
                                    End If
                                End If
                            End With 'pipeobj(p)
                        End If  'candSetGroup > 0
                    End If  'IsPipeDiscreteOrDependent() = True

                Next p

                'Display problem list if any invalid items were found
                If NumDBL > 0 Then
                    ' This check uses its own form rather than MyWindow. Its problems add no bit
                    ' and are never copied into ErrStrings. When ShowInfoForm is False the list is
                    ' built but nothing is shown or changed.
                    Dim MyInfoWindow As New General_Info_Form
                    With MyInfoWindow
                        .HelpTopic = HelpSource.HelpEnum.Pipe_Size_Range_Set_Definition

                        Dim CandSetPipeList As New SortedList(Of Integer, Integer)
                        Dim SetProblemType As Integer = 0
                        Dim IncludesMaterialError As Boolean = False

                        'Create a sorted list of pipe indexes with problems so 
                        'pipes will be displayed in order with pipe index
                        For p = 1 To MaxPipeIndex
                            If NumInvalid(PipeIndexFromRow(p)) > 0 Then
                                'At this point PipeIndexFromRow is the same as pipe index
                                'Might want to change this in the future
                                If SetProblemType = 0 Then
                                    SetProblemType = NumInvalid(PipeIndexFromRow(p))
                                Else
                                    If SetProblemType <> NumInvalid(PipeIndexFromRow(p)) Then
                                        ' This is True when both codes 1 and 2 occur. Both
                                        ' headings are then shown: the material heading first and
                                        ' the size and type heading before the first code 2 pipe.
                                        IncludesMaterialError = True
                                    End If
                                End If
                                ' The key is the row number, and later it is used directly as a
                                ' pipe index in PipeObj(SetItem.Key). The SortedList returns pipes
                                ' in ascending key order.
                                CandSetPipeList.Add(p, NumInvalid(PipeIndexFromRow(p)))

                            End If
                        Next p

                        If IncludesMaterialError = True Or (IncludesMaterialError = False And SetProblemType = 1) Then
                            .LST_Info.RENVEVIAListAdd("These pipes have a different material than their assigned candidate set:")
                        ElseIf SetProblemType = 2 Then
                            .LST_Info.RENVEVIAListAdd("These pipes have a size and type that is not within their candidate set's range:")
                        End If

                        'Another display for size and material problems
                        Dim TypeHeaderDisplayed = False

                        For Each SetItem As KeyValuePair(Of Integer, Integer) In CandSetPipeList
                            If IncludesMaterialError = True AndAlso SetItem.Value = 2 Then
                                If TypeHeaderDisplayed = False Then
                                    .LST_Info.RENVEVIAListAdd("")
                                    .LST_Info.RENVEVIAListAdd("These pipes have a size and type that is not within their candidate set's range:")
                                    TypeHeaderDisplayed = True
                                End If
                            End If

                            .LST_Info.RENVEVIAListAdd(PipeObj(SetItem.Key).NumberAndName(True, 1, False))

                        Next

                        'Ask the user if they want the closest equivalent candSet MST
                        If ShowInfoForm = True Then

                            .LST_Info.RENVEVIAListAdd("")
                            .LST_Info.RENVEVIAListAdd("Would you like " + AFTAppName + " to automatically change the invalid material, size, and types to the closest")
                            .LST_Info.RENVEVIAListAdd(" equivalent candidate set material, size, and type?")

                            System.Windows.Forms.Cursor.Current = Cursors.Default
                            .Text = "Model Diagnostics"
                            .LBL_Header.Text = "The following problems were found with this model:"
                            .ShowData(0, 0, True)
                            .ShowYesNoCancel()
                            .ShowDialog()
                            ' Any answer other than Yes returns 512 at once. The later checks are
                            ' skipped, bits 1 and 128 already added are dropped, MyWindow is never
                            ' shown and the cursor is not put back.
                            If .ResponseYesorNo = DialogResult.Yes Then

                                SetPipeMSTsToClosestEquivalentCandSetMST(CandSetPipeList)

                            Else
                                ' Response is negitive or later on response = cancel.
                                Return 512

                            End If

                        End If

                    End With

                End If

            End If
        End If


        'Check junctions with custom component to insure they have data
        If CheckCost = True Then
            ReDim NumInvalidJcts(MaxJctIndex)
            NumDBL = 0
            For J = 1 To MaxJctIndex
                'Add pump stations if cost is enabled
                With JctObj(J)
                    'Only look at cost enabled opt junctions for cost assigned components
                    If CInt(.JctOptimizationLevel) >= 3 Then
                        If GetCustomCompIndex(.CustomName) = 0 And JctObj(J).IsKBaseJct = False Then
                            NumInvalidJcts(J) = 1
                            NumDBL = NumDBL + 1
                        End If
                    End If
                End With
            Next J

            'Display a nice message and abort if unassigned junctions are being used
            If NumDBL > 0 Then
                With MyWindow
                    If .LST_Info.Items.Count > 0 Then
                        For m = 1 To 3
                            .LST_Info.RENVEVIAListAdd("")
                        Next
                    End If

                    If .HelpTopic = HelpSource.HelpEnum.None Then
                        .HelpTopic = HelpSource.HelpEnum.Using_Cost_Databases
                    End If

                    .LST_Info.RENVEVIAListAdd("These junctions are set to have their cost calculated")
                    .LST_Info.RENVEVIAListAdd("but are not part of the Custom Junction Library.")
                    .LST_Info.RENVEVIAListAdd("Only items in the Custom Component Library can have")
                    .LST_Info.RENVEVIAListAdd("costs calculated. Please choose an item from the")
                    .LST_Info.RENVEVIAListAdd("Custom Junction Library or choose Do Not Calculate")
                    .LST_Info.RENVEVIAListAdd("Costs for each of these junctions.")
                    .LST_Info.RENVEVIAListAdd(" ")
                    For J = 1 To MaxJctIndex
                        If NumInvalidJcts(JctIndexFromRow(J)) > 0 Then
                            .LST_Info.RENVEVIAListAdd(JctObj(JctIndexFromRow(J)).NumberAndName(True, 1, False))
                        End If

                    Next J
                End With    'mywindow
                CheckModelSetup = CheckModelSetup + 2
            End If
        End If


        'This section checks for items in the calcdata loop that don't belong to a cost database
        'Check to see if a energy cost source has been selected
        TestFlag = False
        ' The energy source check runs only when automated sizing is used and costs are checked,
        ' and only if an objective cost type is operation.
        If IsAutomatedSizingUsedAny() = True AndAlso CheckCost = True Then
            'Although costs may be calculated using the engineer data types, they
            'may be converted to monetary data types
            'In either case, the user must have a source for energy costs
            With OptimizationData
                For y = 1 To .NumObjectiveCostTypes
                    If .ObjectiveCostType(y) = optobjCostTypeEnum.optobjCostTypeOperation Then
                        TestFlag = True
                        Exit For
                    End If
                Next y

                If TestFlag = True Then
                    'If the optimization has operation cost included then verify an energy cost source exists
                    If CostSettings.EnergyCostSource = 0 Then
                        ' A source of 0 means energy cost comes from a database. The warning
                        ' clears as soon as any database has field 15 connected.
                        WarningFlag = True  'energy cost comes from a database field
                        'Find a database in this group
                        For y = 1 To ComponentData.NumDatabases
                            If ComponentData.DatabaseObj(y).IsDBFieldConnected(15) = True Then
                                'at least one database has an energy cost field
                                WarningFlag = False 'there is an energy cost from the database
                                Exit For
                            End If
                        Next y

                    Else    'Energy cost comes from a constant value
                        ' A constant energy cost of zero is accepted. Only a negative value or
                        ' missing units raise the warning.
                        WarningFlag = False
                        With CostSettings
                            If .EnergyCostValue < 0 Then
                                WarningFlag = True   'Energy value is less than zero - problems
                            ElseIf CommonStrings.UnitsExist(.EnergyCostUnits) = False Or CommonStrings.UnitsExist(.EnergyCostPerUnits) = False Then
                                WarningFlag = True  'Energy per cost expression is not fully assigned - problems
                            End If
                        End With
                    End If

                    'If the energy cost setting points to a database then Wh should be connected 
                    'Set the flag if Wh for the loop is not connected
                    'This section may have to be restructured when energy is used specifically for non-pump elements

                    If WarningFlag = True Then
                        ' A missing energy source is reported only if some pump is at optimization
                        ' level 3 or above. Without such a pump no junction needs an energy cost.
                        WarningFlag = False

                        'All scenarios have been eliminated where energy cost is coming from the 
                        'constant source or from a database but Wh is not connected to the db.

                        'May need to consider the database connect fields data
                        For J = 1 To MaxJctIndex
                            With JctObj(J)
                                If .JctType = jctypEnum.optJPump And CInt(.JctOptimizationLevel) >= 3 Then
                                    WarningFlag = True
                                    Exit For
                                End If
                            End With
                        Next J
                    End If

                    If WarningFlag = True Then
                        'Display a message describing the problem and abort
                        With MyWindow
                            If .LST_Info.Items.Count > 0 Then
                                For m = 1 To 3
                                    .LST_Info.RENVEVIAListAdd("")
                                Next
                            End If

                            If .HelpTopic = HelpSource.HelpEnum.None Then
                                .HelpTopic = HelpSource.HelpEnum.Cost_Database_Overview
                            End If

                            .LST_Info.RENVEVIAListAdd("There is no cost data for energy available. The optimization")
                            .LST_Info.RENVEVIAListAdd("costs include operation, however there is no data to calculate")
                            .LST_Info.RENVEVIAListAdd("the cost of power of the pumps. Please add energy costs to a")
                            .LST_Info.RENVEVIAListAdd("cost library and then select the Energy Cost item for that")
                            .LST_Info.RENVEVIAListAdd("library in the Library Manager.")
                            .LST_Info.RENVEVIAListAdd(" ")
                        End With    'MyWindow
                        CheckModelSetup = CheckModelSetup + 4
                    End If
                End If
            End With    'optimizationData
        End If  'if databae

        'Dependent Design Case Checks
        If IsAutomatedSizingUsedAny() = True Then
            If OptimizationData.DependentDesignCase <> 0 Then

                'Check to see that all dependent design case pipes are the same "size" as other case pipes
                'Check the total lengths of each and see if they match

                ReDim NumInvalid(MaxPipeIndex)
                NumDBL = 0
                For p = 1 To MaxPipeIndex
                    ' Only fixed pipes linked to another pipe are treated as dependent design case
                    ' pipes. A tag that resolves to index 0 or less is skipped without a message.
                    If PipeObj(p).OptimizeFlag = OptimizeFlagEnum.optFixed And PipeObj(p).LinkData > 0 Then
                        MSTIndex = PipeIndexFromTag(PipeObj(p).LinkData)
                        'MSTIndex becomes the number of the MST
                        If MSTIndex > 0 Then
                            ' Total lengths must be exactly equal. Any difference, however small,
                            ' flags the dependent pipe.
                            If PipeObj(p).LengthTotal <> PipeObj(MSTIndex).LengthTotal Then
                                NumDBL = NumDBL + 1
                                NumInvalid(p) = 1
                            End If
                        End If
                    End If
                Next p

                'Display the messages
                If NumDBL > 0 Then
                    With MyWindow
                        If .LST_Info.Items.Count > 0 Then
                            For m = 1 To 3
                                .LST_Info.RENVEVIAListAdd("")
                            Next
                        End If
                        .LST_Info.RENVEVIAListAdd("These pipes are linked as a dependent design case, however,")
                        .LST_Info.RENVEVIAListAdd("the pipe to which they are linked does not have the same data.")
                        .LST_Info.RENVEVIAListAdd("Please examine the data and ensure the pipes are")
                        .LST_Info.RENVEVIAListAdd("the same.")
                        .LST_Info.RENVEVIAListAdd(" ")

                        For p = 1 To MaxPipeIndex
                            If NumInvalid(PipeIndexFromRow(p)) > 0 Then
                                .LST_Info.RENVEVIAListAdd(PipeObj(PipeIndexFromRow(p)).NumberAndName(True, 1, False))
                            End If
                        Next
                    End With    '

                    ' Bit 8 is for pipe length mismatches. Junction mismatches in the same
                    ' dependent case use bit 16.
                    CheckModelSetup = CheckModelSetup + 8 'Set the flag for this error message
                End If

                'Check to see that all dependent design case junctions are the same "type" as in other case
                'Only need to do this if objectives require junction cost data
                If CheckCost = True Then
                    ReDim NumInvalidJcts(MaxJctIndex)
                    NumDBL = 0
                    For p = 1 To MaxPipeIndex
                        With PipeObj(p)
                            If .OptimizeFlag = OptimizeFlagEnum.optFixed And .LinkData > 0 Then
                                MSTIndex = PipeIndexFromTag(.LinkData)
                                If MSTIndex > 0 Then
                                    'Compare down stream junctions
                                    I = JctIndexFromTag(.DownstreamJctLabel)
                                    J = JctIndexFromTag(PipeObj(MSTIndex).DownstreamJctLabel)
                                    If JctObj(I).JctType <> JctObj(J).JctType Then
                                        NumDBL = NumDBL + 1
                                        NumInvalidJcts(I) = 1   'Just show in error for downstream junctions in pipes
                                    Else    'Types match, now compare usage percents
                                        If JctObj(I).JctType = jctypEnum.optJPump Then
                                            ' TotalLen holds the summed operation multipliers of
                                            ' both pumps, each scaled by its units. For example,
                                            ' 0.6 plus 0.5 gives 1.1 and is flagged, while exactly
                                            ' 1.0 passes. Only pump I's level is tested before
                                            ' summing.
                                            If CInt(JctObj(I).JctOptimizationLevel) > 1 Then
                                                'Two pump station in a linked case, do  they have a usage factor > 100%
                                                TotalLen = JctObj(I).GetCostMult(optobjCostTypeEnum.optobjCostTypeOperation) _
                                                    * Convert_To_Decimal(JctObj(I).CostMultUnits)
                                                TotalLen = TotalLen + JctObj(J).GetCostMult(optobjCostTypeEnum.optobjCostTypeOperation) _
                                                    * Convert_To_Decimal(JctObj(J).CostMultUnits)
                                                If TotalLen > 1 Then
                                                    NumDBL = NumDBL + 1
                                                    NumInvalidJcts(I) = 2
                                                End If
                                            End If

                                        Else    'Linked cases with similar components
                                            ' A non-pump junction in a dependent case is flagged
                                            ' whenever its own level is above 1. The master
                                            ' junction's level is not examined.
                                            If CInt(JctObj(I).JctOptimizationLevel) > 1 Then
                                                'Don't allow cost optimization
                                                NumDBL = NumDBL + 1
                                                NumInvalidJcts(I) = 3

                                            End If

                                        End If
                                    End If

                                End If
                            End If
                        End With

                    Next p

                    'Display the messages
                    If NumDBL > 0 Then
                        With MyWindow
                            If .LST_Info.Items.Count > 0 Then
                                For m = 1 To 3
                                    .LST_Info.RENVEVIAListAdd("")
                                Next
                            End If
                            .LST_Info.RENVEVIAListAdd("These junctions are in a dependent design case, however,")
                            .LST_Info.RENVEVIAListAdd("one of the following problems exists: 1) The junction types")
                            .LST_Info.RENVEVIAListAdd("are not the same, 2) The usage fraction for pumps is greater")
                            .LST_Info.RENVEVIAListAdd("than one, or 3) Cost information is requested for the")
                            .LST_Info.RENVEVIAListAdd("junctions in both the Dependent Design Case and the Primary")
                            .LST_Info.RENVEVIAListAdd("Design Case.")
                            .LST_Info.RENVEVIAListAdd(" ")
                            .LST_Info.RENVEVIAListAdd("Please examine the data and correct the problems.")
                            .LST_Info.RENVEVIAListAdd(" ")

                            For J = 1 To MaxJctIndex
                                If NumInvalidJcts(JctIndexFromRow(J)) > 0 Then
                                    .LST_Info.RENVEVIAListAdd(JctObj(JctIndexFromRow(J)).NumberAndName(True, 1, False))
                                End If
                            Next
                        End With    '

                        CheckModelSetup = CheckModelSetup + 16 'Set the flag for this error message
                    End If  'NumDBL > 0

                End If  'CheckCost = True

            End If
        End If
        'End of dependent design case structures

        'Check junctions with maximum cost groups to make sure that they have a group assigned
        'to them
        If CheckCost = True Then
            ReDim NumInvalidJcts(MaxJctIndex)
            NumDBL = 0
            For J = 1 To MaxJctIndex
                'Add pump stations if cost is enabled, control valves
                JctObj1 = JctObj(J)
                ' Only pumps and control valves at level 2 or above can have max cost groups.
                ' Other junction types fall to Case Else with index 0.
                If (JctObj1.JctType = jctypEnum.optJPump Or
                    JctObj1.JctType = jctypEnum.optJControlValve) And
                    CInt(JctObj1.JctOptimizationLevel) >= 2 Then
                    'This junction has some costs enabled

                    'Display a problem if groups are defined but the group has no assigned members
                    TestFlag = False
                    'First loop though cost types
                    For MaxCostTypeIndex = optobjCostTypeEnum.optobjCostTypeMaterial To optobjCostTypeEnum.optobjCostTypeMaintenance
                        'Find group defining this data
                        CostGroup = JctObj1.GetMaxCostGroup(MaxCostTypeIndex)
                        ' A blank group name means no group dependency for that cost type, so
                        ' nothing is checked.
                        If CommonStrings.EmptyString(CostGroup) = False Then
                            'This data defines a cost group so see if the group is valid
                            'A very small chance it might be a blank group name in the worspace group manager
                            Select Case JctObj1.JctType
                                Case jctypEnum.optJPump
                                    GroupMaxCostIndex = JctObj1.JPump.GetMaxCostGroupIndex(MaxCostTypeIndex)
                                Case jctypEnum.optJControlValve
                                    GroupMaxCostIndex = JctObj1.JControlValve.GetMaxCostGroupIndex(MaxCostTypeIndex)
                                Case Else
                                    GroupMaxCostIndex = 0
                            End Select

                            ' A nonempty name that gives index 0 names no usable group. The first
                            ' failing cost type flags the junction and stops its loop.
                            If GroupMaxCostIndex = 0 Then
                                'Group is not valid or is empty string 
                                TestFlag = True
                                Exit For    'get out of the loop and flag this object
                            End If

                            'No problems found specifying a group, now see if the object occurs in that group
                            If ComponentData.WkspGroups.GetObjIndexInGroup(GroupMaxCostIndex,
                                                                           ComponentData.objtypesEnum.objtypeJct,
                                                                           JctObj1.Number, True, True) = 0 Then
                                'Object is not in the group
                                'The user should likely remove the Max Cost Group entry because this problem likely
                                'means the group has been deleted from the worspace group manager
                                TestFlag = True
                                Exit For    'get out of the loop and flag this object
                            End If
                        End If
                    Next MaxCostTypeIndex   'for all cost types

                    If TestFlag = True Then
                        'Found something is error so set flag in junction array for this junction
                        NumInvalidJcts(J) = 1
                        NumDBL = NumDBL + 1
                    End If

                End If  'optJPump
            Next J  'for each junction

            If NumDBL > 0 Then
                'Display messages
                With MyWindow
                    If .LST_Info.Items.Count > 0 Then
                        For m = 1 To 3
                            .LST_Info.RENVEVIAListAdd("")
                        Next
                    End If

                    If .HelpTopic = HelpSource.HelpEnum.None Then
                        .HelpTopic = HelpSource.HelpEnum.Maximum_Cost_Group
                    End If

                    .LST_Info.RENVEVIAListAdd("These junctions are set to have their cost calculated")
                    .LST_Info.RENVEVIAListAdd("based on a group. However, the group specified does not")
                    .LST_Info.RENVEVIAListAdd("exist or is not valid or the junction is not a member")
                    .LST_Info.RENVEVIAListAdd("of the group. Please choose a valid group")
                    .LST_Info.RENVEVIAListAdd("on the Size/Cost Assignments panel in the Sizing Window")
                    .LST_Info.RENVEVIAListAdd("for each of these junctions.")
                    .LST_Info.RENVEVIAListAdd(" ")
                    For J = 1 To MaxJctIndex
                        If NumInvalidJcts(JctIndexFromRow(J)) > 0 Then
                            .LST_Info.RENVEVIAListAdd(JctObj(JctIndexFromRow(J)).NumberAndName(True, 1, False))
                        End If

                    Next J
                End With    'mywindow
                ' Bit 32 covers both group names that do not resolve and junctions missing from
                ' their own group.
                CheckModelSetup = CheckModelSetup + 32
            End If  'got a problem

        End If

        'Now check the Junction Max Cost Groups
        'Check junctions with maximum cost groups to make sure that they have a group assigned
        'to them and that all junctions in the specified group have the same dependency
        If ComponentData.WkspGroups.NumGroups > 0 Then  'This outside if speeds up the sub
            ' Index 0 is unused. -1 means no mismatch found yet and 1 means the group has been
            ' reported. A group is marked 1 once and then skipped, so NumDBL counts groups rather
            ' than junctions.
            ReDim GroupIndex(ComponentData.WkspGroups.NumGroups)
            With ComponentData.WkspGroups
                For p = 1 To .NumGroups
                    GroupIndex(p) = -1  'Unchecked status
                Next p

                NumDBL = 0
                For J = 1 To MaxJctIndex
                    'Add pump stations if cost is enabled, control valves
                    JctObj1 = JctObj(J)
                    If (JctObj1.JctType = jctypEnum.optJPump Or
                        JctObj1.JctType = jctypEnum.optJControlValve) And
                        CInt(JctObj1.JctOptimizationLevel) >= 2 Then
                        'This junction has some costs enabled

                        'Display a problem if groups are defined but the group has no assigned members
                        MaxCostTypeIndex = optobjCostTypeEnum.optobjCostTypeMaterial
                        ' The body runs at least once, for Material. The step code at the bottom
                        ' chooses the next cost type, or 0 to end the loop.
                        Do
                            'Find group defining this data
                            CostGroup = JctObj1.GetMaxCostGroup(MaxCostTypeIndex)
                            GroupMaxCostIndex = 0
                            Select Case JctObj1.JctType
                                Case jctypEnum.optJPump
                                    GroupMaxCostIndex = JctObj1.JPump.GetMaxCostGroupIndex(MaxCostTypeIndex)
                                Case jctypEnum.optJControlValve
                                    GroupMaxCostIndex = JctObj1.JControlValve.GetMaxCostGroupIndex(MaxCostTypeIndex)
                                Case Else
                                    GroupMaxCostIndex = 0
                            End Select

                            If GroupMaxCostIndex > 0 Then
                                'there is a valid group index
                                If GroupIndex(GroupMaxCostIndex) = -1 Then
                                    'Now check all objects in the group to see if they have the same dependency 
                                    GroupObj = ComponentData.WkspGroups(GroupMaxCostIndex)
                                    For Index = 1 To GroupObj.NumJcts()
                                        M = JctIndexFromTag(GroupObj.JctTag(Index))
                                        ' Tags that do not resolve to a junction are ignored. Only
                                        ' members of the same junction type as J are compared with
                                        ' J's group name for this cost type.
                                        If M > 0 Then
                                            'Ok not a group of group names (mixed configs) so check costs
                                            If JctObj(M).JctType = JctObj(J).JctType Then
                                                If JctObj(M).GetMaxCostGroup(MaxCostTypeIndex) <> CostGroup Then
                                                    GroupIndex(GroupMaxCostIndex) = 1
                                                    NumDBL = NumDBL + 1
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next Index
                                End If
                            End If
                            MaxCostTypeIndex = CType(MaxCostTypeIndex + 1, optobjCostTypeEnum)
                            If JctObj(J).JctType = jctypEnum.optJPump And MaxCostTypeIndex = optobjCostTypeEnum.optobjCostTypeMaintenance Then
                                'Oper and main cost items are on the same panel if it is a pump. We only want
                                'to allow one or the other to be dependent on a group, both can not be dependent
                                MaxCostTypeIndex = optobjCostTypeEnum.optobjCostTypeOperation
                            ElseIf MaxCostTypeIndex > optobjCostTypeEnum.optobjCostTypeMaintenance Then
                                'Setting this to zero ends the loop
                                MaxCostTypeIndex = CType(0, optobjCostTypeEnum)
                            End If

                        Loop While MaxCostTypeIndex > 0   'for all cost types

                    End If  'optJPump
                Next J  'for each junction

            End With    'comp data

            If NumDBL > 0 Then
                'Display messages
                With MyWindow
                    If .LST_Info.Items.Count > 0 Then
                        For m = 1 To 3
                            .LST_Info.RENVEVIAListAdd("")
                        Next
                    End If

                    If .HelpTopic = HelpSource.HelpEnum.None Then
                        .HelpTopic = HelpSource.HelpEnum.Maximum_Cost_Group
                    End If

                    .LST_Info.RENVEVIAListAdd("The junctions in these groups do not all specify the")
                    .LST_Info.RENVEVIAListAdd("same cost group dependency. Please choose the same")
                    .LST_Info.RENVEVIAListAdd("group on the Size/Cost Assignments panel on the Sizing")
                    .LST_Info.RENVEVIAListAdd("Window for each of the junctions in the group.")
                    .LST_Info.RENVEVIAListAdd(" ")

                    For p = 1 To ComponentData.WkspGroups.NumGroups
                        If GroupIndex(p) > 0 Then
                            .LST_Info.RENVEVIAListAdd(ComponentData.WkspGroups(p).GroupName)
                        End If
                    Next p
                End With    'mywindow
                ' Bit 64 is set when at least one group holds same-type junctions that name
                ' different cost groups.
                CheckModelSetup = CheckModelSetup + 64
            End If  'got a problem

        End If  'If ComponentData.WkspGroups.NumGroups > 0 Then

        'Show the window if errors were found
        If CheckModelSetup > 0 And ShowInfoForm = True Then
            ' The cursor is reset before the modal dialog so the user does not see the wait cursor
            ' while reading.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            'messagebox.Show even minimized pops up on top of the active worksheet hiding the UI
            With MyWindow
                .Text = "Model Diagnostics"
                .LBL_Header.Text = "The following problems were found with this model:"
                .ShowData(0, 0, True)

            End With

            MyWindow.ShowDialog()

        ElseIf ShowInfoForm = True Then
            'Don't show the message window but return the bit mask to find the number of errors
        Else
            'Just load the strings and send them back to calling function
            'Resize to account for zero index
            ReDim ErrStrings(MyWindow.LST_Info.Items.Count)
            ' Element 0 stays empty, so ErrStrings(1) holds the first list line and the array has
            ' Count + 1 elements.
            For J = 0 To MyWindow.LST_Info.Items.Count - 1
                ErrStrings(J + 1) = MyWindow.LST_Info.RENVEVIAList(J).Name
            Next

        End If

        ' The cursor saved on entry is restored on every path that reaches the end. The early 512
        ' return does not reach it.
        System.Windows.Forms.Cursor.Current = TempCursor

    End Function

End Module
