Option Strict Off
Option Explicit On


'Class for goal seeking variables and goals
''' <summary>
''' Holds 1-based arrays of variables, goals and transient tables, where slot 0 is never used and
''' each Num field is the highest valid index. The mvarNumApplied fields cache counts from the last
''' SetupSolver or CopyMeFrom.
''' </summary>
Friend Class GSCMgr
    Friend NumVariables As Integer
    Private mvarVariableObj() As GSCVariable
    Private mvarNextVariableID As Integer
    Friend NumGoals As Integer
    Private mvarGoalObj() As GSCGoal
    Private mvarNextGoalID As Integer
    Friend NumTransientTables As Integer
    Private mvarTransientTable() As RawDataSet
    Private mvarNumAppliedUniqueVariables As Integer
    Private mvarNumAppliedGoals As Integer
    Private mvarNumAppliedVariables As Integer

    ''' <summary>
    ''' Only applied variables are considered. All three keys must match, and the first match is
    ''' returned, so later duplicates are never seen. The result is 0 when there is no match.
    ''' </summary>
    Friend Function ActiveVariableIndex(ByRef LocalObjectType As Integer, ByRef LocalObjectTag As Integer, ByRef LocalParameterType As Integer) As Integer
        'function to get active variable at a point
        'called from: UpdateDefaultVariableLocationsOLD, GetParamType
        'primary purpose: returns 0 if no active variable at point
        'change history:
        '   1.  1/24/05 - created (copied from goalseekingmgr), added local Exit For to exit loop when found first active variable (debug)

        ActiveVariableIndex = 0

        Dim i As Integer
        Dim LocalVariable As GSCVariable
        For i = 1 To NumVariables
            LocalVariable = VariableObj(i)
            If LocalVariable.Apply Then
                If LocalObjectType = LocalVariable.ObjectType And _
                    LocalObjectTag = LocalVariable.ObjectTag And _
                    LocalParameterType = LocalVariable.ParameterType Then
                    ActiveVariableIndex = i
                    Exit For
                End If
            End If
            LocalVariable = Nothing
        Next

    End Function

    ''' <summary>
    ''' The check runs on GSCManager, not necessarily this instance, and only its True/False outcome
    ''' reaches the form. The error text is dropped.
    ''' </summary>
    Friend Sub SetGSCStatus()
        'Purpose: after the mgr is created or modified, checks its goals and variables and returns
        '           status onto the mdi form

        If EXE_Mode Then On Error GoTo SetStatusError

        Dim GoalsOK As Boolean = True
        Dim ErrorString As String
        If Not GSCManager.CheckVariablesAndGoals(ErrorString) Then
            GoalsOK = False
        End If
        FORMMDI.SetGoalsVariablesStatus(GoalsOK)

        Exit Sub

SetStatusError:
        ' With EXE_Mode off no handler is set, so errors go to the caller instead of to
        ' HandleError.
        Call HandleError("SetGSCStatus", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0
    End Sub

    Friend Sub ClearAllUnusedTags()
        'Purpose: goes thru variables and goals and removes extras that:
        '           1.  Don't have a valid object tag (pipe delete)
        '           2.  Are duplicates of each other (same param type for same obj)

        If EXE_Mode Then On Error GoTo ClearTagsError

        'Delete goals with bad tag

        Dim GoalNum As Integer = 1
        Dim GoodGoal As Boolean
        Do While GoalNum <= NumGoals
            With mvarGoalObj(GoalNum)
                Select Case .ObjectType
                    Case 0  'Pipe
                        Dim Tag As Integer = CInteger(.Object1Tag)
                        GoodGoal = PipeTagRegister.IsTagOKToUse(Tag)
                        ' The second tag is looked at only for a Differential goal whose first tag
                        ' failed, so one valid tag is enough.
                        If Not GoodGoal And .Differential Then
                            Tag = CInteger(.Object2Tag)
                            GoodGoal = PipeTagRegister.IsTagOKToUse(Tag)
                        End If
                    ' Negative ObjectType matches no Case, so GoodGoal keeps the value left by the
                    ' previous goal.
                    Case Is > 0  'Junction
                        Dim Tag As Integer = CInteger(.Object1Tag)
                        GoodGoal = JctTagRegister.IsTagOKToUse(Tag)
                        If Not GoodGoal And .Differential Then
                            Tag = CInteger(.Object2Tag)
                            GoodGoal = JctTagRegister.IsTagOKToUse(Tag)
                        End If
                End Select
            End With

            ' The index moves forward only when nothing is removed, because RemoveGoal moves the
            ' last goal into the current slot and that goal must be examined next.
            If GoodGoal Then
                'Remove goal
                RemoveGoal(GoalNum)
            Else
                'Move up to next goal
                GoalNum += 1
            End If
        Loop

        'Delete variables with bad tag

        Dim VariableNum As Integer = 1
        ' The flag starts from the last goal's result and is kept for any variable whose
        ' ObjectType matches no Case.
        Dim GoodVariable As Boolean = GoodGoal
        Do While VariableNum <= NumVariables
            With mvarVariableObj(VariableNum)
                Select Case .ObjectType
                    Case 0  'Pipe
                        Dim Tag As Integer = .ObjectTag
                        GoodVariable = PipeTagRegister.IsTagOKToUse(Tag)
                    Case Is > 0  'Junction
                        Dim Tag As Integer = .ObjectTag
                        GoodVariable = JctTagRegister.IsTagOKToUse(Tag)
                End Select
            End With

            ' The index moves forward only when nothing is removed, because RemoveVariable moves
            ' the last variable into this slot.
            If GoodVariable Then
                'Remove variable
                RemoveVariable(VariableNum)
            Else
                'Move up to next variable
                VariableNum += 1
            End If
        Loop

        Exit Sub

ClearTagsError:
        Call HandleError("ClearAllUnusedTags", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Returns the current ID and then advances it. For example, a counter at 5 returns 5 and
    ''' leaves 6. At Integer.MaxValue it stops advancing, so later calls keep returning MaxValue
    ''' instead of overflowing.
    ''' </summary>
    Friend Function GetNextVaraibleIDToUse() As Integer
        'inc next variable value
        'change history:
        '   1.  6/26/06 - created

        GetNextVaraibleIDToUse = mvarNextVariableID
        If mvarNextVariableID < Integer.MaxValue Then
            mvarNextVariableID += 1
        Else
        End If

    End Function

    ''' <summary>
    ''' Same scheme as for variable IDs: hand out the current value, then advance, but never past
    ''' Integer.MaxValue.
    ''' </summary>
    Friend Function GetNextGoalIDToUse() As Integer
        'inc next goal value
        'change history:
        '   1.  6/26/06 - created

        GetNextGoalIDToUse = mvarNextGoalID
        If mvarNextGoalID < Integer.MaxValue Then
            mvarNextGoalID += 1
        Else
        End If

    End Function

    ''' <summary>
    ''' Linear search by stable ID. The result stays 0, the Integer default, when no variable has
    ''' the ID.
    ''' </summary>
    Friend Function GetVariableIndexFromID(ByRef VarID As Integer) As Integer
        'function to return variable index for the ID
        'called from: form display routines (called indirectly)
        'primary purpose: returns 0 if no variable index for ID
        'change history:
        '   1.  6/26/06 - created

        Dim VarIndex As Integer

        'search for ID
        For VarIndex = 1 To NumVariables
            If mvarVariableObj(VarIndex).VariableID = VarID Then
                'found it

                'return index
                GetVariableIndexFromID = VarIndex
                Exit Function
            End If
        Next

    End Function

    ''' <summary>
    ''' This searches GSCManager, not Me, and only applied variables. ObjectType is not compared, so
    ''' only the tag and parameter type decide the match. The first match wins, and 0 means none was
    ''' found.
    ''' </summary>
    Friend Function GetVarIndexForJunction(ByRef JctTag As Integer, ByRef ParameterType As Integer) As Integer
        'Purpose: given a junction tag and param type, returns the variable index (0 if not found)
        'called from: goals updates
        'change history:
        '   5.0	02/19/08	created 

        Dim VarIndex As Integer = 0
        Dim i As Integer
        With GSCManager
            For i = 1 To .NumVariables
                With .VariableObj(i)
                    If .Apply Then
                        If .ObjectTag = JctTag Then
                            If .ParameterType = ParameterType Then
                                VarIndex = i
                                Exit For
                            End If
                        End If
                    End If
                End With
            Next i
        End With

        Return VarIndex
    End Function

    ''' <summary>
    ''' True for the first applied variable in GSCManager with this tag. ObjectType and parameter
    ''' type are not compared.
    ''' </summary>
    Friend Function IsJctaGSCVariable(ByVal JctTag As Integer) As Boolean
        'purpose: returns true if junction is used a GSC variable
        ' primary purpose: returns 0 if not used
        'change history:
        '   1. 8/20/13 - created
        With GSCManager
            For JunctionIndex As Integer = 1 To .NumVariables
                With .VariableObj(JunctionIndex)
                    If .Apply Then
                        If .ObjectTag = JctTag Then
                            Return True
                        End If
                    End If
                End With
            Next
        End With
        Return False
    End Function

    ''' <summary>
    ''' Linear search by stable ID. The result stays 0 when no goal has the ID.
    ''' </summary>
    Friend Function GetGoalIndexFromID(ByRef GoalID As Integer) As Integer
        'function to return goal index for the ID
        'called from: form display routines (called indirectly)
        'primary purpose: returns 0 if no goal index for ID
        'change history:
        '   1.  6/26/06 - created

        Dim GoalIndex As Integer

        'search for ID
        For GoalIndex = 1 To NumGoals
            If mvarGoalObj(GoalIndex).GoalID = GoalID Then
                'found it

                'return index
                GetGoalIndexFromID = GoalIndex
                Exit Function
            End If
        Next

    End Function


    ''' <summary>
    ''' The key text written here ("Number of Variables", "Variable #n", "Next Variable ID" and so
    ''' on) is what ReadAllData searches for, so any change must be made in both places. Next IDs
    ''' are saved so a reopened model keeps handing out unused IDs.
    ''' </summary>
    Friend Sub SaveAllData(ByRef StreamWriter As System.IO.StreamWriter)
        'Purpose: saves the gsc objects to the output file
        'Called from:  SaveNWFile
        'Change history:
        '   1.  4/1/03 - created 

        Dim i As Integer

        Dim sep As String = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[GSC DATA]")

        'Write Variables
        '**********************************

        'Number of variables
        StreamWriter.WriteLine("Number of Variables=" & ToSTR(NumVariables))

        'Data for each variable
        For i = 1 To NumVariables
            StreamWriter.WriteLine("Variable #" & ToSTR(i) & "= " & mvarVariableObj(i).BuildData)
        Next

        'Write Next Variable ID
        StreamWriter.WriteLine("Next Variable ID=" & ToSTR(mvarNextVariableID))

        'Write Goals
        '***************************

        'Number of goals
        StreamWriter.WriteLine("Number of Goals=" & ToSTR(NumGoals))

        'Data for each goal
        For i = 1 To NumGoals
            StreamWriter.WriteLine("Goal #" & ToSTR(i) & "= " & mvarGoalObj(i).BuildData)
        Next

        'Write Next Goal ID
        StreamWriter.WriteLine("Next Goal ID=" & ToSTR(mvarNextGoalID))

        'Write transient tables
        '***************************

        'Number of tables
        StreamWriter.WriteLine("Number of Transient Tables=" & ToSTR(NumTransientTables))

        'Data for each table
        For i = 1 To NumTransientTables
            StreamWriter.WriteLine("Table #" & ToSTR(i) & "= " & mvarTransientTable(i).BuildDataSetData(True))
        Next

    End Sub

    ''' <summary>
    ''' j is shared by all three sections and is only overwritten when a count line is found
    ''' (EndChar &gt; 0). If a count line is missing, the previous section's count is used. The key
    ''' text must match what SaveAllData writes.
    ''' </summary>
    Friend Sub ReadAllData(ByRef FileNum As Integer, ByRef ErrLocation As String)
        'Purpose: reads all the object descriptions to the  output file
        'Called from:  ParseData from ModelFileRead_Mod
        'Change history:
        '   1.  4/1/03 - created 

        If EXE_Mode Then On Error GoTo 0

        Dim dline As String
        Dim FindStr As String
        Dim EndChar As Integer
        Dim ObjLoc As Integer
        Dim Loc As Integer
        Dim SepLoc As Integer = 0
        ErrLocation = ""

        Dim i, j As Integer
        ObjLoc = 1
        Dim VarIndex As Integer = 0

        'Read in Variables
        '**********************************

        'Number of variables
        NumVariables = 0
        FindStr = "Number of Variables"
        GetInputLine(FindStr, EndChar, dline, ErrLocation)
        If EndChar > 0 Then j = CInteger(dline)

        'Data for each variable
        For i = 1 To j
            FindStr = "Variable #" & ToSTR(i)
            GetInputLine(FindStr, EndChar, dline, ErrLocation)
            VarIndex = AddVariable()
            mvarVariableObj(VarIndex).ParseData(dline)
        Next

        'Read Next Variable ID
        'Note:  must set past NumVariables since incremented for each created var
        mvarNextVariableID = NumVariables + 1
        ' If the "Next Variable ID" line is missing, numbering continues after the count read, for
        ' example 3 variables give next ID 4. A line that is present replaces this.
        FindStr = "Next Variable ID"
        GetInputLine(FindStr, EndChar, dline, ErrLocation)
        If EndChar > 0 Then mvarNextVariableID = CInteger(dline)

        'Read Goals
        '********************************

        'Number of goals
        NumGoals = 0
        FindStr = "Number of Goals"
        GetInputLine(FindStr, EndChar, dline, ErrLocation)
        If EndChar > 0 Then j = CInteger(dline)

        'Data for each goal
        Dim GoalIndex As Integer
        For i = 1 To j
            FindStr = "Goal #" & ToSTR(i)
            GetInputLine(FindStr, EndChar, dline, ErrLocation)
            GoalIndex = AddGoal()
            mvarGoalObj(GoalIndex).ParseData(dline)
        Next

        'Read Next Goal ID
        'Note:  must set past NumGoals since incremented for each created goal
        mvarNextGoalID = NumGoals + 1
        ' Same fallback as for variables: with no "Next Goal ID" line the next ID is NumGoals + 1.
        FindStr = "Next Goal ID"
        GetInputLine(FindStr, EndChar, dline, ErrLocation)
        If EndChar > 0 Then mvarNextGoalID = CInteger(dline)

        'Read transient tables
        '**************************************
        'Number of tables
        NumTransientTables = 0
        FindStr = "Number of Transient Tables"
        GetInputLine(FindStr, EndChar, dline, ErrLocation)
        If EndChar > 0 Then j = CInteger(dline)

        'Data for each table
        Dim TableIndex As Integer
        For i = 1 To j
            FindStr = "Table #" & ToSTR(i)
            GetInputLine(FindStr, EndChar, dline, ErrLocation)
            TableIndex = AddTransientTable()
            SepLoc = 1
            mvarTransientTable(TableIndex).ParseDataSetData(dline, SepLoc, True)
        Next

    End Sub

    ''' <summary>
    ''' Indexes run from 1 to NumTransientTables. Out-of-range values, including 0, return Nothing
    ''' instead of raising an error, so callers must test for Nothing.
    ''' </summary>
    Default Friend ReadOnly Property TransientTable(ByVal Index As Integer) As RawDataSet
        'Purpose: returns reference to transient table at index
        'called from:  all calling routines
        '   Change history:
        '   1.  6/20/05 - created - copied from TableObj
        Get
            If Index > 0 And Index <= NumTransientTables Then
                TransientTable = mvarTransientTable(Index)
            Else
                TransientTable = Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Valid indexes are 1..NumVariables, and anything else returns Nothing. Loops here depend on
    ''' the count staying in step with the array.
    ''' </summary>
    Friend ReadOnly Property VariableObj(ByVal Index As Integer) As GSCVariable
        'Purpose: returns reference to variable object at index
        'called from:  all calling routines
        Get
            If Index > 0 And Index <= NumVariables Then
                VariableObj = mvarVariableObj(Index)
            Else
                VariableObj = Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Valid indexes are 1..NumGoals, and anything else returns Nothing.
    ''' </summary>
    Friend ReadOnly Property GoalObj(ByVal Index As Integer) As GSCGoal
        'Purpose: returns reference to goal object at index
        'called from:  all calling routines
        Get
            If Index > 0 And Index <= NumGoals Then
                GoalObj = mvarGoalObj(Index)
            Else
                GoalObj = Nothing
            End If
        End Get
    End Property

    Friend Sub ClearAllData()
        'Purpose: clears all goal seeking data (from window close, import etc)
        'Called from:  SaveMgr_Subclass.DeleteGoalSeekingData, NWMain.NewSystem
        'Change history:
        '   1.  4/1/03 - created (from ClearAllData)

        ClearVariables()
        ClearGoals()

        'Clear existing then create new
        ClearTransientTables()

    End Sub

    ''' <summary>
    ''' Every goal and variable is set up even after one fails, so ErrorString collects all
    ''' messages. The result is False if any setup failed, or if the applied goal count differs from
    ''' the count of applied unlinked variables. SetObjectIndices still runs when the result is
    ''' False.
    ''' </summary>
    Friend Function SetupSolver(ByRef ErrorString As String) As Boolean
        'Purpose: sets up goals and variables for the goal seeking solution
        'Called from:  Recalc method
        'General approach:
        '   (1)  Setup goals
        '   (2)  Setup variables
        '   (3)  Compare num active variables to number of active goals.  If different,
        '           give warning since solution may not be unique (or exist)
        'Change history:
        '   6.6.0 6.6.8	04/18/13	If the number of goals vs variables are different, show a message.
        '   1.  4/1/03 - created 
        If EXE_Mode Then On Error GoTo SetupError

        Dim GoalIndex, VarIndex As Integer
        Dim GoodGoal As Boolean

        ErrorString = ""
        SetupSolver = True

        'Set up goals
        For GoalIndex = 1 To NumGoals
            With GoalObj(GoalIndex)
                GoodGoal = .SetupSolver(ErrorString)
                If Not GoodGoal Then SetupSolver = False
            End With
        Next GoalIndex

        'Set up variables
        For VarIndex = 1 To NumVariables
            With VariableObj(VarIndex)
                GoodGoal = .SetupSolver(ErrorString)
                If Not GoodGoal Then SetupSolver = False
            End With
        Next VarIndex

        'Get counts for goals and variables
        mvarNumAppliedGoals = NumAppliedGoals(True)
        ' Linked variables (LinkTag <> 0) are left out of the unique count, and it is this count,
        ' not the total applied count, that must equal the goal count.
        mvarNumAppliedUniqueVariables = NumAppliedUniqueVariables(True)
        mvarNumAppliedVariables = NumAppliedVariables(True)

        'Compare counts.  If different give warning since solution may not be unique
        If mvarNumAppliedGoals <> mvarNumAppliedUniqueVariables Then
            ' The count mismatch is reported only when DOTCtrlData(26).ParamVal is not 1. When it
            ' is 1, a mismatch neither fails setup nor adds text.
            If GSCData.DOTCtrlData(26).ParamVal <> 1 Then

                ' version 6.6.0 ITS# 2023 8764 - only in non-debug version and for a goal seeking run- set a message.
                SetupSolver = False
                ' Example: 3 applied goals and 2 unlinked applied variables give a message quoting
                ' 3 and 2. The text is appended, so earlier setup messages stay in front of it.
                ErrorString = ErrorString & vbCrLf & "The number of applied goals " & AddParen(ToSTR(mvarNumAppliedGoals))
                ErrorString = ErrorString & " and the number applied, unlinked variables " & AddParen(ToSTR(mvarNumAppliedUniqueVariables)) & " do not match."
                ErrorString = ErrorString & " This may not yield a valid, unique result."

            End If
        End If

        'Set object indices.  This must be done before solver goes into mid simulation since
        '   junction indexes may change
        Call SetObjectIndices()

        Exit Function

SetupError:
        ' An error raised after SetupSolver was set True ends the function through HandleError
        ' with whatever result had been set by then.
        Call HandleError("SetupSolver", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' All pipe and junction flags are cleared first, so objects no longer targeted lose their
    ''' marks. Only applied items with ObjectIndex &gt; 0 set flags. ObjectType above 0 marks a
    ''' junction, 0 marks a pipe, and negative types mark nothing.
    ''' </summary>
    Friend Sub SetObjectIndices()
        'Purpose: sets object indices for variables and goals
        'Called from:  Recalc method, this module
        'Change history:
        '   1.  4/1/03 - created 

        If EXE_Mode Then On Error GoTo SetObjectIndicesError

        Dim PipeIndex, JctIndex, VarIndex, GoalIndex As Integer
        Dim LocalVariable As GSCVariable
        Dim LocalGoal As GSCGoal


        'Set all directed goal and GSC var indicators to false to start
        For JctIndex = 1 To MaxJctIndex
            JctObj(JctIndex).IsGSCVariable = False
            JctObj(JctIndex).IsGSCGoal = False
        Next
        For PipeIndex = 1 To MaxPipeIndex
            PipeObj(PipeIndex).IsGSCVariable = False
            PipeObj(PipeIndex).IsGSCGoal = False
        Next


        'Set variable indices
        For VarIndex = 1 To NumVariables
            LocalVariable = VariableObj(VarIndex)
            LocalVariable.SetObjectIndices()
            If LocalVariable.Apply And LocalVariable.ObjectIndex > 0 Then
                If LocalVariable.ObjectType > 0 Then
                    JctObj(LocalVariable.ObjectIndex).IsGSCVariable = True
                ElseIf LocalVariable.ObjectType = 0 Then
                    PipeObj(LocalVariable.ObjectIndex).IsGSCVariable = True
                End If
            End If
            LocalVariable = Nothing
        Next VarIndex

        'Set goal indices
        For GoalIndex = 1 To NumGoals
            LocalGoal = GoalObj(GoalIndex)
            LocalGoal.SetObjectIndices()
            ' Differential goals never set IsGSCGoal, even though they are applied. Only
            ' single-object goals mark their object.
            If LocalGoal.Apply And Not LocalGoal.Differential And LocalGoal.ObjectIndex1 > 0 Then
                'single target goal
                If LocalGoal.ObjectType > 0 Then
                    JctObj(LocalGoal.ObjectIndex1).IsGSCGoal = True
                ElseIf LocalGoal.ObjectType = 0 Then
                    PipeObj(LocalGoal.ObjectIndex1).IsGSCGoal = True
                End If
            End If
            LocalGoal = Nothing
        Next GoalIndex

        Exit Sub

SetObjectIndicesError:
        Call HandleError("SetObjectIndices", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Here ObjType uses 2 for pipe and 1 for junction. That differs from the goal and variable
    ''' ObjectType, where 0 means pipe and values above 0 mean junction. Goal tags are stored as
    ''' strings and go through CInt, so a tag that is not numeric raises an error. Variables are
    ''' only retagged when ObjType is 1, and their own ObjectType is not compared.
    ''' </summary>
    Friend Sub ChangeObjTag(ByRef ObjType As Integer, ByRef OldTag As Integer, ByRef NewTag As Integer)
        'Purpose: changes the object tag in the gsc variables/goals
        'Called from:  goalvariableform.cmdok_click
        'NewTag = Hub side
        'OldTag = spoke side
        'Precondition: the junction has been replaced
        '   in the mgr object array by the spoke pipe side
        'Postcondition: all references to the spoke pipe are changed to the hub junction
        'Change history:
        '   1/9/04 - corrected to use module level par types and obj types
        '           and to not look for active object since have used that up
        '           - biggest change was to handle goals (junction case was incorrect in prior ver but
        '               did not matter since goals not implemented then)
        '   1.  4/1/03 - created 

        If EXE_Mode Then On Error GoTo ObjTagChgError

        Dim GoalIndex, VarIndex As Integer

        'Change goals
        For GoalIndex = 1 To NumGoals
            Select Case ObjType
                Case 2  'Pipe
                    Dim PipeGoal As GSCGoal = GoalObj(GoalIndex)
                    If PipeGoal.ObjectType = 0 Then
                        If CInt(PipeGoal.Object1Tag) = OldTag Then
                            PipeGoal.Object1Tag = ToSTR(NewTag)
                        End If
                        If PipeGoal.Differential Then
                            If CInt(PipeGoal.Object2Tag) = OldTag Then
                                PipeGoal.Object2Tag = ToSTR(NewTag)
                            End If
                        End If
                    End If
                    PipeGoal = Nothing
                Case 1  'Junction
                    Dim JctGoal As GSCGoal = GoalObj(GoalIndex)
                    If JctGoal.ObjectType > 0 Then
                        If CInt(JctGoal.Object1Tag) = OldTag Then
                            JctGoal.Object1Tag = ToSTR(NewTag)
                        End If
                        If JctGoal.Differential Then
                            If CInt(JctGoal.Object2Tag) = OldTag Then
                                JctGoal.Object2Tag = ToSTR(NewTag)
                            End If
                        End If
                    End If
                    JctGoal = Nothing
            End Select
        Next GoalIndex

        'Change variables
        For VarIndex = 1 To NumVariables
            Select Case ObjType
                Case 1  'Junction; ignore pipe since variables can not be on pipes
                    Dim JctVar As GSCVariable = VariableObj(VarIndex)
                    If JctVar.ObjectTag = OldTag Then
                        JctVar.ObjectTag = NewTag
                    End If
                    JctVar = Nothing
            End Select
        Next VarIndex

        Exit Sub

ObjTagChgError:
        Call HandleError("ChangeObjTag", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Only the entries are released. The array keeps its size until the next AddGoal resizes it,
    ''' and with NumGoals at 0 GoalObj returns Nothing for every index.
    ''' </summary>
    Friend Sub ClearGoals()
        'Purpose: deletes all goals from mgr
        'Called from:  from File_Mod.ClearAllData (NewSystem, QuitSystem, CopySystem message)
        'Class level variables used:  NumGoals, mvarGoalObj
        'Change history:
        '   1.  4/1/03 - created 

        Dim i As Integer
        For i = NumGoals To 1 Step -1
            mvarGoalObj(i) = Nothing
        Next
        NumGoals = 0

    End Sub

    ''' <summary>
    ''' Only the entries are released, and VariableObj returns Nothing for every index once
    ''' NumVariables is 0.
    ''' </summary>
    Friend Sub ClearVariables()
        'Purpose: deletes all variables from mgr
        'Called from:  from File_Mod.ClearAllData (NewSystem, QuitSystem, CopySystem message)
        'Class level variables used:  NumVariables, mvarVariableObj
        'Change history:
        '   1.  4/1/03 - created 

        Dim i As Integer
        For i = NumVariables To 1 Step -1
            mvarVariableObj(i) = Nothing
        Next
        NumVariables = 0

    End Sub

    Private Sub ClearTransientTables()
        'Purpose: deletes all transient tables
        'Called from:  ClearAllData
        'Class level variables used:  NumTransientTables, mvarTransientTable
        'Change history:
        '   1.  4/1/03 - created 

        Dim i As Integer
        For i = NumTransientTables To 1 Step -1
            mvarTransientTable(i) = Nothing
        Next
        NumTransientTables = 0

    End Sub

    ''' <summary>
    ''' Both ID counters start at 1, so the first variable and first goal handed out get ID 1.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        NumVariables = 0
        mvarNextVariableID = 1
        NumGoals = 0
        mvarNextGoalID = 1
        NumTransientTables = 0
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'Ensure all variables, goals deleted
        ClearAllData()
    End Sub

    ''' <summary>
    ''' ReDim Preserve copies the array on every add. The new GSCVariable is empty until the caller
    ''' fills it, for example through ParseData.
    ''' </summary>
    Friend Function AddVariable() As Integer
        'Purpose: adds a variable to the manager
        'Called from:  GoalVariableForm.handle_cmdOK_Click;
        '   CommDLL.NewGoalVariable routine
        '   added 8.0.0 4.1.3	10/31/14	Added NewGoalVariable command
        'Class level variables used:  NumVariables, mvarVariableObj
        'Postcondition:  NumVariables incremented by one, variables object at NumVariables
        '           is created
        'Change history:
        '   1.  4/1/03 - created 

        'Increment total number of variables
        NumVariables = NumVariables + 1

        'Expand variable array to new value
        ReDim Preserve mvarVariableObj(NumVariables)

        'Create new object at new index
        mvarVariableObj(NumVariables) = New GSCVariable

        'Return index for variable
        Return NumVariables

    End Function

    ''' <summary>
    ''' Adds an empty goal at index NumGoals, which the caller must then fill.
    ''' </summary>
    Friend Function AddGoal() As Integer
        'Purpose: adds a goal to the manager
        'Called from:  GoalVariableForm.handle_cmdOK_Click;
        '   CommDLL.NewGoalVariable routine
        '   added 8.0.0 4.1.3	10/31/14	Added NewGoalVariable command
        'Class level variables used:  NumGoals, mvarGoalObj
        'Postcondition:  NumGoals incremented by one, goals object at NumGoals
        '           is created
        'Change history:
        '   1.  4/1/03 - created 

        'Increment total number of goals
        NumGoals = NumGoals + 1

        'Expand goal array to new value
        ReDim Preserve mvarGoalObj(NumGoals)

        'Create new object at new index
        mvarGoalObj(NumGoals) = New GSCGoal

        'Return index for goal
        Return NumGoals

    End Function

    Friend Function AddTransientTable() As Integer
        'Purpose: adds a table to the mgr
        'Called from:  DefTransientTables.OKButton_Click
        'Class level variables used:  NumTransientTables, mvarTransientTable
        'Postcondition:  NumTransientTables incremented by one, table object at NumTransientTables
        '           is created
        'Change history:
        '   1.  4/1/03 - created (copy from basics.) 

        'Increment total number of tables
        NumTransientTables = NumTransientTables + 1

        'Expand table array to new value
        ReDim Preserve mvarTransientTable(NumTransientTables)

        'Create new object at new index
        mvarTransientTable(NumTransientTables) = New RawDataSet

        'Return index for table
        AddTransientTable = NumTransientTables

    End Function

    ''' <summary>
    ''' Removal moves the last variable into the freed slot, so variable order is not kept and
    ''' stored indices can go stale. Index must be in 1..NumVariables. For example, with 4
    ''' variables, removing index 1 puts old variable 4 at index 1 and leaves 3. When the count
    ''' reaches 0 the array becomes Nothing, and AddVariable's ReDim Preserve builds it again.
    ''' </summary>
    Friend Sub RemoveVariable(ByRef Index As Integer)
        'Purpose: removes the var at Index
        'Called from:  CopyLinkedObjects, EditGoal/VariableForm.DeleteVariables
        'Change history:
        '   1.  4/1/03 - created 

        'Delete by sliding value on end into space
        mvarVariableObj(Index) = mvarVariableObj(NumVariables)
        mvarVariableObj(NumVariables) = Nothing
        NumVariables = NumVariables - 1

        'Resize array
        If NumVariables > 0 Then
            ReDim Preserve mvarVariableObj(NumVariables)
        Else
            mvarVariableObj = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Removal moves the last goal into the freed slot, so goal order is not kept and any goal
    ''' index held by a caller may now point at a different goal. Goal IDs do not move, which is why
    ''' lookups go through GetGoalIndexFromID. For example, with 5 goals, removing goal 2 puts old
    ''' goal 5 at index 2 and leaves NumGoals at 4.
    ''' </summary>
    Friend Sub RemoveGoal(ByRef Index As Integer)
        'Purpose: removes the goal at Index
        'Called from:  CommDLL.DeleteGoal
        '   EditGoal/VariableForm.DeleteGoals
        'Change history:
        '   1.  4/1/03 - created 

        'Delete by sliding value on end into space
        mvarGoalObj(Index) = mvarGoalObj(NumGoals)
        mvarGoalObj(NumGoals) = Nothing
        NumGoals = NumGoals - 1

        'Resize array
        If NumGoals > 0 Then
            ReDim Preserve mvarGoalObj(NumGoals)
        Else
            mvarGoalObj = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Removes a table the same way as RemoveVariable: the last table fills the gap and table
    ''' indices after the call are not stable.
    ''' </summary>
    Friend Sub RemoveTransientTable(ByRef Index As Integer)
        'Purpose: removes the table at Index
        'Called from:  DefTransientTables.DeleteButton_Click
        'Change history:
        '   1.  4/1/03 - created (copy from basics) 

        'Delete by sliding value on end into space
        mvarTransientTable(Index) = mvarTransientTable(NumTransientTables)
        mvarTransientTable(NumTransientTables) = Nothing
        NumTransientTables = NumTransientTables - 1

        'Resize array
        If NumTransientTables > 0 Then
            ReDim Preserve mvarTransientTable(NumTransientTables)
        Else
            mvarTransientTable = Nothing
        End If

    End Sub

    Private Sub SetTransientTablesToObjects()
    End Sub

    ''' <summary>
    ''' Without Recalc this returns the cached count from the last SetupSolver or CopyMeFrom, which
    ''' is 0 before either has run.
    ''' </summary>
    Friend Function NumAppliedGoals(Optional ByRef Recalc As Boolean = False) As Integer
        'Purpose: returns number of goals that will be applied during goal seeking run
        'Called from:  GoalSeekingVariableMenu.SetGoalVariableMenu,
        '   RunGoalButton_Click
        'Change history:
        '   1.  4/1/03 - created 

        If Not Recalc Then
            'Just return current value
            NumAppliedGoals = mvarNumAppliedGoals
        Else
            'Recalculate and return
            NumAppliedGoals = CalcNumAppliedGoals()
        End If

    End Function

    ''' <summary>
    ''' Without Recalc this returns the cached unlinked count. With Recalc it recounts applied
    ''' variables that have LinkTag 0.
    ''' </summary>
    Friend Function NumAppliedUniqueVariables(Optional ByRef Recalc As Boolean = False) As Integer
        'Purpose: returns number of non linked variables that will be applied during goal seeking solve
        'Called from:  GoalSeekingVariableMenu.SetGoalVariableMenu,
        '   RunGoalButton_Click
        'Change history:
        '   1.  4/1/03 - created 

        If Not Recalc Then
            'Just return current value
            NumAppliedUniqueVariables = mvarNumAppliedUniqueVariables
        Else
            'Recalculate and return
            NumAppliedUniqueVariables = CalcNumAppliedUniqueVariables()
        End If

    End Function

    Friend Function NumAppliedVariables(Optional ByRef Recalc As Boolean = False) As Integer
        'Purpose: returns number of variables that will be applied during goal seeking solve
        'Called from:  GoalSeekingVariableMenu.SetGoalVariableMenu,
        '   RunGoalButton_Click
        'Change history:
        '   1.  4/1/03 - created 

        If Not Recalc Then
            'Just return current value
            NumAppliedVariables = mvarNumAppliedVariables
        Else
            'Recalculate and return
            NumAppliedVariables = CalcNumAppliedVariables()
        End If

    End Function

    Private Function CalcNumAppliedGoals() As Integer
        'Purpose: returns number of goals that will be applied during goal seeking run
        'Called from:  GoalSeekingVariableMenu.SetGoalVariableMenu,
        '   RunGoalButton_Click
        'Note:  private means this is only called by NumAppliedGoals
        'Change history:
        '   1.  4/1/03 - created 

        Dim GoalIndex As Integer
        CalcNumAppliedGoals = 0
        For GoalIndex = 1 To NumGoals
            If GoalObj(GoalIndex).Apply Then CalcNumAppliedGoals = CalcNumAppliedGoals + 1
        Next GoalIndex

    End Function

    Private Function CalcNumAppliedUniqueVariables() As Integer
        'Purpose: returns number of non linked variables that will be applied during goal seeking solve
        'Called from:  GoalSeekingVariableMenu.SetGoalVariableMenu,
        '   RunGoalButton_Click
        'Note:  private means this is only called by NumAppliedUniqueVariables
        'Change history:
        '   1.  4/1/03 - created 

        Dim VarIndex As Integer
        CalcNumAppliedUniqueVariables = 0
        For VarIndex = 1 To NumVariables
            ' A variable counts as unique only if it is applied and its LinkTag is 0.
            If VariableObj(VarIndex).Apply And VariableObj(VarIndex).LinkTag = 0 Then CalcNumAppliedUniqueVariables = CalcNumAppliedUniqueVariables + 1
        Next VarIndex

    End Function

    Private Function CalcNumAppliedVariables() As Integer
        'Purpose: returns number of variables that will be applied during goal seeking solve
        'Called from:  GoalSeekingVariableMenu.SetGoalVariableMenu,
        '   RunGoalButton_Click
        'Note:  private means this is only called by NumAppliedVariables
        'Change history:
        '   1.  4/1/03 - created 

        Dim VarIndex As Integer
        CalcNumAppliedVariables = 0
        For VarIndex = 1 To NumVariables
            If VariableObj(VarIndex).Apply Then CalcNumAppliedVariables = CalcNumAppliedVariables + 1
        Next VarIndex

    End Function

    ''' <summary>
    ''' Only applied goals are initialized, and the rest keep their previous state.
    ''' </summary>
    Friend Sub InitializeGoals()
        'Purpose: Initializes goals before goal seek run
        'Called from:  OpenModel (GSCalc.OLB) when importing from NW
        'Change history:
        '   1.  4/1/03 - created 

        If EXE_Mode Then On Error GoTo InitGoalsError

        Dim GoalIndex As Integer

        'Initialize goals
        For GoalIndex = 1 To NumGoals
            If GoalObj(GoalIndex).Apply Then
                GoalObj(GoalIndex).InitializeGoal()
            End If
        Next GoalIndex

        Exit Sub

InitGoalsError:
        Call HandleError("InitializeGoals", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' TypeToCheck -1 checks both lists, 0 only goals and 1 only variables. Any other value checks
    ''' nothing and returns True. ErrorString is cleared first, and every applied item is checked
    ''' instead of stopping at the first failure.
    ''' </summary>
    Friend Function CheckVariablesAndGoals(ByRef ErrorString As String, Optional ByVal TypeToCheck As Integer = -1, Optional ByVal IsRunTimeCheck As Boolean = False) As Boolean
        'Purpose: Checks variables and goals.  Returns F if one or more are bad
        'Called from:  EditGoalVariableForm.cmdOk_Click
        'Change history:
        '   1.  4/1/03 - created 
        '   bug fixes 6/4/14 item 8.0 ITS#502860091-object not set to an instance of an object-nullreferenceexception was unhandled
        If EXE_Mode Then On Error GoTo ChkVarGoalError

        Dim GoodStatus As Boolean
        Dim VarIndex, GoalIndex As Integer

        ErrorString = ""
        GoodStatus = True
        'Following loop checks goals
        If TypeToCheck = -1 Or TypeToCheck = 0 Then
            For GoalIndex = 1 To NumGoals
                With GoalObj(GoalIndex)
                    If .Apply Then
                        ' A Differential goal is checked twice, once for each object's index and
                        ' tag.
                        If Not .CheckGoal(ErrorString, .ObjectIndex1, .Object1Tag, IsRunTimeCheck) Then
                            GoodStatus = False
                        End If
                        If .Differential Then
                            If Not .CheckGoal(ErrorString, .ObjectIndex2, .Object2Tag, IsRunTimeCheck) Then
                                GoodStatus = False
                            End If
                        End If
                    End If
                End With
            Next GoalIndex
        End If

        'Following loop checks variables
        If TypeToCheck = -1 Or TypeToCheck = 1 Then
            For VarIndex = 1 To NumVariables
                With VariableObj(VarIndex)
                    If .Apply Then
                        If Not .CheckVariable(ErrorString) Then
                            GoodStatus = False
                        End If
                    End If
                End With
            Next
        End If

        CheckVariablesAndGoals = GoodStatus

        Exit Function

ChkVarGoalError:
        Call HandleError("CheckVariablesAndGoals", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' The function's return value is passed as the error text to CheckGoal, so the result is
    ''' whatever text the checks leave there. The Boolean results are not used.
    ''' </summary>
    Friend Function GetGoalsErrors() As String
        'Purpose: Checks goals  and appends any errors   .  Returns "" if ok
        'Called from:  GetGoalInfo-Examples
        'Change history:
        '   1.  4/1/03 - created 

        If EXE_Mode Then On Error GoTo GetGoalsError

        Dim GoodStatus As Boolean
        Dim GoalIndex As Integer

        GetGoalsErrors = ""

        'Following loop checks goals
        For GoalIndex = 1 To NumGoals
            With GoalObj(GoalIndex)
                If .Apply Then
                    GoodStatus = .CheckGoal(GetGoalsErrors, .ObjectIndex1, .Object1Tag, False)
                    If .Differential Then
                        GoodStatus = .CheckGoal(GetGoalsErrors, .ObjectIndex2, .Object2Tag, False)
                    End If
                End If
            End With
        Next GoalIndex

        Exit Function

GetGoalsError:
        Call HandleError("GetGoalsErrors", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' As in GetGoalsErrors, the return value is the error text argument and only applied variables
    ''' are checked.
    ''' </summary>
    Friend Function GetVariablesErrors() As String
        'Purpose: Checks variables and appends any errors.  Returns "" if ok
        'Called from:  GetGoalInfo-Examples
        'Change history:
        '   1.  4/1/03 - created 

        If EXE_Mode Then On Error GoTo GetVariablesError

        Dim GoodStatus As Boolean
        Dim VarIndex As Integer

        GetVariablesErrors = ""

        'Following loop checks variables
        For VarIndex = 1 To NumVariables
            With VariableObj(VarIndex)
                If .Apply Then
                    GoodStatus = .CheckVariable(GetVariablesErrors)
                End If
            End With
        Next

        Exit Function

GetVariablesError:
        Call HandleError("GetVariablesErrors", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Variables are written back before goals. Only applied items are updated, and UseOutputFile
    ''' is passed to the goals only.
    ''' </summary>
    Friend Sub UpdateFinalValues(Optional ByVal UseOutputFile As Boolean = False)
        'Purpose: updates the final solved for values for variables and goals
        'Called from:  Module.Recalc
        'Change history:
        '   1.  4/1/03 - created (from copy from GoalMgr.) 

        Dim VarIndex, GoalIndex As Integer

        'Update variable final values
        For VarIndex = 1 To NumVariables
            With VariableObj(VarIndex)
                If .Apply Then .SetVariableValueSolver()
            End With
        Next

        'Update goal final values
        For GoalIndex = 1 To NumGoals
            With GoalObj(GoalIndex)
                If .Apply Then .SetGoalValueSolver(,, UseOutputFile)
            End With
        Next

    End Sub

    ''' <summary>
    ''' ObjectIndex comes from SetObjectIndices, so that must have run against the current pipe and
    ''' junction arrays. Any ObjectType that is not above 0, including negative, is sent to PipeObj.
    ''' </summary>
    Friend Sub TransferSolverValuesToUser(Optional ByRef ResetFlag As Boolean = False)
        'Purpose: Transfer values of variables in solver to object in GSCManager
        'Called from:  Module.TransferSolverToGSCobjects, Module.Recalc
        'Change history:
        '   1.  4/1/03 - created 

        'NOTE:  this is calling the same routine as goals but differences since
        '   variables have more options and more receiving stations

        'First transfer variable values
        For Index As Integer = 1 To NumVariables
            With VariableObj(Index)
                If .Apply Then
                    If .ObjectType > 0 Then
                        JctObj(.ObjectIndex).TransferSolverValuesToUser(solverValueTypeEnum.solverValueTypeGSC, .ParameterType, ResetFlag)
                    Else
                        PipeObj(.ObjectIndex).TransferSolverValuesToUser(solverValueTypeEnum.solverValueTypeGSC, .ParameterType, ResetFlag)
                    End If
                End If
            End With
        Next Index

    End Sub

    ''' <summary>
    ''' Makes a deep copy: each variable, goal and table is a new object filled by its own
    ''' CopyMeFrom, so later edits here do not reach OtherGSCMgr. ReDim without Preserve drops this
    ''' manager's previous contents. Private fields of the other instance are readable because it is
    ''' the same class.
    ''' </summary>
    Friend Sub CopyMeFrom(ByVal OtherGSCMgr As GSCMgr)
        'Purpose: copies this object from other component
        'Called from:  gscCalc.OLB.Setup_Goal_Seeking_Controls
        'Change history:
        '   1.  4/1/03 - created

        With OtherGSCMgr
            Dim i As Integer

            'Variables
            NumVariables = .NumVariables
            ReDim mvarVariableObj(.NumVariables)
            Dim j As Integer
            For j = 1 To .NumVariables
                Dim ToObj As New GSCVariable
                ToObj.CopyMeFrom(.mvarVariableObj(j))
                mvarVariableObj(j) = ToObj
            Next j
            mvarNextVariableID = .mvarNextVariableID

            'Goals
            NumGoals = .NumGoals
            ReDim mvarGoalObj(.NumGoals)
            For i = 1 To .NumGoals
                Dim ToObj As New GSCGoal
                ToObj.CopyMeFrom(.mvarGoalObj(i))
                mvarGoalObj(i) = ToObj
            Next
            mvarNextGoalID = .mvarNextGoalID

            'Transient tables
            NumTransientTables = .NumTransientTables
            ReDim mvarTransientTable(.NumTransientTables)
            Dim k As Integer
            For k = 1 To .NumTransientTables
                Dim ToObj As New RawDataSet
                ToObj.CopyMeFrom(.mvarTransientTable(k))
                mvarTransientTable(k) = ToObj
            Next k

            ' The cached applied counts are copied so that NumApplied* without Recalc answers as
            ' the source would, without another SetupSolver.
            mvarNumAppliedUniqueVariables = .mvarNumAppliedUniqueVariables
            mvarNumAppliedGoals = .mvarNumAppliedGoals
            mvarNumAppliedVariables = .mvarNumAppliedVariables

        End With

    End Sub

    ''' <summary>
    ''' The comparison is by position. The same items in a different order, for example after a
    ''' removal, compare as not equivalent. Next IDs and cached applied counts are not compared.
    ''' </summary>
    Friend Function IsEquivalentTo(ByVal OtherGSCMgr As GSCMgr) As Boolean
        'purpose: returns true if other is equivalent
        'called from: LCS/pipestring; part of the component
        'change history:
        '   4.0.4   10/01/10    created 

        With OtherGSCMgr

            'is the same number of variables
            If NumVariables <> .NumVariables Then Return False

            'is tthe same just by considering variables
            For i As Integer = 1 To .NumVariables
                If Not mvarVariableObj(i).IsEquivalentTo(.mvarVariableObj(i)) Then Return False
            Next i

            'is the same number of goals
            If NumGoals <> .NumGoals Then Return False

            'is tthe same just by considering goals
            For i As Integer = 1 To .NumGoals
                If Not mvarGoalObj(i).IsEquivalentTo(.mvarGoalObj(i)) Then Return False
            Next i

            'Transient tables
            If NumTransientTables <> .NumTransientTables Then Return False

            For i As Integer = 1 To .NumTransientTables
                If Not mvarTransientTable(i).Equals(.mvarTransientTable(i)) Then Return False
            Next i

        End With

        Return True

    End Function

    ''' <summary>
    ''' Indices are refreshed first so each variable's ObjectIndex matches the current pipe and
    ''' junction arrays. Only applied variables get bounds.
    ''' </summary>
    Friend Sub SetupBoundsSolver()
        'Purpose: sets up the variable bounds to the goal seeking solver
        'Called from:  OpenModel (GSCalc.OLB), from GSCMgr.SetupSolver
        'Change history:
        '   1.  4/1/03 - created 

        If EXE_Mode Then On Error GoTo SetupBoundsError

        Dim i As Integer

        'Set object indices.  This must be done before solver goes into mid simulation since
        '   junction indexes may change
        Call SetObjectIndices()

        'Set up variables
        For i = 1 To NumVariables
            Dim varobj As GSCVariable = VariableObj(i)
            If VariableObj(i).Apply Then varobj.SetupBoundsSolver()
            varobj = Nothing
        Next

        Exit Sub

SetupBoundsError:
        Call HandleError("SetupBoundsSolver", "GSCMgr", Err.Description, Err.Number)
        On Error GoTo 0

    End Sub

End Class
