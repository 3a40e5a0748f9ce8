' Runs a series of non-fatal checks on a loaded model before automated sizing and collects each
' finding as text lines in the list of a General_Info_Form. CheckModelSetupNonCritical walks the
' global pipe and junction arrays, the project pipe size ranges and the pipe, pump, control valve
' and junction constraint collections. For each kind of problem found it appends a headed section
' and adds a distinct power-of-two code (1, 2, 4, 8, 16, 32 or 64) to the result. The caller's
' PipeIndexFromRow and JctIndexFromRow arrays map display rows to object indexes, so grouped pipes
' and flagged junctions are listed in row order. Depending on ShowInfoForm, the collected lines
' are either shown in a modal dialog or copied into ErrStrings for the caller.
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports DevExpress.XtraCharts
Imports DevExpress.Utils.Menu
Imports Northwoods.Go

Partial Module Optimization_Mod

    'Pipe Constraints
	'Pump Constraints
	'Control Valve Constraints
	'Junction Constraints
    '6/3/03

    'Project Specific Pipe Size Ranges
    '6/3/2003

    'Jan 2003 Binary Optimization
    Private A() As Double
    'End of Jan 2003 Binary Optimization code


    Friend Function CheckModelSetupNonCritical(ByRef PipeIndexFromRow() As Integer, ByRef JctIndexFromRow() As Integer, ByRef ShowInfoForm As Boolean, ByRef ErrStrings() As String) As Integer

        'Checks the loaded model setup for other errors
        ' 2/15/07
        ' Checks PSize candidate sets to determine if defined Friction Data Sets are available for each candidate
        '2.21.03 ?

        'Return value is 0 if no errors were found.
        'If nonzero, the value is the sum of error codes
        'Also, If ShowInfoForm is False, then error info is manifested in ErrStrings

        Dim InformationForm As New General_Info_Form
        ' ErrSum accumulates the bit codes of the checks that found something and, as a VB local,
        ' starts at zero. ErrCode is reused by each junction check as its count of flagged
        ' junctions.
        Dim ErrCode, ErrSum, PipeIndex, GroupRow, i, j, k, m As Integer
        ' Set when the MST collision check finds problems, then reused inside the friction data
        ' check as a per-candidate "matching set found" flag, so after that loop its value no
        ' longer reflects the first check.
        Dim MessageForProblemExists As Boolean

        Dim Message As String

        ' Saved so the caller's cursor can be restored at the end; the early exit for runs without
        ' automated sizing happens before this, leaving the cursor unchanged.
        Dim TempCursor As Cursor

        Dim LinkPipeIndex As Integer

        ' Controls one-time header printing: reset per group in the Common Size Group report, then
        ' reset again for the friction data check, where ending up False means at least one
        ' missing set was reported.
        Dim FirstTime As Boolean                '10.4.05
        Dim ib As Integer                       '7.26.06
        Dim MaterialRowIndex As Integer         '7.26.06
        Dim SizeRowIndex As Integer             '7.26.06
        Dim TypeRowIndex As Integer             '7.26.06
        Dim FrictionData As String              '7.26.06
        Dim h As Long                           '7.27.06
        ' Holds the friction data table of one material, size and type combination taken from
        ' ComponentData.PipeMaterialList.
        Dim PipeTypeDat As PipeTypeSchedule        '7.27.06
        Dim NSets As Integer                    '7.27.06
        Dim CvIndex As Integer                  '4.12.07
        Dim JctIndex As Integer                 '4.12.07

        ' Shared by the pipe, pump, control valve and junction empty-set checks, so their common
        ' header is printed once and bit 4 is added once.
        Dim FirstTimeThruPipeConstraints As Boolean   '4.27.2012

        ' Per-junction flag for the valve and spray checks: True means the junction still lacks
        ' the kind of design requirement that check looks for and will be reported; any matching
        ' constraint type clears it.
        Dim ConstraintSetEnabled As Boolean     '4.12.07
        ' Index of a requirement set resolved from a constraint name; zero or less means the name
        ' matched no set.
        Dim ConstraintSetIndex As Integer       '4.12.07
        Dim IndexState As Integer               '4.12.07
        ' Number of parameters in one resolved constraint set; each parameter is passed through
        ' ConstraintType to learn its kind.
        Dim NumberOfBetas As Integer            '4.12.07

        ' Flag array indexed by junction index, re-dimensioned (and so zeroed) before each
        ' junction check and reused by the control valve, check valve, relief valve and spray
        ' checks; a value of 1 marks a junction to list.
        Dim UseControlValve() As Integer 'index stores control valve junction index if it has problems

        ' Per-pipe marker for Common Size Group MST collisions: 0 means consistent, and a nonzero
        ' value holds the code (1 material, 2 size, 4 type) of the last field found to differ; the
        ' report only tests for nonzero.
        Dim InvalidPipe() As Integer
        Dim NumberOfInvalidPipes As Integer

        'Exe version is single user demo or license
        If GlobalDeclarations.EXE_Mode = True Then
            ' In EXE mode any runtime error moves on to the next statement, so a failing step is
            ' skipped and the function still returns the bits gathered so far; otherwise errors go
            ' to the caller.
            On Error Resume Next
        End If

        'If not a sizing run type or no pipes, junctions or resources are automatically sized, then return

        'The bug report says that the pipes must be automated-size in order to see it, but
        'if no pipes are automated-size, then we won't get into this module at all.
        If IsAutomatedSizingUsedAny() = False Then Exit Function


        'For even Messages that will not be shown, still create the string ErrString()
        '   so the addwarnings function can display the warnings

        TempCursor = Cursor.Current
        ' The wait cursor stays on through all the checks and is switched back before the dialog
        ' or at the end.
        Cursor.Current = Cursors.WaitCursor


        ' The early exit above also yields zero, since the function value defaults to zero.
        CheckModelSetupNonCritical = 0

        MessageForProblemExists = False


        '******************* Pipe Constraint Check *********************
        '**************************************************************

        '7.26.06 Check Common Size Groups for different pipe MSTs
        'For each Common Size Group, for each pipe in the group, check whether all the initial pipe MSTs
        '   are the same.
        'Note that if all pipe MSTs are within discrete pipe size ranges, then they must all be the same
        'However, two different pipe MSTs could then be changed to the same size in a mod-all, leaving an MST collision
        'in the size group unless we check all the pipes in the size group.

        'If they are different, then call out each pipe in the size group and its MST

        ReDim InvalidPipe((GlobalDeclarations.MaxPipeIndex))

        NumberOfInvalidPipes = 0
        ' The MST collision check runs only for the optimize use; for any other OptimizationUse
        ' value bit 1 can never be set.
        If OptimizationUse = OptimizationUseEnum.OptimizationUseOptimize Then

            ' Each discrete or dependent pipe with positive LinkData is compared with the pipe at
            ' the end of its link chain, as returned by GetUltimateLinkPipeIndex.
            For PipeIndex = 1 To GlobalDeclarations.MaxPipeIndex
                With GlobalDeclarations.PipeObj(PipeIndex)
                    If .IsPipeDiscreteOrDependent = True Then
                        If .LinkData > 0 Then
                            LinkPipeIndex = .GetUltimateLinkPipeIndex(False)
                            ' A chain that yields no valid pipe index leaves nothing to compare
                            ' against, so the pipe is skipped.
                            If LinkPipeIndex <= 0 Then Continue For
                            ' Together with the next test, a comparison happens only when the
                            ' ultimate link pipe has OptimizeFlag 5, and a pipe that itself has
                            ' OptimizeFlag 5 is compared only when the link pipe's LinkData is -1.
                            If GlobalDeclarations.PipeObj(LinkPipeIndex).LinkData <> -1 And .OptimizeFlag = 5 Then Continue For

                            If GlobalDeclarations.PipeObj(LinkPipeIndex).OptimizeFlag <> 5 Then Continue For


                            ' Worked example: a pipe differing from its link in material and size
                            ' gets 1 here and then 2 below; the counter rises only on the first
                            ' mismatch, so NumberOfInvalidPipes counts pipes rather than differing
                            ' fields.
                            If .Material <> GlobalDeclarations.PipeObj(LinkPipeIndex).Material Then
                                NumberOfInvalidPipes = NumberOfInvalidPipes + 1
                                InvalidPipe(PipeIndex) = 1

                            End If

                            If .Size <> GlobalDeclarations.PipeObj(LinkPipeIndex).Size Then
                                If InvalidPipe(PipeIndex) = 0 Then NumberOfInvalidPipes = NumberOfInvalidPipes + 1
                                InvalidPipe(PipeIndex) = 2

                            End If

                            If .MaterialType <> GlobalDeclarations.PipeObj(LinkPipeIndex).MaterialType Then
                                If InvalidPipe(PipeIndex) = 0 Then NumberOfInvalidPipes = NumberOfInvalidPipes + 1
                                InvalidPipe(PipeIndex) = 4

                            End If

                        End If
                    End If
                End With
            Next

            'The next step is to list bad groups and the initial MSTs in them
            If NumberOfInvalidPipes > 0 Then
                'There are MST collisions in Common Size Groups and there must be no for optimization
                'Need to list the Common Groups with problems and the initial MSTs of the groups
                'Then need to list all the pipes in the Common Size Group with the initial sizes
                MessageForProblemExists = True
                ' The form's list is the single collector for every section of the report, whether
                ' or not the dialog is finally shown.
                With InformationForm
                    ' Three blank lines separate this section from earlier content only when the
                    ' list already has items, so the first section starts at the top; every
                    ' section below repeats this pattern.
                    If .LST_Info.Items.Count > 0 Then
                        For i = 1 To 3
                            .LST_Info.RENVEVIAListAdd("")
                        Next i
                    End If

                    ' A help topic is filled in here only while HelpTopic is still -1; the same
                    ' topic is assigned again unconditionally when this section closes.
                    If .HelpTopic = -1 Then
                        .HelpTopic = HelpSource.HelpEnum.Pipe_Linking_Definition
                    End If

                    .LST_Info.RENVEVIAListAdd("Common Size Groups require all pipes within the group to have the same ")
                    .LST_Info.RENVEVIAListAdd("Material, Size, and Type (MST). There are pipes in the following")
                    .LST_Info.RENVEVIAListAdd("Common Size Group(s) with different pipe MSTs that must be changed ")
                    .LST_Info.RENVEVIAListAdd("in order to be sized initially, as shown below:")
                    'Look through all pipes and test each pipe to see if it has the same MST as its link
                    'If it doesn't, then report the pipe and link MSTs, giving the pipe IDs
                    For GroupRow = 1 To ComponentData.WkspGroups.NumGroups
                        ' Groups are walked in workspace order and only Common Size groups are
                        ' reported; each group's pipe entries are row numbers, translated through
                        ' PipeIndexFromRow before InvalidPipe is read.
                        If ComponentData.WkspGroups(GroupRow).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                            ' Reset per group so each group holding at least one flagged pipe gets
                            ' exactly one header with its name and initial MST.
                            FirstTime = True
                            For i = 1 To ComponentData.WkspGroups(GroupRow).NumPipes
                                If InvalidPipe(PipeIndexFromRow(ComponentData.WkspGroups(GroupRow).PipeIndex(i))) > 0 Then
                                    If FirstTime = True Then
                                        .LST_Info.RENVEVIAListAdd("")
                                        Message = "Common Size Group:  "
                                        Message = Message & ComponentData.WkspGroups(GroupRow).GroupName
                                        .LST_Info.RENVEVIAListAdd(Message)
                                        ' The group's initial MST is read from the ultimate link
                                        ' pipe of the first flagged pipe, the same pipe its MST
                                        ' was compared against in the scan above.
                                        If GlobalDeclarations.PipeObj(PipeIndexFromRow(ComponentData.WkspGroups(GroupRow).PipeIndex(i))).IsPipeDiscreteOrDependent = True Then
                                            If GlobalDeclarations.PipeObj(PipeIndexFromRow(ComponentData.WkspGroups(GroupRow).PipeIndex(i))).LinkData > 0 Then
                                                LinkPipeIndex = GlobalDeclarations.PipeObj(PipeIndexFromRow(ComponentData.WkspGroups(GroupRow).PipeIndex(i))).GetUltimateLinkPipeIndex(False)

                                                Message = "Initial MST Used for Group: "
                                                With GlobalDeclarations.PipeObj(LinkPipeIndex)
                                                    Message = Message & .Material & ", " & .Size & ", " & .MaterialType
                                                End With
                                                .LST_Info.RENVEVIAListAdd(Message)
                                                .LST_Info.RENVEVIAListAdd("Pipes being changed, and original sizes:")

                                            End If
                                        End If

                                        FirstTime = False

                                    End If

                                    ' Each flagged pipe is listed with its own material, size and
                                    ' type in brackets, so it can be compared with the group's
                                    ' initial MST line.
                                    With GlobalDeclarations.PipeObj(PipeIndexFromRow(ComponentData.WkspGroups(GroupRow).PipeIndex(i)))
                                        Message = "    " & .NumberAndName(True, 1, False)
                                        Message = Message & "   [" & .Material & ", " & .Size & ", " & .MaterialType & "]"
                                        LinkPipeIndex = .GetUltimateLinkPipeIndex(False)

                                    End With

                                    .LST_Info.RENVEVIAListAdd(Message)

                                End If

                            Next i


                        End If
                    Next GroupRow

                    ' Closing advice is appended once, after all groups have been listed.
                    .LST_Info.RENVEVIAListAdd("")
                    .LST_Info.RENVEVIAListAdd("To avoid this message in the future, you may use Global Edit ")
                    .LST_Info.RENVEVIAListAdd("(with Select Special and the Common Size Group name) to set ")
                    .LST_Info.RENVEVIAListAdd("all the pipes in these Common Size Groups to the same pipe MST")
                    .LST_Info.RENVEVIAListAdd("before running the automatic sizing.")

                    ' Each section overwrites HelpTopic, so the last section that adds lines
                    ' decides the topic of the dialog.
                    .HelpTopic = HelpSource.HelpEnum.Pipe_Linking_Definition
                End With

                ' Bit 1 is added once, however many pipes or groups collide.
                ErrSum = ErrSum + 1

            End If
        End If


        ' Starts the missing friction data check; FirstTime is reset because the group report
        ' above may have cleared it.
        FirstTime = True
        ' For each project pipe size range, every discrete or dependent pipe that is not linked
        ' (LinkData <= 0) and names this range is checked against each discrete candidate size of
        ' the range.
        For m = 1 To NumberOfProjectPipeSizeRanges
            For PipeIndex = 1 To GlobalDeclarations.MaxPipeIndex
                With GlobalDeclarations.PipeObj(PipeIndex)
                    If .IsPipeDiscreteOrDependent = True And .LinkData <= 0 And .PipeSizeRangeName = PipeSizeRange(m).Name Then
                        ' A pipe with no RoughnessDB name has no friction data set to match, so it
                        ' produces no lines.
                        If EmptyString(.RoughnessDB) Then Continue For
                        FrictionData = .RoughnessDB
                        For h = 1 To PipeSizeRange(m).NumDiscreteSizes
                            ' GetPipeMST fills the three row indexes for the candidate's material,
                            ' size and type; if any of them is zero or less, the combination is
                            ' not in the material list and the candidate is skipped without a
                            ' line.
                            Call GetPipeMST(PipeSizeRange(m).Material, PipeSizeRange(m).DiscreteSizeList(h).MSize, PipeSizeRange(m).DiscreteSizeList(h).MType, MaterialRowIndex, SizeRowIndex, TypeRowIndex)
                            If MaterialRowIndex > 0 And SizeRowIndex > 0 And TypeRowIndex > 0 Then
                                PipeTypeDat = ComponentData.PipeMaterialList(MaterialRowIndex).PipeSize(SizeRowIndex).PipeType(TypeRowIndex)
                                ' Reused here as a found flag: it becomes True when one of the
                                ' candidate's friction data sets has a description equal to the
                                ' pipe's RoughnessDB, and the search stops at the first match.
                                MessageForProblemExists = False
                                NSets = PipeTypeDat.NumFrictionDataSets(-1, -1)
                                For j = 1 To NSets
                                    If PipeTypeDat.FrictionDescription(j) = FrictionData Then
                                        MessageForProblemExists = True
                                        Exit For
                                    End If
                                Next j
                                ' No match means this candidate size would use the default
                                ' friction data set for this pipe, so a line is reported for it.
                                If MessageForProblemExists = False Then
                                    With InformationForm
                                        If FirstTime = True Then
                                            FirstTime = False
                                            If .LST_Info.Items.Count > 0 Then
                                                For ib = 1 To 3
                                                    .LST_Info.RENVEVIAListAdd("")
                                                Next ib
                                            End If

                                            '4.27.2012
                                            .LST_Info.RENVEVIAListAdd("The following candidate set pipe sizes do not have a friction data set")
                                            .LST_Info.RENVEVIAListAdd("corresponding to the set used in the pipes in the model. The")
                                            .LST_Info.RENVEVIAListAdd("sizing can still be run, but the default friction data set")
                                            .LST_Info.RENVEVIAListAdd("will be used for these candidate set sizes. This may influence the")
                                            .LST_Info.RENVEVIAListAdd("the sizing.")
                                            .LST_Info.RENVEVIAListAdd(" ")


                                        End If

                                        With PipeSizeRange(m)
                                            ' The line names the pipe size range under a "Common
                                            ' Size Group" label, followed by the candidate size
                                            ' and type and the missing set name.
                                            Message = "Common Size Group: " & .Name
                                            Message = Message & ", Pipe Size: " & .DiscreteSizeList(h).MSize & " " & .DiscreteSizeList(h).MType
                                        End With
                                        Message = Message & ", Missing Friction Data Set: " & FrictionData
                                        ' The existence test is made on the text before ", Used By
                                        ' Pipe #" is appended, while the line actually stored
                                        ' includes the pipe number.
                                        If ListItemAlreadyExists(.LST_Info, Message) = False Then
                                            Message = Message & ", Used By Pipe #" & ToSTR(GlobalDeclarations.PipeObj(PipeIndex).Number)
                                            .LST_Info.RENVEVIAListAdd(Message)

                                        End If

                                        .HelpTopic = HelpSource.HelpEnum.Candidate_Set_Panel
                                    End With

                                End If

                            End If
                        Next h
                    End If
                End With
            Next PipeIndex
        Next m
        ' Bit 2 is added once if any missing-set line was reported, whatever the number of lines.
        If FirstTime = False Then ErrSum = ErrSum + 2

        '4.12.07 check pipe design requirements


        FirstTimeThruPipeConstraints = True
        ' Each of the four constraint collections is scanned for sets with no parameters; inside
        ' the nested With blocks the collection is written out in full because the inner With
        ' InformationForm takes over the leading dot.
        With PipeConstraints
            For j = 1 To .NumConstraintSets
                If .ConstraintSet(j).NumConstraintParams = 0 Then
                    With InformationForm
                        ' Only the first empty set found across all four collections prints the
                        ' shared header and the blank separator.
                        If FirstTimeThruPipeConstraints = True Then
                            FirstTimeThruPipeConstraints = False
                            If .LST_Info.Items.Count > 0 Then
                                For k = 1 To 3
                                    .LST_Info.RENVEVIAListAdd("")
                                Next k
                            End If
                            .LST_Info.RENVEVIAListAdd("The following design requirements are empty and will thus have no")
                            .LST_Info.RENVEVIAListAdd("impact on the sizing.")
                            .LST_Info.RENVEVIAListAdd(" ")
                        End If
                        .LST_Info.RENVEVIAListAdd("Pipe Design Requirement: " & PipeConstraints.ConstraintSet(j).SetName)
                        .HelpTopic = HelpSource.HelpEnum.Design_Requirement_Panel

                    End With

                End If
            Next j
        End With

        ' Same empty-set test for pump requirement sets, sharing the header flag so pipe and pump
        ' entries fall under one heading.
        With PumpConstraints
            For j = 1 To .NumConstraintSets
                If .ConstraintSet(j).NumConstraintParams = 0 Then
                    With InformationForm
                        If FirstTimeThruPipeConstraints = True Then
                            FirstTimeThruPipeConstraints = False
                            If .LST_Info.Items.Count > 0 Then
                                For k = 1 To 3
                                    .LST_Info.RENVEVIAListAdd("")
                                Next k
                            End If
                            .LST_Info.RENVEVIAListAdd("The following design requirements are empty and will thus have no")
                            .LST_Info.RENVEVIAListAdd("impact on the sizing.")
                            .LST_Info.RENVEVIAListAdd(" ")
                        End If
                        .LST_Info.RENVEVIAListAdd("Pump Design Requirement: " & PumpConstraints.ConstraintSet(j).SetName)

                        .HelpTopic = HelpSource.HelpEnum.Design_Requirement_Panel

                    End With

                End If
            Next j
        End With

        ' Same empty-set test for control valve requirement sets.
        With CVConstraints
            For j = 1 To .NumConstraintSets
                If .ConstraintSet(j).NumConstraintParams = 0 Then
                    With InformationForm
                        If FirstTimeThruPipeConstraints = True Then
                            FirstTimeThruPipeConstraints = False
                            If .LST_Info.Items.Count > 0 Then
                                For CvIndex = 1 To 3
                                    .LST_Info.RENVEVIAListAdd("")
                                Next CvIndex
                            End If
                            .LST_Info.RENVEVIAListAdd("The following design requirements are empty and will thus have no")
                            .LST_Info.RENVEVIAListAdd("impact on the sizing.")
                            .LST_Info.RENVEVIAListAdd(" ")
                        End If
                        .LST_Info.RENVEVIAListAdd("Control Valve Design Requirement: " & CVConstraints.ConstraintSet(j).SetName)
                        .HelpTopic = HelpSource.HelpEnum.Design_Requirement_Panel
                    End With

                End If
            Next j
        End With

        ' Same empty-set test for general junction requirement sets, the last of the four.
        With JctConstraints
            For j = 1 To .NumConstraintSets
                If .ConstraintSet(j).NumConstraintParams = 0 Then
                    With InformationForm
                        If FirstTimeThruPipeConstraints = True Then
                            FirstTimeThruPipeConstraints = False
                            If .LST_Info.Items.Count > 0 Then
                                For CvIndex = 1 To 3
                                    .LST_Info.RENVEVIAListAdd("")
                                Next CvIndex
                            End If
                            .LST_Info.RENVEVIAListAdd("The following design requirements are empty and will thus have no")
                            .LST_Info.RENVEVIAListAdd("impact on the sizing.")
                            .LST_Info.RENVEVIAListAdd(" ")
                        End If
                        .LST_Info.RENVEVIAListAdd("General Junction Design Requirement: " & JctConstraints.ConstraintSet(j).SetName)
                        .HelpTopic = HelpSource.HelpEnum.Design_Requirement_Panel
                    End With

                End If
            Next j
        End With

        ' Bit 4 means at least one empty design requirement set exists in any of the four
        ' collections.
        If FirstTimeThruPipeConstraints = False Then ErrSum = ErrSum + 4

        '4.12.07 check valve control requirements
        'If CV design requirements exist then dP must be always used or the "Control" design requirement must be used

        ReDim UseControlValve((GlobalDeclarations.MaxJctIndex))

        ' Control valve check: counts non-manual control valves without a special condition that
        ' are set to always control but whose referenced requirement sets hold no Cv or open
        ' percentage limit.
        ErrCode = 0
        For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
            If GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                With GlobalDeclarations.JctObj(JctIndex).JControlValve
                    If .ValveType <> ControlValveTypeEnum.CvTypeManual Then

                        ' Junctions with any special condition are skipped here, as in the check
                        ' valve and relief valve checks below.
                        If GlobalDeclarations.JctObj(JctIndex).SpecialCondition = JunctionSpecStatusEnum.SpecialConditionNoSpecial Then

                            '7.8.10 check if constraints exist for dp and if constraint of CV or OP exist
                            ConstraintSetEnabled = True

                            'default TRUE value is default for when user elects to always control the valve.  

                            If .AlwaysControl = False Then 'don't check constraints --> current op point OK
                                ' With AlwaysControl off the valve is never reported, whatever
                                ' requirements it has.
                                ConstraintSetEnabled = False
                            Else

                                'if Cv or OP constraint exists then CV can activate
                                For i = 1 To .NumConstraints
                                    ' Constraint names that resolve to no set are ignored, so a
                                    ' valve that refers only to missing sets is still reported.
                                    ConstraintSetIndex = CVConstraints.GetConstraintSetIndex(.ConstraintName(i))
                                    'check constraints only if constraint set exists
                                    If ConstraintSetIndex > 0 Then
                                        NumberOfBetas = CVConstraints.ConstraintSet(ConstraintSetIndex).NumConstraintParams
                                        'check each constraint in the constraint set
                                        For IndexState = 1 To NumberOfBetas
                                            ' Any CvMax, CvMin, OpMax or OpMin entry in any
                                            ' referenced set clears the flag; for example, a valve
                                            ' with two sets where only the second holds an OpMax
                                            ' entry is not reported.
                                            Select Case CVConstraints.ConstraintType(CVConstraints.ConstraintSet(ConstraintSetIndex)(IndexState))
                                                Case ControlValveConstraintType.CvMax, ControlValveConstraintType.CvMin, ControlValveConstraintType.OpMax, ControlValveConstraintType.OpMin
                                                    ConstraintSetEnabled = False
                                            End Select
                                        Next
                                    End If
                                Next
                            End If

                            If ConstraintSetEnabled = True Then
                                'Produce warning that Control Valve does not have a design requirement that will prevent the strange operation
                                UseControlValve(JctIndex) = 1
                                ' Only whether this count is nonzero matters, for the section and
                                ' for bit 8.
                                ErrCode = ErrCode + 1
                            End If
                        End If
                    End If
                End With
            End If
        Next JctIndex

        If ErrCode > 0 Then
            'Always control the valve used but no control constraint set exists
            With InformationForm
                If .LST_Info.Items.Count > 0 Then
                    For CvIndex = 1 To 3
                        .LST_Info.RENVEVIAListAdd("")
                    Next CvIndex
                End If

                .LST_Info.RENVEVIAListAdd("The following control valves do not have a design requirement on minimum dP, ")
                .LST_Info.RENVEVIAListAdd("or do not have a design requirement on maximum Cv or Open Percentage. " & AFTAppName & " will")
                .LST_Info.RENVEVIAListAdd("allow these valves to operate at a condition to maintain control, even if")
                .LST_Info.RENVEVIAListAdd("the control valve has to add pressure (negative dP). A design requirement should")
                .LST_Info.RENVEVIAListAdd("be added to avoid allowing this condition to exist as a final sizing")
                .LST_Info.RENVEVIAListAdd("solution. Choose Control Valve on Design Requirements panel in the Sizing Window to")
                .LST_Info.RENVEVIAListAdd("define a design requirement. Apply the design requirement to each Control Valve junction,")
                .LST_Info.RENVEVIAListAdd("as appropriate.")
                .LST_Info.RENVEVIAListAdd(" ")
                ' Junctions are listed in row order: each row is mapped through JctIndexFromRow,
                ' so the caller's map must cover rows 1 to MaxJctIndex.
                For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
                    If UseControlValve(JctIndexFromRow(JctIndex)) > 0 Then
                        .LST_Info.RENVEVIAListAdd(GlobalDeclarations.JctObj(JctIndexFromRow(JctIndex)).NumberAndName(True, 1, False))
                    End If
                Next JctIndex
                .HelpTopic = HelpSource.HelpEnum.Design_Requirement_Panel

            End With
            ' Bit 8 is added once for all flagged control valves.
            ErrSum = ErrSum + 8
        End If


        ' Re-dimensioning without Preserve clears the control valve flags, so only check valves
        ' are marked below.
        ReDim UseControlValve((GlobalDeclarations.MaxJctIndex))
        '9/7/04 Add check valve forward flow constraint check
        ErrCode = 0
        ' Check valves without a special condition are flagged unless pipe 1 or pipe 2 of the
        ' junction carries a requirement set that holds a greater-than or equal-to flow rate
        ' constraint.
        For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
            If GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.CHECK_VALVE Then
                If GlobalDeclarations.JctObj(JctIndex).SpecialCondition = JunctionSpecStatusEnum.SpecialConditionNoSpecial Then
                    ConstraintSetEnabled = True
                    For i = 1 To 2
                        ' A pipe index of zero or less means no pipe on that side, which adds no
                        ' constraints and leaves the flag as it was.
                        PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(i)
                        If PipeIndex > 0 Then
                            With GlobalDeclarations.PipeObj(PipeIndex)
                                For k = 1 To .NumConstraints
                                    ConstraintSetIndex = PipeConstraints.GetConstraintSetIndex(.ConstraintName(k))

                                    'check constraints only if constraint set exists
                                    If ConstraintSetIndex > 0 Then
                                        NumberOfBetas = PipeConstraints.ConstraintSet(ConstraintSetIndex).NumConstraintParams
                                        'check each constraint in the constraint set
                                        For IndexState = 1 To NumberOfBetas
                                            Select Case PipeConstraints.ConstraintType(PipeConstraints.ConstraintSet(ConstraintSetIndex)(IndexState))
                                                Case PipeConstraintTypeEnum.GreaterThanFlowRate, PipeConstraintTypeEnum.EqualToFlowRate
                                                    ConstraintSetEnabled = False
                                            End Select
                                        Next IndexState
                                    End If
                                Next k
                            End With
                        End If

                        ' Once either connected pipe has a flow requirement, the other pipe does
                        ' not need to be examined.
                        If ConstraintSetEnabled = False Then Exit For
                    Next i

                    If ConstraintSetEnabled = True Then
                        UseControlValve(JctIndex) = 1
                        ErrCode = ErrCode + 1
                    End If
                End If
            End If
        Next JctIndex

        If ErrCode > 0 Then
            With InformationForm
                If .LST_Info.Items.Count > 0 Then
                    For CvIndex = 1 To 3
                        .LST_Info.RENVEVIAListAdd("")
                    Next CvIndex
                End If
                .LST_Info.RENVEVIAListAdd("The following check valves do not have a design requirement on minimum flow set in")
                .LST_Info.RENVEVIAListAdd("the upstream or downstream pipe. " & AFTAppName & " will permit reverse flow through")
                .LST_Info.RENVEVIAListAdd("these valves during the automated sizing. A design requirement should be added")
                .LST_Info.RENVEVIAListAdd("to the upstream or downstream pipe to avoid allowing this condition to")
                .LST_Info.RENVEVIAListAdd("exist as a final sized solution. Define a design requirement on the Design ")
                .LST_Info.RENVEVIAListAdd("Requirements panel of the Sizing window. Apply the design requirement to the appropriate pipes.")
                .LST_Info.RENVEVIAListAdd(" ")
                ' Listed in row order through JctIndexFromRow, as for control valves.
                For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
                    If UseControlValve(JctIndexFromRow(JctIndex)) > 0 Then
                        .LST_Info.RENVEVIAListAdd(GlobalDeclarations.JctObj(JctIndexFromRow(JctIndex)).NumberAndName(True, 1, False))

                    End If
                Next JctIndex

                .HelpTopic = HelpSource.HelpEnum.Design_Requirement_Panel
            End With
            ' Bit 16 is added once for all flagged check valves.
            ErrSum = ErrSum + 16
        End If

        '10.21.2009
        ReDim UseControlValve((GlobalDeclarations.MaxJctIndex))
        ' Relief valve check: only FullOpen or BackPressureRelief types without a special
        ' condition are tested.
        ErrCode = 0
        For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
            If GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE Then
                If GlobalDeclarations.JctObj(JctIndex).JReliefValve.ValveType = ValveTypeEnum.FullOpen Or GlobalDeclarations.JctObj(JctIndex).JReliefValve.ValveType = ValveTypeEnum.BackPressureRelief Then
                    If GlobalDeclarations.JctObj(JctIndex).SpecialCondition = JunctionSpecStatusEnum.SpecialConditionNoSpecial Then
                        ConstraintSetEnabled = True
                        ' Only the junction's first connected pipe is searched, so a requirement
                        ' placed on pipe 2 does not clear the flag.
                        PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)
                        If PipeIndex > 0 Then
                            With GlobalDeclarations.PipeObj(PipeIndex)
                                For k = 1 To .NumConstraints
                                    'check constraint only if constraint set exists
                                    ConstraintSetIndex = PipeConstraints.GetConstraintSetIndex(.ConstraintName(k))

                                    If ConstraintSetIndex > 0 Then
                                        NumberOfBetas = PipeConstraints.ConstraintSet(ConstraintSetIndex).NumConstraintParams
                                        'Loop through all beta parameters
                                        For IndexState = 1 To NumberOfBetas
                                            Select Case PipeConstraints.ConstraintType(PipeConstraints.ConstraintSet(ConstraintSetIndex)(IndexState))
                                                ' A greater-than or equal-to pressure or static
                                                ' pressure constraint in any referenced set clears
                                                ' the flag.
                                                Case PipeConstraintTypeEnum.GreaterThanPressure, PipeConstraintTypeEnum.EqualToPressure, PipeConstraintTypeEnum.GreaterThanStaticPressure, PipeConstraintTypeEnum.EqualToStaticPressure
                                                    ConstraintSetEnabled = False
                                            End Select
                                        Next
                                    End If
                                Next k

                            End With
                        End If

                        If ConstraintSetEnabled = True Then
                            UseControlValve(JctIndex) = 1
                            ErrCode = ErrCode + 1
                        End If
                    End If
                End If
            End If
        Next JctIndex

        If ErrCode > 0 Then
            With InformationForm
                If .LST_Info.Items.Count > 0 Then
                    For CvIndex = 1 To 3
                        .LST_Info.RENVEVIAListAdd("")
                    Next CvIndex
                End If

                .LST_Info.RENVEVIAListAdd("The following relief valves do not have a design requirement on maximum pressure")
                .LST_Info.RENVEVIAListAdd("set in the upstream pipe. " & AFTAppName & " will permit the pressure upstream of these")
                .LST_Info.RENVEVIAListAdd("valves to be greater than the cracking pressure during the automated sizing.")
                .LST_Info.RENVEVIAListAdd("A design requirement should be added to the upstream pipe to avoid allowing")
                .LST_Info.RENVEVIAListAdd("this condition to exist as a final sized solution. Choose the Design Requirements panel")
                .LST_Info.RENVEVIAListAdd("in the Sizing window to define a design requirement. Apply the design requirement to the pipes.")
                .LST_Info.RENVEVIAListAdd(" ")

                For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
                    If UseControlValve(JctIndexFromRow(JctIndex)) > 0 Then
                        .LST_Info.RENVEVIAListAdd(GlobalDeclarations.JctObj(JctIndexFromRow(JctIndex)).NumberAndName(True, 1, False))

                    End If
                Next JctIndex

                .HelpTopic = HelpSource.HelpEnum.Design_Requirement_Panel
            End With
            ' Bit 32 is added once for all flagged relief valves.
            ErrSum = ErrSum + 32
        End If

        '11.19.09
        ReDim UseControlValve((GlobalDeclarations.MaxJctIndex))
        ' Spray check mirrors the check valve flow test, but applies only to sprays that do have
        ' the No Inflow special condition, while the other junction checks skip junctions with
        ' special conditions.
        ErrCode = 0
        For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
            If GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.Spray Then
                If GlobalDeclarations.JctObj(JctIndex).SpecialCondition = JunctionSpecStatusEnum.SpecialConditionNoInflow Then
                    'JctType = 16, junction is spray, special condition = 7 (noinflow)
                    ConstraintSetEnabled = True
                    For i = 1 To 2
                        PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(i)
                        If PipeIndex > 0 Then
                            With GlobalDeclarations.PipeObj(PipeIndex)
                                For k = 1 To .NumConstraints
                                    ConstraintSetIndex = PipeConstraints.GetConstraintSetIndex(.ConstraintName(k))

                                    'check constraints only if constraint set exists
                                    If ConstraintSetIndex > 0 Then
                                        NumberOfBetas = PipeConstraints.ConstraintSet(ConstraintSetIndex).NumConstraintParams
                                        'check each constraint in the constraint set
                                        For IndexState = 1 To NumberOfBetas
                                            Select Case PipeConstraints.ConstraintType(PipeConstraints.ConstraintSet(ConstraintSetIndex)(IndexState))
                                                Case PipeConstraintTypeEnum.GreaterThanFlowRate, PipeConstraintTypeEnum.EqualToFlowRate
                                                    ConstraintSetEnabled = False
                                            End Select
                                        Next IndexState
                                    End If

                                Next k

                            End With
                        End If

                        ' Once either connected pipe has a flow requirement, the other pipe is not
                        ' examined.
                        If ConstraintSetEnabled = False Then Exit For
                    Next

                    If ConstraintSetEnabled = True Then
                        UseControlValve(JctIndex) = 1
                        ErrCode = ErrCode + 1
                    End If

                End If
            End If
        Next JctIndex

        If ErrCode > 0 Then
            With InformationForm
                If .LST_Info.Items.Count > 0 Then
                    For CvIndex = 1 To 3
                        .LST_Info.RENVEVIAListAdd("")
                    Next CvIndex
                End If
                .LST_Info.RENVEVIAListAdd("The following sprays have the No Inflow special condition and do not have a design requirement ")
                .LST_Info.RENVEVIAListAdd("on minimum flow set in the upstream or downstream pipe. " & AFTAppName & " will permit ")
                .LST_Info.RENVEVIAListAdd("reverse flow through these sprays during the automated sizing. A design requirement should be ")
                .LST_Info.RENVEVIAListAdd("added to the upstream or downstream pipe to avoid allowing this condition to")
                .LST_Info.RENVEVIAListAdd("exist as a final sized solution. Define a design requirement on the Design ")
                .LST_Info.RENVEVIAListAdd("Requirements panel of the Sizing window. Apply the design requirement to the appropriate pipes.")
                .LST_Info.RENVEVIAListAdd(" ")
                For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
                    If UseControlValve(JctIndexFromRow(JctIndex)) > 0 Then
                        .LST_Info.RENVEVIAListAdd(GlobalDeclarations.JctObj(JctIndexFromRow(JctIndex)).NumberAndName(True, 1, False))

                    End If
                Next JctIndex
                .HelpTopic = HelpSource.HelpEnum.Design_Requirement_Panel
            End With
            ' Bit 64 is added once for all flagged sprays.
            ErrSum = ErrSum + 64
        End If

        'If there are errors in the model setup
        If ErrSum > 0 And ShowInfoForm = True Then
            ' The default cursor is shown while the modal dialog is open; the saved cursor is put
            ' back after it closes.
            Cursor.Current = Cursors.Default
            With InformationForm
                .Text = "Model Diagnostics"
                .LBL_Header.Text = "The following problems were found with this model:"
                Call .ShowData(0, 0, True)
                ' ShowDialog blocks until the user closes the dialog, and the form is then
                ' disposed.
                .ShowDialog()
                .Dispose()
            End With

        ElseIf ShowInfoForm = True Then

        Else
            ' Reached only when ShowInfoForm is False; when the dialog is requested but nothing
            ' was found, the empty branch above leaves ErrStrings as passed. The array is sized to
            ' Count and filled from index 1, leaving element 0 unused.
            ReDim ErrStrings(InformationForm.LST_Info.Items.Count)
            For j = 0 To InformationForm.LST_Info.Items.Count - 1
                ' Each list item's Name supplies the text; for example, five list items become
                ' ErrStrings(1) to ErrStrings(5).
                ErrStrings(j + 1) = InformationForm.LST_Info.RENVEVIAList(j).Name
            Next

        End If

        ' Restores the cursor saved on entry, on every path that passed the automated sizing test.
        Cursor.Current = TempCursor

        ' The result is the sum of the bits found; for example, an MST collision plus an
        ' unprotected check valve returns 1 + 16 = 17, and since each check adds its bit at most
        ' once the value decodes as flags, up to 127.
        CheckModelSetupNonCritical = ErrSum

    End Function


End Module
