Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraDataLayout.Helpers
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraSpreadsheet.Model
Imports ProtoTypes
Imports System.Diagnostics.Eventing.Reader
Imports System.Windows.Forms
Imports System.Xml.XPath
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports DevExpress.Tile
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Drawing


Partial Module Optimization_Mod

    ''' <summary>
    ''' One design-requirement manager per component kind; ConvertMultiParamConstraints rewrites all
    ''' four.
    ''' </summary>
    Friend PipeConstraints As DesignRequirementMgr
    Friend PumpConstraints As DesignRequirementMgr
    Friend CVConstraints As DesignRequirementMgr
    Friend JctConstraints As DesignRequirementMgr


    Private objective As Double
    Private NumConstraints As Integer

#Region " Cost Settings "

    ''' <summary>
    ''' This is the primary value structure that retains the optimization information.
    ''' This structure is often referred to as the OptimizationProperties - to coincide with
    ''' the VB standard.
    ''' </summary>
    ''' <remarks></remarks>
    Friend OptimizationData As OptimizationInfo


    ''' <summary>
    ''' This is the primary value structure that retains the general information regarding costs
    ''' avaiolability or type of costing used in the system.
    ''' </summary>
    ''' <remarks></remarks>
    Friend CostSettings As CostInfoType


    Friend NumberOfProjectPipeSizeRanges As Integer

    ''' <summary>
    ''' Entries are used from index 1 through NumberOfProjectPipeSizeRanges.
    ''' </summary>
    Friend PipeSizeRange() As PipeSizeRangeData

    ''' <summary>
    ''' Checks common size groups, sized pipes and sized junctions for cost libraries they can no
    ''' longer use, and offers to remove them. Returns -30 when the group or pipe question gets no
    ''' answer and -31 when the junction question gets none. Otherwise it returns 0, including when
    ''' the user answers No and the libraries are left in place.
    ''' </summary>
    Friend Function ChkPipeAndJctCostDBs() As Integer
        'This module determines of a cost database has been lost due to component changes 
        '   and can no longer be supported
        '   Returns an error code: 0 NoError

        Dim PropIndex As Integer 'NumObject Identifier
        Dim JunctionIndex As Integer 'NumObject Identifier
        Dim FoundBadJunc As Integer
        Dim BadJuncList(0) As Integer
        Dim FoundBadPipe As Integer
        Dim BadPipeList(0) As Integer

        ' Errors are trapped only when both EXE_Mode and ErrorTrap are set; a failing call is then
        ' skipped instead of stopping the check.
        If EXE_Mode And ErrorTrap Then On Error Resume Next

        ' Both early exits return NoError without any prompt, because engineering data carries no
        ' cost libraries to lose.
        If IsAutomatedSizingUsedAny() And OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
            'don't check because the engineering database is used and it has no cost information.
            ChkPipeAndJctCostDBs = NoError
            Exit Function
        End If

        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatEngineering Then
            'don't check because the engineering database is used and it has no cost information.
            ChkPipeAndJctCostDBs = NoError
            Exit Function

        End If

        'check for errors or omissions with the common sizes used and  range defined.  If there are faults found, then remove all range defined databases 
        '   from all components using common sizes - when the user answers yes - remove if no leave
        If IsAutomatedSizingUsedAny() Then
            FoundBadPipe = 0
            For ICount = 1 To NumberOfProjectPipeSizeRanges
                If IsRangeSetBeingUsed(ICount) Then
                    ' Called with True to build the list; the same call with False runs only after
                    ' the user answers Yes.
                    If RemoveRangeSetDisconnectedDBs(ICount, True) Then
                        FoundBadPipe += 1
                        ' Lists are 1-based and slot 0 stays unused.
                        ReDim Preserve BadPipeList(FoundBadPipe)
                        BadPipeList(FoundBadPipe) = ICount
                    End If
                End If
            Next
            If FoundBadPipe > 0 Then

                ' Slots 1 to 4 hold the question text and slots 5 onward the names; index 0 is
                ' unused. With 3 bad groups the array spans 0..7 and 7 lines are passed.
                Dim MessagesDBError(FoundBadPipe + 4) As String
                For ICount = FoundBadPipe To 1 Step -1
                    MessagesDBError(ICount + 4) = PipeSizeRange(BadPipeList(ICount)).Name
                Next
                MessagesDBError(1) = "These common size groups have one or more specific cost libraries "
                MessagesDBError(2) = "specified that are no longer connected or have the Pipe Cost field"
                MessagesDBError(3) = "unselected. Do you want to remove them from the pipes before proceeding?"
                MessagesDBError(4) = " "

                Dim DbMessage As New General_Info_Form
                With DbMessage
                    .Text = "Common Size Group Cost Data Not Available"
                    If .HelpTopic = -1 Then .HelpTopic = HelpSource.HelpEnum.Using_Cost_Databases
                    .LBL_Header.Text = "The following common size groups have unavailable cost libraries:"
                    .LBL_Question.Text = "Do you want to remove the unavailable libraries for these items?"
                    .ShowYesNoCancelWithArray(MessagesDBError, FoundBadPipe + 4, True)
                    DbMessage.ShowDialog() 'may not actually show if it is 


                    ' None means no answer and aborts the sizing run with -30. Any other answer
                    ' except Yes, such as No, continues with the libraries left in place.
                    If (.ResponseYesorNo = System.Windows.Forms.DialogResult.None) Then
                        'a yes/no question was asked, but no response was give, treat as a cancel
                        'return a fail setting - leave before the optimization begins
                        ChkPipeAndJctCostDBs = -30
                        Exit Function

                    ElseIf (.ResponseYesorNo = System.Windows.Forms.DialogResult.Yes) Then
                        'yes was answered, proceed with the optimization, but make sure all bad DBs are replaces before we go on
                        'remove the databases, but don't leave the box here. Remove the pipes cost DB
                        For ICount = 1 To FoundBadPipe
                            RemoveRangeSetDisconnectedDBs(BadPipeList(ICount), False)
                        Next
                    End If
                End With
            End If
        End If

        ' Reset so group hits are not reported again as pipes. BadPipeList is overwritten from
        ' slot 1, and leftover entries past the new count are never read.
        FoundBadPipe = 0
        ' The pipe check runs only when full cost info is shown; the junction check below runs
        ' either way.
        If ShowFullCostInfo() Then
            For PropIndex = 1 To MaxPipeIndex

                ' Pipes with OptimizeFlag 0 or below are not sized and are skipped.
                If PipeObj(PropIndex).OptimizeFlag <= 0 Then Continue For

                If IsAutomatedSizingUsedAny() Then
                    ' With automated sizing, pipes flagged 1 or 3 and above are skipped here, so
                    ' only the remaining positive flags are checked. Without automated sizing
                    ' every positive flag is checked.
                    If PipeObj(PropIndex).OptimizeFlag = 1 Or PipeObj(PropIndex).OptimizeFlag >= 3 Then
                        'Do Nothing
                    Else
                        'Check this pipe
                        If PipeObj(PropIndex).RemoveDisconnectedDBs(True) Then
                            FoundBadPipe += 1
                            ReDim Preserve BadPipeList(FoundBadPipe)
                            BadPipeList(FoundBadPipe) = PropIndex
                        End If
                    End If
                Else
                    If PipeObj(PropIndex).RemoveDisconnectedDBs(True) Then
                        FoundBadPipe += 1
                        ReDim Preserve BadPipeList(FoundBadPipe)
                        BadPipeList(FoundBadPipe) = PropIndex
                    End If
                End If
            Next
        End If

        If FoundBadPipe > 0 Then

            Dim MessagesDBError(FoundBadPipe + 4) As String
            For ICount = FoundBadPipe To 1 Step -1
                MessagesDBError(ICount + 4) = PipeObj(BadPipeList(ICount)).NumberAndName(True, 1, False)
            Next
            MessagesDBError(1) = "These pipes have one or more specific cost libraries specified that"
            MessagesDBError(2) = "are no longer connected or have the Pipe Cost field unselected. Do"
            MessagesDBError(3) = "you want to remove them from the pipes before proceeding?"
            MessagesDBError(4) = " "

            Dim DbMessage As New General_Info_Form
            With DbMessage
                .Text = "Pipe Cost Data Not Available"
                If .HelpTopic = -1 Then .HelpTopic = HelpSource.HelpEnum.Using_Cost_Databases
                .LBL_Header.Text = "The following pipes have unavailable cost libraries:"
                .LBL_Question.Text = "Do you want to remove the unavailable libraries for these items?"
                .ShowYesNoCancelWithArray(MessagesDBError, FoundBadPipe + 4, True)
                DbMessage.ShowDialog() 'may not actually show if it is 


                If (.ResponseYesorNo = System.Windows.Forms.DialogResult.None) Then
                    'a yes/no question was asked, but no response was give, treat as a cancel
                    'return a fail setting - leave before the optimization begins
                    ChkPipeAndJctCostDBs = -30
                    Exit Function

                ElseIf (.ResponseYesorNo = System.Windows.Forms.DialogResult.Yes) Then
                    'yes was answered, proceed with the optimization, but make sure all bad DBs are replaces before we go on
                    'remove the databases, but don't leave the box here. Remove the pipes cost DB
                    For ICount = 1 To FoundBadPipe
                        PipeObj(BadPipeList(ICount)).RemoveDisconnectedDBs(False)
                    Next
                End If
            End With
        End If

        FoundBadJunc = 0
        ' Junctions with JctOptimizationLevel 0 or below are skipped.
        For JunctionIndex = 1 To MaxJctIndex

            If JctObj(JunctionIndex).JctOptimizationLevel <= 0 Then Continue For

            If JctObj(JunctionIndex).RemoveDisconnectedDBs(True) Then
                FoundBadJunc += 1
                ReDim Preserve BadJuncList(FoundBadJunc)
                BadJuncList(FoundBadJunc) = JunctionIndex
            End If
        Next

        If FoundBadJunc > 0 Then

            Dim MessagesDBError(FoundBadJunc + 4) As String
            For ICount = FoundBadJunc To 1 Step -1
                MessagesDBError(ICount + 4) = JctObj(BadJuncList(ICount)).NumberAndName(True, 1, False)
            Next
            MessagesDBError(1) = "These junctions have one or more specific cost libraries specified that"
            MessagesDBError(2) = "are no longer connected or have the Junction Cost field unselected. Do"
            MessagesDBError(3) = "you want to remove them from the junctions before proceeding?"
            MessagesDBError(4) = " "

            Dim DbMessage As New General_Info_Form
            With DbMessage
                .Text = "Junction Cost Data Not Available"
                If .HelpTopic = -1 Then .HelpTopic = HelpSource.HelpEnum.Using_Cost_Databases
                .LBL_Header.Text = "The following junctions have unavailable cost libraries:"
                .LBL_Question.Text = "Do you want to remove the unavailable libraries for these items?"
                .ShowYesNoCancelWithArray(MessagesDBError, FoundBadJunc + 4, True)
                DbMessage.ShowDialog() 'may not actually show if it is 

                If (.ResponseYesorNo = System.Windows.Forms.DialogResult.None) Then
                    'a yes/no question was asked, but no response was give, treat as a cancel
                    'return a fail setting - leave before the optimization begins
                    ChkPipeAndJctCostDBs = -31
                    Exit Function

                ElseIf (.ResponseYesorNo = System.Windows.Forms.DialogResult.Yes) Then
                    'yes was answered, proceed with the optimization, but make sure all bad DBs are replaces before we go on
                    'remove the databases, but don't leave the box here. Remove the junciton cost DB
                    For ICount = 1 To FoundBadJunc
                        JctObj(BadJuncList(ICount)).RemoveDisconnectedDBs(False)
                    Next
                End If
            End With
        End If
    End Function

    ''' <summary>
    ''' Returns the pipe's wall thickness in inches, or 0 when it cannot be determined. That happens
    ''' for non-uniform geometry, or when either of the two blended sizes has no thickness.
    ''' </summary>
    Friend Function GetWallThicknessInch(ByRef PipeIndex As Integer, ByVal UseSolverValue As Boolean) As Single
        'PipeIndex tells which pipe to use
        'UseSolverValue indicates if the  solver value is to be used (true), or if just the basic pipe values (false) are to be used
        'This function can deal with both uniform and movable pipes
        Dim Indexvalues(4) As Integer
        Dim Factorvalues(4) As Single
        Dim ThickInPipe1 As Single
        Dim ThickInPipe2 As Single

        ' With the trap on, a failed lookup leaves the last assigned thickness, or 0 if none was
        ' assigned.
        If EXE_Mode Then On Error Resume Next

        If PipeObj(PipeIndex).Geometry <> 0 Then
            'Only uniform pipe can have thickness information extracted easily (way to go, you macho techno geeks)
            GetWallThicknessInch = 0
            Exit Function
        End If

        ' For OptimizeFlag 3 and above, the thickness blends the two closest discrete sizes by
        ' their factors. Thicknesses 0.25 and 0.30 with factors 0.6 and 0.4 give 0.25*0.6 +
        ' 0.30*0.4 = 0.27.
        If PipeObj(PipeIndex).OptimizeFlag >= 3 Then
            Call GetClosestDiscretePipe(PipeIndex, Factorvalues(1), Factorvalues(2), Indexvalues(1), Indexvalues(2), _
                                                        Factorvalues(3), Factorvalues(4), Indexvalues(3), Indexvalues(4), UseSolverValue)

            With UniquePipeSet(Indexvalues(1))
                ThickInPipe1 = GetMaterialWallThickness_Inch(.MaterialName, .MaterialSize, .MaterialType)
            End With
            If Factorvalues(2) > 0 Then
                With UniquePipeSet(Indexvalues(2))
                    ThickInPipe2 = GetMaterialWallThickness_Inch(.MaterialName, .MaterialSize, .MaterialType)
                End With
                ' A zero thickness on either side returns 0 instead of a partly weighted value.
                If ThickInPipe1 > 0 And ThickInPipe2 > 0 Then
                    GetWallThicknessInch = ThickInPipe1 * Factorvalues(1) + ThickInPipe2 * Factorvalues(2)
                Else
                    GetWallThicknessInch = 0
                End If
            Else
                ' With no second factor, the first size's thickness is returned without scaling by
                ' Factorvalues(1).
                GetWallThicknessInch = ThickInPipe1
            End If
        Else
            ' Other pipes use the solver size and material type directly; UseSolverValue is passed
            ' only to the discrete lookup above.
            With PipeObj(PipeIndex)
                GetWallThicknessInch = GetMaterialWallThickness_Inch(.Material, .SolverSize, .SolverMaterialType)
            End With
        End If

    End Function


    ''' <summary>
    ''' Resets the given CostInfoType to no costing, monetary data type, zero rates and "None"
    ''' units. It is passed ByRef, so the caller's structure is changed.
    ''' </summary>
    Friend Sub LoadCostSettingsDefaults(ByRef LocalUDT As CostInfoType)
        'This loads the default values for the global cost Settings model setup
        ' The local UDT identifies which model is to be set up
        With LocalUDT
            .CostLevel = 0 'Costing not requested
            .CostDataType = optobjCategoryEnum.optobjCatMonetary
            .NumCostTypes = 0
            .SystemLifeUnits = "None"
            .InflationRate = 0.0#
            .InterestRate = 0.0#
            .RatePerPeriod = "years"
            .MaxInitialCost = -1
            .MaxInitialCostUnits = "None"
            ' Defaults to 1, so ResetEnergyCostInfo reads no energy values from pump databases
            ' unless EnergyCostSource has been set to 0.
            .EnergyCostSource = 1
            .EnergyCostValue = 0
            .EnergyCostUnits = "None"
            .EnergyCostPerUnits = "None"
            ' 2 - 3 evaluates to -1.
            .WarnForNoPipeSubCosts = 2 - 3 'initialize to neither yes or no
            .UserCostUnits = "None"
        End With

    End Sub

    ''' <summary>
    ''' Splits each design-requirement set that has more than one parameter into one-parameter sets
    ''' and points the components at them. It then deletes the original set and the components'
    ''' references to it. The same steps run for pipes, pumps, control valves and general junctions.
    ''' </summary>
    Friend Sub ConvertMultiParamConstraints()
        Dim NumSets As Integer
        Dim ISet As Integer
        Dim NumParams As Integer
        Dim IPipe As Integer
        Dim IPump As Integer
        Dim IJct As Integer
        Dim IParam As Integer
        Dim ConstraintName As String

        Dim NewSetIndex As Integer
        Dim newType As Integer
        Dim newTypename As String
        Dim newValue As Single
        Dim NewUnit As String

        Dim MultiParamSetNames() As String
        Dim NumMultiSets As Integer
        Dim ISetName As Integer
        Dim JSetName As Integer
        Dim RetVal As Boolean
        Dim NumPipeConstraints As Integer
        Dim NumJctConstraints As Integer

        'start with the pipe objects
        With PipeConstraints

            NumSets = .NumConstraintSets

            NumMultiSets = 0
            ' VB evaluates For bounds once, so sets added by CreateConstraintSet inside this loop
            ' do not change which indices are scanned.
            For ISet = 1 To NumSets
                NumParams = .ConstraintSet(ISet).NumConstraintParams

                ConstraintName = .ConstraintSet(ISet).SetName
                If NumParams > 1 Then
                    'when we discover a multiParam constraint set, then find if there is and exitsing one-param constraint set in the pipes that is 
                    '   the same name.  If not, add a new one-param constraint set to the constraint set mgr, for each parameter within the 
                    '   multiparam constraint set.  Also, keep a list of multiparam constraint set names.
                    '   This needs to run before we process the pipe objects, because it fixes the constraintsets globally for all pipes
                    'Add a new set name to the list
                    NumMultiSets = NumMultiSets + 1
                    ' MultiParamSetNames is 1-based and reused by each component block, and
                    ' NumMultiSets is reset to 0 per block. With no multi-parameter sets the array
                    ' stays unallocated, but the deletion loop then runs zero times.
                    ReDim Preserve MultiParamSetNames(NumMultiSets)
                    MultiParamSetNames(NumMultiSets) = ConstraintName

                    'Now make new single parameter constraint sets for each parameter and convert the names of the associated constraint set
                    For IParam = 1 To NumParams


                        'Set the new name to the multiParam name along with the parameter number
                        ConstraintName = .ConstraintSet(ISet).SetName & "_" & IParam.ToString
                        ' Each new name is the original name plus "_" and the parameter number. A
                        ' set "Limits" with 3 parameters yields "Limits_1", "Limits_2" and
                        ' "Limits_3".
                        NewSetIndex = .CreateConstraintSet(ConstraintName)
                        'Add a new one parameter constrain Set to the constraint set mgr
                        newType = .ConstraintType(.ConstraintSet(ISet).ConstraintIndex(IParam))
                        newTypename = .ConstraintTypeName(.ConstraintSet(ISet).ConstraintIndex(IParam))
                        newValue = .ConstraintSet(ISet).ConstraintValue(IParam)
                        NewUnit = .ConstraintSet(ISet).ConstraintUnits(IParam)
                        'Set the new constraint set name to be the same as the new constraint set
                        .ConstraintSet(NewSetIndex).SetName = ConstraintName
                        'add the parameter to the new constraint set
                        .ConstraintSet(NewSetIndex).AddConstraintParam(newType, newTypename, newValue, NewUnit)


                        'Modify the pipe constraint set names for the pipes that have the multiParam constraint set.
                        For IPipe = 1 To MaxPipeIndex
                            NumPipeConstraints = PipeObj(IPipe).NumConstraints
                            If NumPipeConstraints > 0 Then
                                ' The bound is the count taken before AddConstraint appends names,
                                ' so the names added here are not rechecked in this loop.
                                For JConstraint = 1 To NumPipeConstraints

                                    'Check each pipe and replace the name of the multiparam constraint set with the new one param constraint set
                                    If PipeObj(IPipe).ConstraintName(JConstraint) = .ConstraintSet(ISet).SetName Then
                                        PipeObj(IPipe).AddConstraint(ConstraintName)
                                    End If

                                Next

                            End If
                        Next
                    Next


                End If

            Next

            'Now check if there are constraint sets with the same name in the constraint dictionary - remove 

            For ISetName = 1 To NumMultiSets
                ' Re-read for every name because a DeleteConstraintSet call in an earlier pass
                ' changes the set count.
                NumSets = .NumConstraintSets

                'Find if there is a constraint set with the same name as the multi param constraint set - then delete it.
                For ISet = 1 To NumSets

                    ConstraintName = .ConstraintSet(ISet).SetName
                    If ConstraintName = MultiParamSetNames(ISetName) Then
                        'The constraint names match, so remove all the constraint sets from the pipes that have the multiParam constraint set, then delete the set
                        For IPipe = 1 To MaxPipeIndex
                            ' Only a positive index means the pipe references the set.
                            Dim ConstraintIndex As Integer = PipeObj(IPipe).GetConstraintIndexForPipe(ConstraintName)
                            If ConstraintIndex > 0 Then
                                PipeObj(IPipe).RemoveConstraint(ConstraintName, ConstraintIndex)
                                'Update the pipe valid values string
                                RetVal = PipeObj(IPipe).IsPipeDefined(True, False)
                            End If
                        Next

                        ' References are stripped from every pipe first, so no pipe is left naming
                        ' the deleted set.
                        .DeleteConstraintSet(ISet)

                        ' Leave right after the delete, since NumSets no longer matches the
                        ' collection; only one set per name is removed.
                        Exit For
                    End If

                Next

            Next

        End With

        'now do the pump constraints

        With PumpConstraints

            NumSets = .NumConstraintSets

            NumMultiSets = 0
            For ISet = 1 To NumSets
                NumParams = .ConstraintSet(ISet).NumConstraintParams

                ConstraintName = .ConstraintSet(ISet).SetName
                If NumParams > 1 Then
                    'when we discover a multiParam constraint set, then find if there is and exitsing one-param constraint set in the pipes that is 
                    '   the same name.  If not, add a new one-param constraint set to the constraint set mgr, for each parameter within the 
                    '   multiparam constraint set.  Also, keep a list of multiparam constraint set names.
                    '   This needs to run before we process the pipe objects, because it fixes the constraintsets globally for all pipes
                    'Add a new set name to the list
                    NumMultiSets = NumMultiSets + 1
                    ReDim Preserve MultiParamSetNames(NumMultiSets)
                    MultiParamSetNames(NumMultiSets) = ConstraintName

                    'Now make new single parameter constraint sets for each parameter and convert the names of the associated constraint set
                    For IParam = 1 To NumParams


                        'Set the new name to the multiParam name along with the parameter number
                        ConstraintName = .ConstraintSet(ISet).SetName & "_" & IParam.ToString
                        NewSetIndex = .CreateConstraintSet(ConstraintName)
                        'Add a new one parameter constrain Set to the constraint set mgr
                        newType = .ConstraintType(.ConstraintSet(ISet).ConstraintIndex(IParam))
                        newTypename = .ConstraintTypeName(.ConstraintSet(ISet).ConstraintIndex(IParam))
                        newValue = .ConstraintSet(ISet).ConstraintValue(IParam)
                        NewUnit = .ConstraintSet(ISet).ConstraintUnits(IParam)
                        'Set the new constraint set name to be the same as the new constraint set
                        .ConstraintSet(NewSetIndex).SetName = ConstraintName
                        'add the parameter to the new constraint set
                        .ConstraintSet(NewSetIndex).AddConstraintParam(newType, newTypename, newValue, NewUnit)


                        'Modify the pump constraint set names for the pumps that have the multiParam constraint set.
                        For IPump = 1 To NumberOfComponentTypes(17)
                            NumJctConstraints = JctPump(IPump).JPump.NumConstraints
                            If NumJctConstraints > 0 Then
                                For JConstraint = 1 To NumJctConstraints

                                    'Check each pump and replace the name of the multiparam constraint set with the new one param constraint set
                                    If JctPump(IPump).JPump.ConstraintName(JConstraint) = .ConstraintSet(ISet).SetName Then
                                        JctPump(IPump).JPump.AddConstraint(ConstraintName)
                                    End If

                                Next

                            End If
                        Next
                    Next


                End If

            Next

            'Now check if there are constraint sets with the same name in the constraint dictionary - remove 

            For ISetName = 1 To NumMultiSets
                NumSets = .NumConstraintSets

                'Find if there is a constraint set with the same name as the multi param constraint set - then delete it.
                For ISet = 1 To NumSets

                    ConstraintName = .ConstraintSet(ISet).SetName
                    If ConstraintName = MultiParamSetNames(ISetName) Then
                        'The constraint names match, so remove all the constraint sets from the pumps that have the multiParam constraint set, then delete the set
                        For IPump = 1 To NumberOfComponentTypes(17)
                            Dim ConstraintIndex As Integer = JctPump(IPump).JPump.GetConstraintIndexForJunction(ConstraintName)
                            If ConstraintIndex > 0 Then
                                JctPump(IPump).JPump.RemoveConstraint(ConstraintName, ConstraintIndex)
                            End If

                        Next

                        .DeleteConstraintSet(ISet)

                        Exit For
                    End If

                Next

            Next

        End With
        'Next check control valve constraints
        With CVConstraints

            NumSets = .NumConstraintSets

            NumMultiSets = 0
            For ISet = 1 To NumSets
                NumParams = .ConstraintSet(ISet).NumConstraintParams

                ConstraintName = .ConstraintSet(ISet).SetName
                If NumParams > 1 Then
                    'when we discover a multiParam constraint set, then find if there is and exitsing one-param constraint set in the pipes that is 
                    '   the same name.  If not, add a new one-param constraint set to the constraint set mgr, for each parameter within the 
                    '   multiparam constraint set.  Also, keep a list of multiparam constraint set names.
                    '   This needs to run before we process the pipe objects, because it fixes the constraintsets globally for all pipes
                    'Add a new set name to the list
                    NumMultiSets = NumMultiSets + 1
                    ReDim Preserve MultiParamSetNames(NumMultiSets)
                    MultiParamSetNames(NumMultiSets) = ConstraintName

                    'Now make new single parameter constraint sets for each parameter and convert the names of the associated constraint set
                    For IParam = 1 To NumParams


                        'Set the new name to the multiParam name along with the parameter number
                        ConstraintName = .ConstraintSet(ISet).SetName & "_" & IParam.ToString
                        NewSetIndex = .CreateConstraintSet(ConstraintName)
                        'Add a new one parameter constrain Set to the constraint set mgr
                        newType = .ConstraintType(.ConstraintSet(ISet).ConstraintIndex(IParam))
                        newTypename = .ConstraintTypeName(.ConstraintSet(ISet).ConstraintIndex(IParam))
                        newValue = .ConstraintSet(ISet).ConstraintValue(IParam)
                        NewUnit = .ConstraintSet(ISet).ConstraintUnits(IParam)
                        'Set the new constraint set name to be the same as the new constraint set
                        .ConstraintSet(NewSetIndex).SetName = ConstraintName
                        'add the parameter to the new constraint set
                        .ConstraintSet(NewSetIndex).AddConstraintParam(newType, newTypename, newValue, NewUnit)


                        'Modify the control valve constraint set names for the control valves that have the multiParam constraint set.
                        For IJct = 1 To NumberOfComponentTypes(9)
                            NumJctConstraints = JctControlValve(IJct).JControlValve.NumConstraints
                            If NumJctConstraints > 0 Then
                                For JConstraint = 1 To NumJctConstraints

                                    'Check each control valve and replace the name of the multiparam constraint set with the new one param constraint set
                                    If JctControlValve(IJct).JControlValve.ConstraintName(JConstraint) = .ConstraintSet(ISet).SetName Then
                                        JctControlValve(IJct).JControlValve.AddConstraint(ConstraintName)
                                    End If

                                Next

                            End If
                        Next
                    Next


                End If

            Next

            'Now check if there are constraint sets with the same name in the constraint dictionary - remove 

            For ISetName = 1 To NumMultiSets
                NumSets = .NumConstraintSets

                'Find if there is a constraint set with the same name as the multi param constraint set - then delete it.
                For ISet = 1 To NumSets

                    ConstraintName = .ConstraintSet(ISet).SetName
                    If ConstraintName = MultiParamSetNames(ISetName) Then
                        'The constraint names match, so remove all the constraint sets from the control valves that have the multiParam constraint set, then delete the set
                        For IJct = 1 To NumberOfComponentTypes(9)

                            Dim ConstraintIndex As Integer = JctControlValve(IJct).JControlValve.GetConstraintIndexForJunction(ConstraintName)
                            If ConstraintIndex > 0 Then
                                JctControlValve(IJct).JControlValve.RemoveConstraint(ConstraintName, ConstraintIndex)
                            End If
                        Next

                        .DeleteConstraintSet(ISet)

                        Exit For
                    End If

                Next

            Next

        End With

        'now the general junction constraints
        '3 stages
        'First, find the number of constraint sets with multiple constraints - change them to a list of single constraints
        ' The junctions that use a multicontraint will automaitcally be updated.  Those that don't use that set,  will remain unchanged
        'Second, find all the single constraints that use the new set names (based on set name + constraint count
        'Finally, remove the constraints that have the original set name
        With JctConstraints

            NumSets = .NumConstraintSets

            NumMultiSets = 0
            For ISet = 1 To NumSets
                NumParams = .ConstraintSet(ISet).NumConstraintParams

                ConstraintName = .ConstraintSet(ISet).SetName
                If NumParams > 1 Then
                    'when we discover a multiParam constraint set, then find if there is and existing one-param constraint set in the pipes that is 
                    '   the same name.  If not, add a new one-param constraint set to the constraint set mgr, for each parameter within the 
                    '   multiparam constraint set.  Also, keep a list of multiparam constraint set names.
                    '   This needs to run before we process the pipe objects, because it fixes the constraintsets globally for all pipes
                    'Add a new set name to the list
                    NumMultiSets = NumMultiSets + 1
                    ReDim Preserve MultiParamSetNames(NumMultiSets)
                    MultiParamSetNames(NumMultiSets) = ConstraintName

                    'Now make new single parameter constraint sets for each parameter and convert the names of the associated constraint set
                    For IParam = 1 To NumParams


                        'Set the new name to the multiParam name along with the parameter number
                        ConstraintName = .ConstraintSet(ISet).SetName & "_" & IParam.ToString
                        NewSetIndex = .CreateConstraintSet(ConstraintName)
                        'Add a new one parameter constrain Set to the constraint set mgr
                        newType = .ConstraintType(.ConstraintSet(ISet).ConstraintIndex(IParam))
                        newTypename = .ConstraintTypeName(.ConstraintSet(ISet).ConstraintIndex(IParam))
                        newValue = .ConstraintSet(ISet).ConstraintValue(IParam)
                        NewUnit = .ConstraintSet(ISet).ConstraintUnits(IParam)
                        'Set the new constraint set name to be the same as the new constraint set
                        .ConstraintSet(NewSetIndex).SetName = ConstraintName
                        'add the parameter to the new constraint set
                        .ConstraintSet(NewSetIndex).AddConstraintParam(newType, newTypename, newValue, NewUnit)


                        'Modify the junction constraint set names for the junctions that have the multiParam constraint set.
                        For IJct = 1 To MaxJctIndex

                            ' Junctions without general constraints are left untouched in both
                            ' passes.
                            If JctObj(IJct).JctUsesGeneralConstraints Then

                                NumJctConstraints = JctObj(IJct).SpecificJunctionType.NumConstraints
                                If NumJctConstraints > 0 Then
                                    For JConstraint = 1 To NumJctConstraints

                                        'Check each junction and replace the name of the multiparam constraint set with the new one param constraint set
                                        If JctObj(IJct).SpecificJunctionType.ConstraintName(JConstraint) = .ConstraintSet(ISet).SetName Then
                                            JctObj(IJct).SpecificJunctionType.AddConstraint(ConstraintName)
                                        End If

                                    Next
                                End If

                            End If
                        Next
                    Next


                End If

            Next

            'Now check if there are constraint sets with the same name in the constraint dictionary - remove 

            For ISetName = 1 To NumMultiSets
                NumSets = .NumConstraintSets

                'Find if there is a constraint set with the same name as the multi param constraint set - then delete it.
                For ISet = 1 To NumSets

                    ConstraintName = .ConstraintSet(ISet).SetName
                    If ConstraintName = MultiParamSetNames(ISetName) Then
                        'The constraint names match, so remove all the constraint names from the junctions that still have the multiParam constraint set, then delete the set
                        For IJct = 1 To MaxJctIndex
                            If JctObj(IJct).JctUsesGeneralConstraints Then

                                Dim ConstraintIndex As Integer = JctObj(IJct).SpecificJunctionType.GetConstraintIndexForJunction(ConstraintName)
                                If ConstraintIndex > 0 Then
                                    JctObj(IJct).SpecificJunctionType.RemoveConstraint(ConstraintName, ConstraintIndex)
                                End If
                            End If

                        Next

                        .DeleteConstraintSet(ISet)

                        Exit For
                    End If

                Next

            Next

        End With

    End Sub

    Friend Sub ResetEnergyCostInfo()
        'THis module checks the database information to see which database has the energy information. Some databases have the information in the 
        '   Common block while others have it in the pump block (from when these items were introduced at VERSION 7.0)
        'Then the energy cost info from the database is put into the global structure if it is not already entered into the database.

        Dim DatabaseIndex As Integer
        Dim LineNum As Integer
        Dim Value As String
        Dim GetValue As Integer
        Dim Count As Integer
        Dim NumCategoryCoeff As Integer
        Dim Result As String

        Dim inputfilenum As Integer

        Dim LocEnergyCostValue As Single
        Dim LocEnergyCostUnits As String
        Dim LocEnergyCostPerUnits As String


        If EXE_Mode Then On Error Resume Next


        ' Databases at or below NumStaticDatabases are never examined.
        For DatabaseIndex = NumStaticDatabases + 1 To NumDatabases

            If DatabaseObj(DatabaseIndex).DBCategory <> 2 Then 'Only pumps have energy cost information - CheckDB_VB6 always returns "false", 

                Continue For
            End If

            ' Only databases flagged 1 for section 15 are processed; each one processed ends up
            ' set to -1.
            If (DatabaseObj(DatabaseIndex).HasNonNumericData(15) <> 1) Then
                'this database does not have an unassigned energy cost field for the pump
                Continue For
            End If

            'at this point, all that can be wrong is that there is no value in the database while the global information has the energy cost defined by default
            'this can happen when the global cost settings  were initailized after the database was made.

            'otherwise - if the global energy info is originally zeros - check each databder for values - if there in non-zero value, use that for the global information
            If CostSettings.EnergyCostSource <> 0 Then
                'otherwise - the global costs are defined
                'and we have already determined that the DB definition is incomplete - set the response for the database to defined
                DatabaseObj(DatabaseIndex).HasNonNumericData(15) = -1
                ' The global energy cost already has a source, so the database is only marked and
                ' its file is not read.
                Continue For

            End If

            'otherwise - look at the DB - if the energy value is numeric, assign that data to the global information
            inputfilenum = FreeFile()
            ' Cleared so Err.Number below reflects only FileOpen. The test works only while On
            ' Error Resume Next is active; otherwise a failed open throws.
            Err.Clear()
            FileOpen(inputfilenum, DatabaseObj(DatabaseIndex).FileName, OpenMode.Input, , OpenShare.Shared)
            'Set and display the current filename
            If Err.Number = NoError Then
                'Set the change header flag to "no change"
                GetValue = NoError
                'Section 15 contains the 
                Value = DatabaseObj(DatabaseIndex).GetDBSectionHeader(15, False)
                Call LoadHeadingData(inputfilenum, Value, NumCategoryCoeff, False, False)
                ' No heading coefficients is treated as an older database without energy data.
                If NumCategoryCoeff > 0 Then
                    'The Heading data was loaded successfully, so process the rest of the file
                    'Find the EnergyCostValue
                    Call GetInputLine("EnergyCostValue", LineNum, Value, Result)
                    If LineNum > 0 Then
                        LocEnergyCostValue = CSingle(CDecimalRead(Value), False, False)
                    Else
                        GetValue = CNLSPError 'There has been an error reading from the Database
                    End If

                    'Find the Units
                    Call GetInputLine("EnergyCostUnits", LineNum, Value, Result)
                    If LineNum > 0 Then
                        LocEnergyCostUnits = Value
                    Else
                        ' A missing units line falls back to the preferred units and is not an
                        ' error, unlike a missing value or per-units line.
                        LocEnergyCostUnits = ParameterData.PreferredUnits(20)
                    End If
                    'Find the Units
                    Call GetInputLine("EnergyCostPerUnits", LineNum, Value, Result)
                    If LineNum > 0 Then
                        LocEnergyCostPerUnits = Value
                    Else
                        GetValue = CNLSPError 'There has been an error reading from the Database
                    End If

                Else
                    'does not have the header - assume this is an older database without the energy cost data.
                    GetValue = CNLSPError 'There has been an error reading from the Database
                End If
            Else
                'failed to open. 
                GetValue = CNLSPError 'There has been an error reading from the Database
            End If

            ' Closed whether or not the open succeeded.
            FileClose(inputfilenum)


            ' On any read error CostSettings is left unchanged.
            If GetValue = CNLSPError Then
                'This database does not have the energy information in the database.
            Else
                'adopt the the model definition
                With CostSettings
                    ' Setting the source to 1 sends every later pump database into the
                    ' EnergyCostSource <> 0 branch above. So only the first database that reads
                    ' cleanly supplies the energy cost, and the rest are only marked.
                    .EnergyCostSource = 1
                    .EnergyCostValue = LocEnergyCostValue
                    .EnergyCostUnits = LocEnergyCostUnits
                    .EnergyCostPerUnits = LocEnergyCostPerUnits
                End With
            End If


            'once the probable values are adopted, then set the database information as assigned.
            DatabaseObj(DatabaseIndex).HasNonNumericData(15) = -1

        Next

    End Sub

#End Region

    ''' <summary>
    ''' Returns the lower-case label for a sizing panel. A panel not listed returns Nothing.
    ''' </summary>
    Private Function GetUndefinedSizingPanelText(ByVal Panel As undefinedSizingItemsEnum) As String
        Dim CategoryWord As String
        Select Case Panel
            Case undefinedSizingItemsEnum.undefinedItemsObjective
                GetUndefinedSizingPanelText = "sizing objective"
            Case undefinedSizingItemsEnum.undefinedItemsCostAssignments
                ' Under an engineering objective the assignment panel is labelled "sizing" instead
                ' of "cost", since that category has no cost data.
                If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
                    CategoryWord = "sizing"
                Else
                    CategoryWord = "cost"
                End If
                GetUndefinedSizingPanelText = CategoryWord & " assignment"
            Case undefinedSizingItemsEnum.undefinedItemsCandidateSets
                GetUndefinedSizingPanelText = "candidate set"
            Case undefinedSizingItemsEnum.undefinedItemsDesignReq
                GetUndefinedSizingPanelText = "design requirement"
            Case undefinedSizingItemsEnum.undefinedItemsCostDBs
                GetUndefinedSizingPanelText = "cost library"
            Case undefinedSizingItemsEnum.undefinedItemsMethod
                GetUndefinedSizingPanelText = "sizing method"
            Case undefinedSizingItemsEnum.undefinedItemsDDCS
                GetUndefinedSizingPanelText = "dependent design case"
            Case Else
        End Select

    End Function

End Module
